''' <summary>
''' Prints cheque images as pages of a report built by hand. The images come from one of three
''' sources: an encrypted lockbox CD, a zip file unpacked into the data directory and read the same
''' way as a CD, or the rows of the main form's search grid looked up in a database. The click
''' handler picks the source. GetImagesFromCD and GetLbxImagesFromSearch then share one layout rule:
''' images under 1000 pixels high go three to a page, or front and back on one page, and taller
''' images get a whole page each. Both report status and progress on frmMain's status strip and pump
''' messages between items. The Load handler fills the lockbox list that the CD filter compares
''' against.
''' </summary>
Public Class frmLbxPrint

    ''' <summary>
    ''' The button stays disabled for the whole run because the workers call DoEvents, which would
    ''' otherwise let a second click start a second print while the first is still building pages.
    ''' </summary>
    Private Sub btnCreateTIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateTIF.Click
        btnCreateTIF.Enabled = False
        Try
            ' Exactly one source option is expected to be checked; if none is, the click does
            ' nothing but re-enable the button.
            If rbCD.Checked = True Then
                ' An empty path tells GetImagesFromCD to locate the CD drive itself.
                GetImagesFromCD("")
            ElseIf rbSearch.Checked = True Then
                GetLbxImagesFromSearch()
            ElseIf rbFile.Checked = True Then
                frmMain.ssInfo.Text = "Extracting Zip File..."
                ' Images are read only when the extraction reports success. The trailing backslash
                ' on the folder matters because GetImagesFromCD joins file names straight onto the
                ' location without adding a separator.
                If frmMain.ExtractZipFile("") = True Then
                    GetImagesFromCD(My.Utils.GetDataDirectory() & "\Extract\")
                End If
                frmMain.ssInfo.Text = ""
            End If
        Finally
            ' Also after a failure, so that the dialog can print again.
            btnCreateTIF.Enabled = True
            ' Hiding the bar here also covers an exception thrown partway through a loop. There is
            ' no Catch, so the exception still reaches the caller after this block runs.
            frmMain.ssProgress.Visible = False
        End Try
    End Sub
    
    ''' <summary>
    ''' Decrypts the CD's index, checks that the CD belongs to the configured company, filters its
    ''' documents by lockbox, batch and date, lays out the matching images and prints them. FilePath
    ''' is either empty or a folder ending in a separator.
    ''' </summary>
    Private Sub GetImagesFromCD(ByVal FilePath As String)
        Dim strCDlocation As String = ""
        If FilePath = "" Then
            ' FindCDDrive is given the index file name. Its result is used as a prefix for every
            ' file name below.
            strCDlocation = frmMain.FindCDDrive("lockbox.xml")
        Else
            strCDlocation = FilePath
        End If
        
        ' One encrypter serves the index and every image. The key and IV are rebuilt from the same
        ' arguments on each call, so every file must have been encrypted with the same pair.
        Dim encrypter As New clsEncrypt

        Dim ImageXMLDoc As New System.Xml.XmlDocument

        ' Without the index there is nothing to lay out, so the method stops before the progress
        ' bar is shown or a report is created.
        If My.Computer.FileSystem.FileExists(strCDlocation & "lockbox.xml") = False Then
            MessageBox.Show("Please insert a Lockbox CD into your CD-Rom Drive.", "No CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' The whole decrypted file is copied into memory and then read as text, so the XML
            ' parser never touches the encrypted bytes on disk.
            Dim memStreamXML As New System.IO.MemoryStream(encrypter.EncryptOrDecryptStream(strCDlocation & "lockbox.xml", encrypter.CreateKey("ENCRYPTION_KEY"), encrypter.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray())
            Dim srXML As New System.IO.StreamReader(memStreamXML)
            ImageXMLDoc.LoadXml(srXML.ReadToEnd)
            srXML.Close()
            memStreamXML.Close()

            ' Only the first CompanyCode element is compared, after trimming, and it must match
            ' the setting exactly. A mismatch ends the run with no pages produced.
            If My.Settings.LbxCompanyCode <> ImageXMLDoc.GetElementsByTagName("CompanyCode").Item(0).InnerXml.Trim Then
                MessageBox.Show("This CD is invalid.  Please call the Business Service Center at (555) 010-0100 for instructions.", "Invalid CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The CD number text is converted to an Integer implicitly and is used only in the
            ' status message.
            Dim intCDnum As Integer = ImageXMLDoc.GetElementsByTagName("CD").Item(0).InnerXml
            frmMain.ssInfo.Text = "Gathering Items From CD " & intCDnum & "..."
            My.Application.DoEvents()
            Dim ImageXmlNodeList As System.Xml.XmlNodeList
            Dim ImageXmlNode As System.Xml.XmlNode
            ' Each /Root/Document node is one item. The progress maximum is the count of all
            ' nodes, whether or not they pass the filters.
            ImageXmlNodeList = ImageXMLDoc.SelectNodes("/Root/Document")
            Dim aImageFile As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(strCDlocation, FileIO.SearchOption.SearchTopLevelOnly, "*.tif")
            ' Maximum is set before Value is reset, so the old value never has to fit an old
            ' range.
            frmMain.ssProgress.Maximum = ImageXmlNodeList.Count
            frmMain.ssProgress.Value = 0
            frmMain.ssProgress.Minimum = 0
            frmMain.ssProgress.Visible = True
            My.Application.DoEvents()
            ' Pages are drawn directly and added to the report's document, instead of being
            ' generated from report sections.
            Dim lboxReport As New GrapeCity.ActiveReports.SectionReport
            Dim lboxPage As New GrapeCity.ActiveReports.Document.Section.Page
            ' intDocCounter is the next free slot (1 to 3) on the current three-up page, so a
            ' value of 1 means the page is still empty.
            Dim intDocCounter As Integer = 1

            For Each ImageXmlNode In ImageXmlNodeList
                ' Each Field node holds a name in its first child and a value in its second. A
                ' document is skipped as soon as one field fails a test.
                Dim fieldNodes As System.Xml.XmlNodeList = ImageXmlNode.SelectNodes("CheckData/Field")
                Dim blnSkipDoc As Boolean = False
                For Each fieldNode As System.Xml.XmlNode In fieldNodes
                    ' The lockbox test always applies. If the combo is empty, its text is blank
                    ' and every document with a non-blank Lockbox Number is skipped. A document
                    ' that has no Lockbox Number field passes this test.
                    If fieldNode.ChildNodes(0).InnerXml = "Lockbox Number" And fieldNode.ChildNodes(1).InnerXml <> cboLockbox.Text Then
                        blnSkipDoc = True
                        Exit For
                    End If
                    If chkBatch.Checked = True Then
                        ' The batch test runs only when its box is checked and is an exact string
                        ' match against the typed batch.
                        If fieldNode.ChildNodes(0).InnerXml = "Batch Number" And fieldNode.ChildNodes(1).InnerXml <> txtBatch.Text Then
                            blnSkipDoc = True
                            Exit For
                        End If
                    End If
                    If chkDate.Checked = True Then
                        If fieldNode.ChildNodes(0).InnerXml = "Process Date" Then
                            ' Both bounds are inclusive: a process date equal to From or To is
                            ' kept. Both sides are parsed from text with CDate, so any time part
                            ' in either string takes part in the comparison.
                            If CDate(fieldNode.ChildNodes(1).InnerXml) < CDate(dtpFrom.Text) Or CDate(fieldNode.ChildNodes(1).InnerXml) > CDate(dtpTo.Text) Then
                                blnSkipDoc = True
                                Exit For
                            End If
                        End If
                    End If
                Next

                If blnSkipDoc = False Then
                    ' The Document node's children are read by position: 0 is the transaction, 3
                    ' the process date, 4 the front file, 5 the rear file and 7 the batch. The
                    ' element order in the index must not change. File names are relative to the
                    ' CD location.
                    Dim FrontMemStream As New System.IO.MemoryStream(encrypter.EncryptOrDecryptStream(strCDlocation & ImageXmlNode.ChildNodes(4).InnerXml, encrypter.CreateKey("ENCRYPTION_KEY"), encrypter.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray())
                    Dim imgFront As System.Drawing.Image = System.Drawing.Image.FromStream(FrontMemStream)

                    ' Images under 1000 pixels high are laid out in cheque-sized slots. Anything
                    ' taller is treated as a full-page document.
                    If imgFront.Height < 1000 Then
                        If rbFront.Checked = True Then
                            ' The slots start at 0.5, 4 and 7.5 and are each 3 high. Each caption
                            ' line sits 0.25 below the bottom of its image, for example 0.5 + 3 +
                            ' 0.25 = 3.75 for slot 1.
                            Select Case intDocCounter
                                Case 1
                                    lboxPage.DrawImage(imgFront, 1, 0.5, 6.5, 3)
                                    lboxPage.DrawText("Date Processed: " & ImageXmlNode.ChildNodes(3).InnerXml, 2, 3.75, 2, 0.15)
                                    ' Only the last four characters of the transaction value are
                                    ' printed.
                                    lboxPage.DrawText("Transaction: " & ImageXmlNode.ChildNodes(0).InnerXml.Substring(ImageXmlNode.ChildNodes(0).InnerXml.Length - 4), 4, 3.75, 2, 0.15)
                                    lboxPage.DrawText("Batch: " & ImageXmlNode.ChildNodes(7).InnerXml, 6, 3.75, 2, 0.15)
                                Case 2
                                    lboxPage.DrawImage(imgFront, 1, 4, 6.5, 3)
                                    lboxPage.DrawText("Date Processed: " & ImageXmlNode.ChildNodes(3).InnerXml, 2, 7.25, 2, 0.15)
                                    lboxPage.DrawText("Transaction: " & ImageXmlNode.ChildNodes(0).InnerXml.Substring(ImageXmlNode.ChildNodes(0).InnerXml.Length - 4), 4, 7.25, 2, 0.15)
                                    lboxPage.DrawText("Batch: " & ImageXmlNode.ChildNodes(7).InnerXml, 6, 7.25, 2, 0.15)

                                Case 3
                                    lboxPage.DrawImage(imgFront, 1, 7.5, 6.5, 3)
                                    lboxPage.DrawText("Date Processed: " & ImageXmlNode.ChildNodes(3).InnerXml, 2, 10.75, 2, 0.15)
                                    lboxPage.DrawText("Transaction: " & ImageXmlNode.ChildNodes(0).InnerXml.Substring(ImageXmlNode.ChildNodes(0).InnerXml.Length - 4), 4, 10.75, 2, 0.15)
                                    lboxPage.DrawText("Batch: " & ImageXmlNode.ChildNodes(7).InnerXml, 6, 10.75, 2, 0.15)
                            End Select
                            ' After slot 3 is filled, the page is full, so it is added and a fresh
                            ' one started. With seven small fronts, pages are added after the 3rd
                            ' and 6th items. The 7th is left with the counter at 2 and is added
                            ' after the loop.
                            intDocCounter += 1
                            If intDocCounter > 3 Then
                                lboxReport.Document.Pages.Add(lboxPage)
                                lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                                intDocCounter = 1
                            End If
                        Else
                            ' With fronts only off, each small item gets a page of its own: front
                            ' at the top, back below. The counter is not touched, so it stays at
                            ' 1.
                            lboxPage.DrawImage(imgFront, 1, 1, 6.5, 3)
                            lboxPage.DrawText("Date Processed: " & ImageXmlNode.ChildNodes(3).InnerXml, 2, 4.25, 2, 0.15)
                            lboxPage.DrawText("Transaction: " & ImageXmlNode.ChildNodes(0).InnerXml.Substring(ImageXmlNode.ChildNodes(0).InnerXml.Length - 4), 4, 4.25, 2, 0.15)
                            lboxPage.DrawText("Batch: " & ImageXmlNode.ChildNodes(7).InnerXml, 6, 4.25, 2, 0.15)

                            Dim RearMemStream As New System.IO.MemoryStream(encrypter.EncryptOrDecryptStream(strCDlocation & ImageXmlNode.ChildNodes(5).InnerXml, encrypter.CreateKey("ENCRYPTION_KEY"), encrypter.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray())
                            Dim imgBack As System.Drawing.Image = System.Drawing.Image.FromStream(RearMemStream)
                            lboxPage.DrawImage(imgBack, 1, 5, 6.5, 3)
                            lboxPage.DrawText("Date Processed: " & ImageXmlNode.ChildNodes(3).InnerXml, 2, 8.25, 2, 0.15)
                            lboxPage.DrawText("Transaction: " & ImageXmlNode.ChildNodes(0).InnerXml.Substring(ImageXmlNode.ChildNodes(0).InnerXml.Length - 4), 4, 8.25, 2, 0.15)
                            lboxPage.DrawText("Batch: " & ImageXmlNode.ChildNodes(7).InnerXml, 6, 8.25, 2, 0.15)
                            ' The front-and-back page is complete at once, so it is added right
                            ' away.
                            lboxReport.Document.Pages.Add(lboxPage)
                            lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                        End If
                    Else
                        ' A partly filled three-up page is flushed first, so the full-page image
                        ' cannot be drawn over slots already used.
                        If intDocCounter > 1 Then
                            lboxReport.Document.Pages.Add(lboxPage)
                            lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                            intDocCounter = 1
                        End If

                        ' The large image fills the page down to 10.5, and its caption goes just
                        ' below at 10.75.
                        lboxPage.DrawImage(imgFront, 1, 0, 8.5, 10.5)
                        lboxPage.DrawText("Date Processed: " & ImageXmlNode.ChildNodes(3).InnerXml, 2, 10.75, 2, 0.15)
                        lboxPage.DrawText("Transaction: " & ImageXmlNode.ChildNodes(0).InnerXml.Substring(ImageXmlNode.ChildNodes(0).InnerXml.Length - 4), 4, 10.75, 2, 0.15)
                        lboxPage.DrawText("Batch: " & ImageXmlNode.ChildNodes(7).InnerXml, 6, 10.75, 2, 0.15)
                        lboxReport.Document.Pages.Add(lboxPage)
                        lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                        ' A large item's back is printed only when rbBack is checked. A small
                        ' item's back is printed whenever rbFront is not checked.
                        If rbBack.Checked = True Then
                            Dim RearMemStream As New System.IO.MemoryStream(encrypter.EncryptOrDecryptStream(strCDlocation & ImageXmlNode.ChildNodes(5).InnerXml, encrypter.CreateKey("ENCRYPTION_KEY"), encrypter.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray())
                            Dim imgBack As System.Drawing.Image = System.Drawing.Image.FromStream(RearMemStream)
                            lboxPage.DrawImage(imgBack, 1, 0, 8.5, 10.5)
                            lboxPage.DrawText("Date Processed: " & ImageXmlNode.ChildNodes(3).InnerXml, 2, 10.75, 2, 0.15)
                            lboxPage.DrawText("Transaction: " & ImageXmlNode.ChildNodes(0).InnerXml.Substring(ImageXmlNode.ChildNodes(0).InnerXml.Length - 4), 4, 10.75, 2, 0.15)
                            lboxPage.DrawText("Batch: " & ImageXmlNode.ChildNodes(7).InnerXml, 6, 10.75, 2, 0.15)
                            lboxReport.Document.Pages.Add(lboxPage)
                            lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                        End If

                    End If
                End If
                ' Progress advances for every document node, skipped ones included, so it ends
                ' exactly at Maximum.
                frmMain.ssProgress.Value += 1
                My.Application.DoEvents()
            Next
            ' A counter above 1 means a three-up page holds one or two items that have not been
            ' added yet. At 1 the current page is blank and is left out.
            If intDocCounter > 1 Then
                lboxReport.Document.Pages.Add(lboxPage)
            End If

            frmMain.ssInfo.Text = "Printing Items..."
            frmMain.ssProgress.Visible = False
            My.Application.DoEvents()
            ' If every document was filtered out, nothing is printed, yet the status still ends at
            ' "Print Complete".
            If lboxReport.Document.Pages.Count > 0 Then
                GrapeCity.ActiveReports.PrintExtension.Print(lboxReport.Document, True, False, False)
            End If
            ' The page in hand at this point was never added, or was added just above, and it is
            ' disposed along with the report and its document.
            lboxPage.Dispose()
            lboxReport.Document.Dispose()
            lboxReport.Dispose()
            frmMain.ssInfo.Text = "Print Complete"
            My.Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Search printing is disabled for the Local store and whenever the main grid has no rows. The
    ''' first lockbox is preselected, because an empty combo would make the CD filter skip most
    ''' documents.
    ''' </summary>
    Private Sub frmLbxPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If frmMain.SQLLocation = "Local" Then
            rbSearch.Enabled = False
        End If
        If frmMain.dgvLbxItems.RowCount = 0 Then
            rbSearch.Enabled = False
        End If
        GetLockboxesFromDB()
        If cboLockbox.Items.Count > 0 Then cboLockbox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Prints every transaction in the main form's grid. There is no lockbox, batch or date
    ''' filtering here, and the grid row supplies the batch number. Layout follows the same slot and
    ''' page rules as GetImagesFromCD.
    ''' </summary>
    Private Sub GetLbxImagesFromSearch()
        ' Progress counts grid rows, not images, because one transaction can return several Item
        ' rows.
        frmMain.ssProgress.Maximum = frmMain.dgvLbxItems.RowCount
        frmMain.ssProgress.Value = 0
        frmMain.ssProgress.Minimum = 0
        frmMain.ssProgress.Visible = True
        frmMain.ssInfo.Text = "Exporting Search Items..."
        My.Application.DoEvents()
        Dim lboxReport As New GrapeCity.ActiveReports.SectionReport
        Dim lboxPage As New GrapeCity.ActiveReports.Document.Section.Page
        Dim intDocCounter As Integer = 1
        For Each lboxRow As System.Windows.Forms.DataGridViewRow In frmMain.dgvLbxItems.Rows
            ' The column order here fixes the reader indexes below: 0 is the front image, 1 the
            ' rear image, 2 the transaction id and 3 the process date. Ordering by doc_type fixes
            ' the order in which a transaction's items are printed.
            Dim strSQL As String = "SELECT front_file,rear_file,trans_id,date_processed FROM Item WHERE trans_id = @trans_id ORDER BY doc_type"
            If frmMain.SQLLocation = "Demo" Then
                Using ceConn As New System.Data.SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091")
                    ceConn.Open()
                    Dim myCommand As New System.Data.SqlServerCe.SqlCeCommand(strSQL, ceConn)
                    ' Appending "" makes the parameter a string even when the first cell is
                    ' Nothing.
                    myCommand.Parameters.AddWithValue("@trans_id", lboxRow.Cells(0).Value & "")
                    Dim imgReader As System.Data.SqlServerCe.SqlCeDataReader = myCommand.ExecuteReader()
                    Do While imgReader.Read()
                        Dim myStream As System.IO.MemoryStream = New System.IO.MemoryStream(imgReader.GetSqlBinary(0))
                        ' Each Item row's front image is decoded from the binary column, and its
                        ' height picks the layout exactly as on the CD path.
                        Dim imgFront As Image = Bitmap.FromStream(myStream)
                        If imgFront.Height < 1000 Then
                            If rbFront.Checked = True Then
                                Select Case intDocCounter
                                    Case 1
                                        lboxPage.DrawImage(imgFront, 1, 0.5, 6.5, 3)
                                        ' Captions here sit 0.05 below each image bottom, for
                                        ' example 0.5 + 3 + 0.05 = 3.55, rather than the 0.25 gap
                                        ' used for CD images.
                                        lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 3.55, 2, 0.15)
                                        lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 3.55, 2, 0.15)
                                        ' The batch comes from the grid column named Batch Number,
                                        ' so every item of one transaction shows the same batch.
                                        lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 3.55, 2, 0.15)
                                    Case 2
                                        lboxPage.DrawImage(imgFront, 1, 4, 6.5, 3)
                                        lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 7.05, 2, 0.15)
                                        lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 7.05, 2, 0.15)
                                        lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 7.05, 2, 0.15)
                                    Case 3
                                        lboxPage.DrawImage(imgFront, 1, 7.5, 6.5, 3)
                                        lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 10.55, 2, 0.15)
                                        lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 10.55, 2, 0.15)
                                        lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 10.55, 2, 0.15)
                                End Select
                                intDocCounter += 1
                                If intDocCounter > 3 Then
                                    lboxReport.Document.Pages.Add(lboxPage)
                                    lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                                    intDocCounter = 1
                                End If
                            Else
                                ' In front-and-back mode, the rear bytes come from column 1 of the
                                ' same row, and the page is added immediately.
                                lboxPage.DrawImage(imgFront, 1, 1, 6.5, 3)
                                lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 4.05, 2, 0.15)
                                lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 4.05, 2, 0.15)
                                lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 4.05, 2, 0.15)
                                Dim myRearStream As New System.IO.MemoryStream(imgReader.GetSqlBinary(1))
                                lboxPage.DrawImage(Bitmap.FromStream(myRearStream), 1, 5, 6.5, 3)
                                lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 8.05, 2, 0.15)
                                lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 8.05, 2, 0.15)
                                lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 8.05, 2, 0.15)
                                lboxReport.Document.Pages.Add(lboxPage)
                                lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                            End If
                        Else
                            ' Any partly filled three-up page is flushed before a full-page image,
                            ' for the same reason as on the CD path.
                            If intDocCounter > 1 Then
                                lboxReport.Document.Pages.Add(lboxPage)
                                lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                                intDocCounter = 1
                            End If
                            lboxPage.DrawImage(imgFront, 1, 0, 8.5, 10.5)
                            lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 10.55, 2, 0.15)
                            lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 10.55, 2, 0.15)
                            lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 10.55, 2, 0.15)
                            lboxReport.Document.Pages.Add(lboxPage)
                            lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                            If rbBack.Checked = True Then
                                Dim myRearStream As New System.IO.MemoryStream(imgReader.GetSqlBinary(1))
                                lboxPage.DrawImage(Bitmap.FromStream(myRearStream), 1, 0, 8.5, 10.5)
                                lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 10.55, 2, 0.15)
                                lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 10.55, 2, 0.15)
                                lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 10.55, 2, 0.15)
                                lboxReport.Document.Pages.Add(lboxPage)
                                lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                            End If
                        End If
                    Loop
                    ' The reader is closed before the connection. Using closes the connection
                    ' again when the block ends.
                    imgReader.Close()
                    ceConn.Close()
                End Using
            Else
                ' Every location other than Demo reads from the server connection string. This
                ' branch repeats the Demo layout line for line, so any layout change must be made
                ' in both branches.
                Using sqlConn As New System.Data.SqlClient.SqlConnection(frmMain.SQLConnectionString)
                    sqlConn.Open()
                    Dim myCommand As New System.Data.SqlClient.SqlCommand(strSQL, sqlConn)
                    myCommand.Parameters.AddWithValue("@trans_id", lboxRow.Cells(0).Value & "")
                    Dim imgReader As System.Data.SqlClient.SqlDataReader = myCommand.ExecuteReader()
                    Do While imgReader.Read()
                        Dim myStream As System.IO.MemoryStream = New System.IO.MemoryStream(imgReader.GetSqlBinary(0))
                        Dim imgFront As Image = Bitmap.FromStream(myStream)
                        If imgFront.Height < 1000 Then
                            If rbFront.Checked = True Then
                                Select Case intDocCounter
                                    Case 1
                                        lboxPage.DrawImage(imgFront, 1, 0.5, 6.5, 3)
                                        lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 3.55, 2, 0.15)
                                        lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 3.55, 2, 0.15)
                                        lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 3.55, 2, 0.15)
                                    Case 2
                                        lboxPage.DrawImage(imgFront, 1, 4, 6.5, 3)
                                        lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 7.05, 2, 0.15)
                                        lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 7.05, 2, 0.15)
                                        lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 7.05, 2, 0.15)
                                    Case 3
                                        lboxPage.DrawImage(imgFront, 1, 7.5, 6.5, 3)
                                        lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 10.55, 2, 0.15)
                                        lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 10.55, 2, 0.15)
                                        lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 10.55, 2, 0.15)
                                End Select
                                intDocCounter += 1
                                If intDocCounter > 3 Then
                                    lboxReport.Document.Pages.Add(lboxPage)
                                    lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                                    intDocCounter = 1
                                End If
                            Else
                                lboxPage.DrawImage(imgFront, 1, 1, 6.5, 3)
                                lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 4.05, 2, 0.15)
                                lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 4.05, 2, 0.15)
                                lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 4.05, 2, 0.15)
                                Dim myRearStream As New System.IO.MemoryStream(imgReader.GetSqlBinary(1))
                                lboxPage.DrawImage(Bitmap.FromStream(myRearStream), 1, 5, 6.5, 3)
                                lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 8.05, 2, 0.15)
                                lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 8.05, 2, 0.15)
                                lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 8.05, 2, 0.15)
                                lboxReport.Document.Pages.Add(lboxPage)
                                lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                            End If
                        Else
                            If intDocCounter > 1 Then
                                lboxReport.Document.Pages.Add(lboxPage)
                                lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                                intDocCounter = 1
                            End If
                            lboxPage.DrawImage(imgFront, 1, 0, 8.5, 10.5)
                            lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 10.55, 2, 0.15)
                            lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 10.55, 2, 0.15)
                            lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 10.55, 2, 0.15)
                            lboxReport.Document.Pages.Add(lboxPage)
                            lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                            If rbBack.Checked = True Then
                                Dim myRearStream As New System.IO.MemoryStream(imgReader.GetSqlBinary(1))
                                lboxPage.DrawImage(Bitmap.FromStream(myRearStream), 1, 0, 8.5, 10.5)
                                lboxPage.DrawText("Date Processed: " & imgReader.GetDateTime(3), 2, 10.55, 2, 0.15)
                                lboxPage.DrawText("Transaction: " & imgReader.GetString(2).Substring(imgReader.GetString(2).Length - 4), 4, 10.55, 2, 0.15)
                                lboxPage.DrawText("Batch: " & lboxRow.Cells("Batch Number").Value.ToString, 6, 10.55, 2, 0.15)
                                lboxReport.Document.Pages.Add(lboxPage)
                                lboxPage = New GrapeCity.ActiveReports.Document.Section.Page
                            End If
                        End If
                    Loop
                    imgReader.Close()
                    sqlConn.Close()
                End Using
            End If
            ' One step per grid row, matching the Maximum set at the start.
            frmMain.ssProgress.Value += 1
            My.Application.DoEvents()
        Next
        ' A trailing three-up page holding one or two images is added here. A page with the
        ' counter at 1 is blank.
        If intDocCounter > 1 Then
            lboxReport.Document.Pages.Add(lboxPage)
        End If
        frmMain.ssInfo.Text = "Printing Items..."
        frmMain.ssProgress.Visible = False
        My.Application.DoEvents()
        If lboxReport.Document.Pages.Count > 0 Then
            GrapeCity.ActiveReports.PrintExtension.Print(lboxReport.Document, True, False, False)
        End If
        lboxPage.Dispose()
        lboxReport.Document.Dispose()
        lboxReport.Dispose()
        frmMain.ssInfo.Text = "Print Complete"
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Fills the lockbox combo and returns True when at least one entry was loaded; the function
    ''' name itself is the result variable. It tries the current user's assigned lockboxes first,
    ''' then falls back to every distinct Lockbox Number found in the Data table. Load does not use
    ''' the return value.
    ''' </summary>
    Private Function GetLockboxesFromDB() As Boolean
        getLockboxesFromDB = False
        ' Doubling single quotes keeps a quote in the user name inside the SQL string literal.
        Dim strSQL As String = "SELECT lockboxes FROM User_Lockbox WHERE user_id = '" & Replace(frmMain.UserName, "'", "''") & "' ORDER BY id"
        Dim myConn As New clsDBconn
        Dim myDataset As DataSet
        Dim strConnString As String
        ' The store is chosen by SQLLocation: Local reads ARP.sdf, Demo reads Demo.sdf, and
        ' anything else goes to the server through SQL_Data_Reader.
        If frmMain.SQLLocation = "Local" Then
            strConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            myDataset = myConn.SQL_CE_Data_Reader(strSQL, strConnString)
        ElseIf frmMain.SQLLocation = "Demo" Then
            strConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            myDataset = myConn.SQL_CE_Data_Reader(strSQL, strConnString)
        Else
            strConnString = frmMain.SQLConnectionString
            myDataset = myConn.SQL_Data_Reader(strSQL, strConnString)
        End If
        My.Application.DoEvents()

        ' Values are read from the first column of the returned data and added in id order.
        Dim myReader As DataTableReader = myDataset.CreateDataReader()
        ' The list is cleared first, so loading again replaces the entries instead of appending to
        ' them.
        cboLockbox.Items.Clear()

        Do While myReader.Read()
            ' The result becomes True on the first row read and stays False when the query returns
            ' nothing.
            getLockboxesFromDB = True
            cboLockbox.Items.Add(myReader.GetString(0))
        Loop
        myReader.Close()
        ' A user with no assigned lockboxes still gets a list, built from the lockbox numbers
        ' present in the item data.
        If getLockboxesFromDB = False Then
            strSQL = "SELECT DISTINCT(field_value) FROM Data WHERE field_name = 'Lockbox Number'"
            If frmMain.SQLLocation = "Local" Or frmMain.SQLLocation = "Demo" Then
                ' Both the Local and the Demo stores take the fallback list from Lockbox.sdf
                ' rather than from the file used for the first query.
                strConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
                myDataset = myConn.SQL_CE_Data_Reader(strSQL, strConnString)
            Else
                ' Only the server case reaches this line, so strConnString still holds the server
                ' connection string set above.
                myDataset = myConn.SQL_Data_Reader(strSQL, strConnString)
            End If
            My.Application.DoEvents()

            myReader = myDataset.CreateDataReader()
            cboLockbox.Items.Clear()

            ' The fallback values refill the combo in whatever order the query returns them, since
            ' this query has no ORDER BY.
            Do While myReader.Read()
                getLockboxesFromDB = True
                cboLockbox.Items.Add(myReader.GetString(0))
            Loop
            myReader.Close()
        End If
    End Function

End Class
