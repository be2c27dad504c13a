' Prints check images as pages, either three fronts to a page or one front-and-rear pair to a
' page. The images come from an encrypted CD or an extracted zip folder indexed by arp.xml, or
' from database rows matching the main form's search grid. The print button routes to one of two
' builders. Each builder fills a SectionReport page by page, adds any partly filled last page,
' prints, then disposes. Progress and status text go to the main form's status strip, and DoEvents
' keeps the UI responsive; Load fills the account list used by the CD filter.
Imports Viscomsoft.Net.ImageViewer
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports System.Data.SqlServerCe
Imports System.Xml
Imports System.IO
Imports System.Data.OleDb
Imports GrapeCity.ActiveReports.PageReport
Imports System.IO.Compression
Imports System.Collections.ObjectModel

''' <summary>
''' Dialog whose radio buttons pick the source (CD, search results or zip file) and the side mode
''' (rbFront for fronts only, otherwise front and rear). Its checkboxes turn on the account and date
''' filters, which only the arp.xml path applies.
''' </summary>
Public Class frmARPPrint
    ''' <summary>
    ''' Builds and prints pages from the files listed in arp.xml. An empty FilePath means the CD
    ''' drive is searched for arp.xml. Otherwise FilePath is used as a folder prefix and must end
    ''' with a separator, because file names are appended to it directly.
    ''' </summary>
    Private Sub GetImagesFromCD(ByVal FilePath As String)
        Dim driveName As String = ""
        Dim tranNodes As XmlNodeList
        Dim tranNode As XmlNode
        Dim fieldNodes As XmlNodeList
        Dim fieldNode As XmlNode
        Dim cdNumber As Integer
        Dim frontFile As String
        Dim rearFile As String
        Dim encrypter As New clsEncrypt
        Dim arpXml As New XmlDocument

        If FilePath = "" Then
            driveName = frmMain.FindCDDrive("arp.xml")
        Else
            driveName = FilePath
        End If

        ' arp.xml and every image it lists are decrypted with the same key and IV into memory
        ' before being parsed or decoded.
        If My.Computer.FileSystem.FileExists(driveName & "arp.xml") Then
            Dim decryptedStream As MemoryStream
            decryptedStream = New MemoryStream(encrypter.EncryptOrDecryptStream(driveName & "arp.xml", encrypter.CreateKey("<ENCRYPTION_KEY>"), encrypter.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)

            Dim reader As New StreamReader(decryptedStream)
            arpXml.LoadXml(reader.ReadToEnd())
            reader.Close()
            decryptedStream.Close()
        Else
            MessageBox.Show("Please insert a DDA CD into your CD-Rom Drive.", "No CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If My.Settings.ARPCompanyCode <> arpXml.GetElementsByTagName("CompanyCode").Item(0).InnerXml.Trim Then
            MessageBox.Show("This CD is invalid.  Please call the Business Service Center at (555) 010-0199 for instructions.", "Invalid CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The CD element's text is converted implicitly to Integer, so it must be numeric.
        cdNumber = arpXml.GetElementsByTagName("CD").Item(0).InnerXml
        frmMain.ssInfo.Text = "Gathering Items From CD " & cdNumber & "..."
        My.Application.DoEvents()

        ' Each /Root/Document element is one item, and its children are read by position: index 3
        ' is the processing date, 4 the front file name and 5 the rear file name, both relative to
        ' driveName.
        tranNodes = arpXml.SelectNodes("/Root/Document")
        Dim imgStream As MemoryStream
        Dim frontImage As System.Drawing.Image
        Dim files As ReadOnlyCollection(Of String)

        files = My.Computer.FileSystem.GetFiles(driveName, FileIO.SearchOption.SearchTopLevelOnly, "*.tif")
        ' Progress counts documents, including skipped ones, because every path through the loop
        ' body ends at NextDoc.
        frmMain.ssProgress.Maximum = tranNodes.Count
        frmMain.ssProgress.Value = 0
        frmMain.ssProgress.Minimum = 0
        frmMain.ssProgress.Visible = True
        My.Application.DoEvents()

        ' intDocCounter is the next free slot, 1 to 3, on arpPage in front-only mode.
        Dim arpReport As New GrapeCity.ActiveReports.SectionReport
        Dim arpPage As New GrapeCity.ActiveReports.Document.Section.Page
        Dim intDocCounter As Integer = 1

        For Each tranNode In tranNodes
            fieldNodes = tranNode.SelectNodes("CheckData/Field")
            ' Every field is scanned. A DDA Account field whose value differs from the chosen
            ' account, or a Process Date outside the range, jumps straight to NextDoc, which
            ' leaves the inner loop and skips the document without drawing it.
            For Each fieldNode In fieldNodes
                If chkDDA.Checked Then
                    If fieldNode.ChildNodes(0).InnerXml = "DDA Account" And fieldNode.ChildNodes(1).InnerXml <> cboDDA.Text Then
                        GoTo NextDoc
                    End If
                End If
                If chkDate.Checked Then
                    If fieldNode.ChildNodes(0).InnerXml = "Process Date" Then
                        ' Both bounds are inclusive, so a Process Date equal to either the From or
                        ' To value is kept.
                        If CDate(fieldNode.ChildNodes(1).InnerXml) < CDate(Me.dtpFrom.Text) Or CDate(fieldNode.ChildNodes(1).InnerXml) > CDate(Me.dtpTo.Text) Then
                            GoTo NextDoc
                        End If
                    End If
                End If
            Next
            frontFile = driveName & tranNode.ChildNodes(4).InnerXml
            imgStream = New MemoryStream(encrypter.EncryptOrDecryptStream(frontFile, encrypter.CreateKey("<ENCRYPTION_KEY>"), encrypter.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
            Try
                ' An unreadable front image skips the document before intDocCounter changes, so no
                ' empty slot is left on the page.
                frontImage = Drawing.Image.FromStream(imgStream)
            Catch ex As Exception
                GoTo NextDoc
            End Try
            If rbFront.Checked Then
                ' Slots are stacked 3.5 apart at tops 0.5, 4 and 7.5, each image 3 tall, with its
                ' caption 0.05 below the image's bottom edge (0.5 + 3 + 0.05 = 3.55).
                Select Case intDocCounter
                    Case 1
                        arpPage.DrawImage(frontImage, 1, 0.5, 6.5, 3)
                        arpPage.DrawText("Date Processed: " & tranNode.ChildNodes(3).InnerXml, 4, 3.55, 2, 0.15)
                    Case 2
                        arpPage.DrawImage(frontImage, 1, 4, 6.5, 3)
                        arpPage.DrawText("Date Processed: " & tranNode.ChildNodes(3).InnerXml, 4, 7.05, 2, 0.15)
                    Case 3
                        arpPage.DrawImage(frontImage, 1, 7.5, 6.5, 3)
                        arpPage.DrawText("Date Processed: " & tranNode.ChildNodes(3).InnerXml, 4, 10.55, 2, 0.15)
                End Select
                intDocCounter += 1
                ' After the third slot is drawn, the page is added and a new one started. With
                ' five items, one page is added after item three and two items remain for the
                ' final flush.
                If intDocCounter > 3 Then
                    arpReport.Document.Pages.Add(arpPage)
                    arpPage = New GrapeCity.ActiveReports.Document.Section.Page
                    intDocCounter = 1
                End If
            Else
                ' Front-and-back mode adds one page per item right away and leaves intDocCounter at 1,
                ' so no partial page is left for the final flush.
                arpPage.DrawImage(frontImage, 1, 1, 6.5, 3)
                arpPage.DrawText("Date Processed: " & tranNode.ChildNodes(3).InnerXml, 4, 4.05, 2, 0.15)

                ' The rear image is decoded outside any Try, so an exception here leaves the
                ' method and reaches the caller's Finally.
                rearFile = driveName & tranNode.ChildNodes(5).InnerXml
                imgStream = New MemoryStream(encrypter.EncryptOrDecryptStream(rearFile, encrypter.CreateKey("<ENCRYPTION_KEY>"), encrypter.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
                Dim rearImage As System.Drawing.Image = System.Drawing.Image.FromStream(imgStream)
                ' The rear sits 4 below the front, so the pair occupies tops 1 and 5, and each
                ' caption lies 0.05 below its image.
                arpPage.DrawImage(rearImage, 1, 5, 6.5, 3)
                arpPage.DrawText("Date Processed: " & tranNode.ChildNodes(3).InnerXml, 4, 8.05, 2, 0.15)
                arpReport.Document.Pages.Add(arpPage)
                arpPage = New GrapeCity.ActiveReports.Document.Section.Page
            End If
NextDoc:
            frmMain.ssProgress.Value += 1
            My.Application.DoEvents()
        Next

        ' intDocCounter is above 1 only when front-only mode leaves a partly filled page. With seven
        ' items there are two full pages, then one page holding one image with intDocCounter at 2.
        If intDocCounter > 1 Then
            arpReport.Document.Pages.Add(arpPage)
        End If
        frmMain.ssInfo.Text = "Printing Items..."
        frmMain.ssProgress.Visible = False
        My.Application.DoEvents()
        ' Printing is skipped when no page was added, for example when every document was filtered
        ' out or failed to decode.
        If arpReport.Document.Pages.Count > 0 Then
            GrapeCity.ActiveReports.PrintExtension.Print(arpReport.Document, True, False, False)
        End If
        ' arpPage is either an unused fresh page or the flushed partial page; either way it is
        ' disposed with the document once printing is done.
        arpPage.Dispose()
        arpReport.Document.Dispose()
        arpReport.Dispose()
        frmMain.ssInfo.Text = "Print Complete"
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds pages from database rows, one query per row of the main form's search grid, whose
    ''' first cell holds the ARP_Item id. The layout matches GetImagesFromCD except that captions
    ''' sit at x 2 and 0.25 below each image.
    ''' </summary>
    Private Sub GetARPImagesFromSearch()
        frmMain.ssProgress.Maximum = frmMain.dgvARPItems.RowCount
        frmMain.ssProgress.Value = 0
        frmMain.ssProgress.Minimum = 0
        frmMain.ssProgress.Visible = True
        frmMain.ssInfo.Text = "Exporting Search Items..."
        My.Application.DoEvents()

        Dim arpReport As New GrapeCity.ActiveReports.SectionReport
        Dim arpPage As New GrapeCity.ActiveReports.Document.Section.Page
        Dim intDocCounter As Integer = 1

        For Each row As DataGridViewRow In frmMain.dgvARPItems.Rows
            ' One id may return several rows, ordered by doc_type, and each is laid out as its own
            ' item. Progress advances per grid row, so it can move slower than the number of
            ' images drawn.
            Dim commandString As String = "SELECT front_file,rear_file,date_processed FROM ARP_Item WHERE ARP_Item.id = @id ORDER BY doc_type"
            ' Demo reads the bundled SQL CE file, and every other location uses the main form's
            ' SQL Server connection string. Apart from the provider types, the two branches do the
            ' same work.
            If frmMain.SQLLocation = "Demo" Then
                Using ceConn As New SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091")
                    ceConn.Open()
                    Dim cmdSelect As New SqlCeCommand(commandString, ceConn)
                    cmdSelect.Parameters.AddWithValue("@id", row.Cells(0).Value)
                    Dim reader As SqlCeDataReader = cmdSelect.ExecuteReader()

                    While reader.Read()
                        ' Column 0 holds the front image bytes, column 1 the rear bytes and column
                        ' 2 the processing date.
                        Dim imgStream As New MemoryStream((reader.GetSqlBinary(0)))
                        Dim frontImage As System.Drawing.Image
                        Try
                            frontImage = System.Drawing.Image.FromStream(imgStream)
                        Catch ex As Exception
                            ' Jumps to the end of the While body, so an undecodable front skips
                            ' that row without taking a slot, and the next row is read.
                            GoTo nextarp
                        End Try

                        If rbFront.Checked Then
                            Select Case intDocCounter
                                Case 1
                                    arpPage.DrawImage(frontImage, 1, 0.5, 6.5, 3)
                                    arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 3.75, 2, 0.15)
                                Case 2
                                    arpPage.DrawImage(frontImage, 1, 4, 6.5, 3)
                                    arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 7.25, 2, 0.15)
                                Case 3
                                    arpPage.DrawImage(frontImage, 1, 7.5, 6.5, 3)
                                    arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 10.75, 2, 0.15)
                            End Select
                            intDocCounter += 1
                            If intDocCounter > 3 Then
                                arpReport.Document.Pages.Add(arpPage)
                                arpPage = New GrapeCity.ActiveReports.Document.Section.Page
                                intDocCounter = 1
                            End If
                        Else
                            arpPage.DrawImage(frontImage, 1, 1, 6.5, 3)
                            arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 4.25, 2, 0.15)

                            imgStream = New MemoryStream((reader.GetSqlBinary(1)))
                            Dim rearImage As System.Drawing.Image = System.Drawing.Image.FromStream(imgStream)
                            arpPage.DrawImage(rearImage, 1, 5, 6.5, 3)
                            arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 8.25, 2, 0.15)
                            arpReport.Document.Pages.Add(arpPage)
                            arpPage = New GrapeCity.ActiveReports.Document.Section.Page
                        End If
    nextarp:
                    End While
                    reader.Close()
                    ceConn.Close()
                End Using
            Else
                Using sqlConn As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                    sqlConn.Open()

                    Dim cmdSelect As New SqlClient.SqlCommand(commandString, sqlConn)
                    cmdSelect.Parameters.AddWithValue("@id", row.Cells(0).Value)
                    Dim reader As SqlClient.SqlDataReader = cmdSelect.ExecuteReader()

                    While reader.Read()
                        Dim imgStream As New MemoryStream((reader.GetSqlBinary(0)))
                        Dim frontImage As System.Drawing.Image
                        Try
                            frontImage = System.Drawing.Image.FromStream(imgStream)
                        Catch ex As Exception
                            GoTo nextarp1
                        End Try

                        If rbFront.Checked Then
                            Select Case intDocCounter
                                Case 1
                                    arpPage.DrawImage(frontImage, 1, 0.5, 6.5, 3)
                                    arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 3.75, 2, 0.15)
                                Case 2
                                    arpPage.DrawImage(frontImage, 1, 4, 6.5, 3)
                                    arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 7.25, 2, 0.15)
                                Case 3
                                    arpPage.DrawImage(frontImage, 1, 7.5, 6.5, 3)
                                    arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 10.75, 2, 0.15)
                            End Select
                            intDocCounter += 1
                            If intDocCounter > 3 Then
                                arpReport.Document.Pages.Add(arpPage)
                                arpPage = New GrapeCity.ActiveReports.Document.Section.Page
                                intDocCounter = 1
                            End If
                        Else
                            arpPage.DrawImage(frontImage, 1, 1, 6.5, 3)
                            arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 4.25, 2, 0.15)

                            imgStream = New MemoryStream((reader.GetSqlBinary(1)))
                            Dim rearImage As System.Drawing.Image = System.Drawing.Image.FromStream(imgStream)
                            arpPage.DrawImage(rearImage, 1, 5, 6.5, 3)
                            arpPage.DrawText("Date Processed: " & reader.GetDateTime(2), 2, 8.25, 2, 0.15)
                            arpReport.Document.Pages.Add(arpPage)
                            arpPage = New GrapeCity.ActiveReports.Document.Section.Page
                        End If
    nextarp1:
                    End While
                    reader.Close()
                    sqlConn.Close()
                End Using
            End If

            frmMain.ssProgress.Value += 1
            My.Application.DoEvents()
        Next

        ' Adds a partly filled front-only page, as GetImagesFromCD does.
        If intDocCounter > 1 Then
            arpReport.Document.Pages.Add(arpPage)
        End If
        frmMain.ssInfo.Text = "Printing Items..."
        frmMain.ssProgress.Visible = False
        My.Application.DoEvents()

        If arpReport.Document.Pages.Count > 0 Then
            GrapeCity.ActiveReports.PrintExtension.Print(arpReport.Document, True, False, False)
        End If

        arpPage.Dispose()
        arpReport.Document.Dispose()
        arpReport.Dispose()
        frmMain.ssInfo.Text = "Print Complete"
        My.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Search is offered only when the location is not Local and the search grid has rows. The
    ''' account list is loaded and its first entry preselected so the DDA filter starts with a
    ''' value.
    ''' </summary>
    Private Sub frmARPPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If frmMain.SQLLocation = "Local" Then
            RbSearch.Enabled = False
        End If
        If frmMain.dgvARPItems.RowCount = 0 Then
            RbSearch.Enabled = False
        End If
        GetDDAFromDB()
        If cboDDA.Items.Count > 0 Then
            cboDDA.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The button stays disabled for the whole run, so a second click cannot start another print
    ''' while DoEvents lets UI events through.
    ''' </summary>
    Private Sub btnCreateTIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateTIF.Click
        Me.btnCreateTIF.Enabled = False
        Try
            If rbCD.Checked Then
                GetImagesFromCD("")
            ElseIf rbSearch.Checked Then
                GetARPImagesFromSearch()
            ElseIf rbFile.Checked Then
                frmMain.ssInfo.Text = "Extracting Zip File..."
                ' The zip option extracts to the data directory's Extract folder and then reuses
                ' the CD path with that folder, so the extracted content must follow the same
                ' arp.xml layout. Nothing is printed when extraction returns False.
                If frmMain.ExtractZipFile("") Then
                    GetImagesFromCD(My.Utils.GetDataDirectory & "\Extract\")
                End If

                frmMain.ssInfo.Text = ""

            End If
        Finally
            ' Also after a failure, so that the dialog can print again.
            Me.btnCreateTIF.Enabled = True
            frmMain.ssProgress.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboDDA with the current user's accounts and returns whether any were found. When the
    ''' user has none, it falls back to every distinct DDA Account value in ARP_Data, reusing the
    ''' connection string chosen for the first query.
    ''' </summary>
    Private Function GetDDAFromDB() As Boolean
        Dim foundDDA As Boolean = False
        Dim ConnectionString As String
        Dim data As DataSet

        ' Single quotes in the user name are doubled so the value stays one SQL literal; a name
        ' such as ab'c becomes 'ab''c'.
        Dim sql As String = "SELECT accounts FROM User_Accounts WHERE user_id = '" & Replace(frmMain.UserName, "'", "''") & "' ORDER BY id"
        Dim dbAccess As New clsDBconn

        If frmMain.SQLLocation = "Local" Then
            ConnectionString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            data = dbAccess.SQL_CE_Data_Reader(sql, ConnectionString)
        ElseIf frmMain.SQLLocation = "Demo" Then
            ConnectionString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            data = dbAccess.SQL_CE_Data_Reader(sql, ConnectionString)
        Else
            ConnectionString = frmMain.SQLConnectionString
            data = dbAccess.SQL_Data_Reader(sql, ConnectionString)
        End If

        My.Application.DoEvents()
        Dim accReader As DataTableReader = data.CreateDataReader

        Me.cboDDA.Items.Clear()
        Do While accReader.Read
            foundDDA = True
            Me.cboDDA.Items.Add(accReader.GetString(0))
        Loop
        accReader.Close()
        If foundDDA = False Then
            sql = "SELECT DISTINCT(field_value) FROM ARP_Data WHERE field_name = 'DDA Account'"
            ' Local and Demo are both SQL CE files, so either one goes through the CE reader.
            If frmMain.SQLLocation = "Local" Or frmMain.SQLLocation = "Demo" Then
                data = dbAccess.SQL_CE_Data_Reader(sql, ConnectionString)
            Else
                data = dbAccess.SQL_Data_Reader(sql, ConnectionString)
            End If
            My.Application.DoEvents()
            accReader = data.CreateDataReader

            Me.cboDDA.Items.Clear()
            Do While accReader.Read
                foundDDA = True
                Me.cboDDA.Items.Add(accReader.GetString(0))
            Loop
            accReader.Close()
        End If
        GetDDAFromDB = foundDDA
    End Function

    ''' <summary>
    ''' Reads a check database and its data file from the CD. The Checks table gives record offsets
    ''' in ascending order, and each record is cut from the data file only when the next row
    ''' supplies its end. N rows therefore yield N-1 records.
    ''' </summary>
    Private Sub btnPrintLeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintLeg.Click
        Dim driveName As String = frmMain.FindCDDrive("FTP004.mdb")
        Dim myDBConn As New OleDbConnection
        myDBConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & driveName & "FTP004.MDB;Persist Security Info=True"

        myDBConn.Open()
        Dim sql As String = "SELECT offset, posting_date FROM Checks ORDER BY offset"
        Dim cmdSelect As New OleDbCommand(sql, myDBConn)

        Dim reader As OleDb.OleDbDataReader = cmdSelect.ExecuteReader()


        Dim binFiles As ReadOnlyCollection(Of String)

        ' The data file is the last file in the folder whose name ends with DAT; later matches
        ' overwrite earlier ones.
        binFiles = My.Computer.FileSystem.GetFiles(driveName)
        Dim dataFile As String = ""

        For i As Integer = 0 To binFiles.Count - 1
            If binFiles(i).EndsWith("DAT") Then
                dataFile = binFiles(i)
            End If
        Next

        ' The file is opened read-only and repositioned for each record rather than read
        ' sequentially.
        Dim binfs As New FileStream(dataFile, FileMode.Open, FileAccess.Read)
        Dim initialCheck As Boolean = True
        Dim lastOffset As Integer = 1
        Dim checkLength As Integer = 0

        Do While reader.Read
            ' The first row only sets lastOffset, because a record's start is known only from the
            ' row before it.
            If Not initialCheck Then
                ' A record runs from just past the previous row's offset to four bytes before this
                ' row's offset. With offsets 100 and 600, checkLength is 496 and reading starts at
                ' position 103. VB array bounds are inclusive, so the upper bound checkLength - 1
                ' gives recordBytes exactly the checkLength bytes read.
                checkLength = reader("offset") - lastOffset - 4
                Dim recordBytes(checkLength - 1) As Byte
                Dim fileSubF As FileStream
                Dim fileSubB As FileStream

                binfs.Position = lastOffset + 3
                binfs.Read(recordBytes, 0, checkLength)
                Dim imageTag As String = "9300710070009101"
                Dim sb As New System.Text.StringBuilder
                Dim y As Integer
                Dim hexText As String
                Dim pos As Integer

                ' Bytes are hex-encoded as two characters each so the tag can be found by a string
                ' search. Halving a character position gives the byte position. If the tag starts
                ' at character 200, pos is 208, so the front file gets the first 104 bytes and the
                ' rear file the rest.
                For y = 0 To recordBytes.Length - 1
                    sb.Append(recordBytes(y).ToString("x2"))
                Next
                hexText = sb.ToString
                pos = hexText.IndexOf(imageTag) + 8
                ' Both output files are recreated for every record, so after the loop they hold
                ' only the last record's two parts.
                fileSubF = New FileStream("C:\ARPF.abc", FileMode.Create)
                fileSubF.Write(recordBytes, 0, pos / 2)
                fileSubF.Close()

                fileSubB = New FileStream("C:\ARPB.abc", FileMode.Create)
                fileSubB.Write(recordBytes, pos / 2, recordBytes.Length - (pos / 2))
                fileSubB.Close()
            End If
            ' The current offset becomes the start marker for the next record.
            lastOffset = reader("offset")
            initialCheck = False
        Loop
        binfs.Close()
        reader.Close()
        myDBConn.Close()
    End Sub
End Class
