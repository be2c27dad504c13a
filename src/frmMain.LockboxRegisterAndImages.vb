' Registers a lockbox CD or folder into the database and shows the stored document images, and it
' also keeps the search-criteria grid in step with what the user types. LoadLBXFile finds and
' decrypts lockbox.xml, gives every Document node the same child layout, and checks the company
' code. It then refuses a CD number that is already stored, and otherwise writes one Item row per
' document and one Data row per CheckData field, taking the CD's rows out again if any insert
' throws. The shared SQLLocation value picks the store: "Local" and "Demo" use a compact database
' file, and anything else uses SQLConnectionString. Local keeps image file names to decrypt from
' the CD later, while the other stores keep decrypted image bytes. The two image viewers read back
' the same split through CheckCol and CouponCol.
Imports Viscomsoft.Net.ImageViewer
Imports System.IO
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports System.Xml
Imports System.Data.Sql
Imports Microsoft.SqlServer
Imports System.Drawing.Printing
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Pdf
Imports GrapeCity.ActiveReports.Export.Html
Imports GrapeCity.ActiveReports.Export.Excel
Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports System.Deployment.Application

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil; a Nothing value throws.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return value.Replace("'", "''")
    End Function

    Private Shared Function SqlNumber(ByVal value As String) As String
        ' Throws on text that is not a number. CDec reads what IsNumeric accepts ("$1,234.50",
        ' "(12)", "12-", "&H1F"), and the result is written with "." as the decimal mark, so
        ' " 12.50 " becomes "12.50".
        Return CDec(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ' Takes out the rows of a CD whose registering failed part way, so that it can be registered again.
    Private Shared Sub RemoveCDRows(ByVal ItemTable As String, ByVal DataTable As String, ByVal CDNumber As Integer, ByVal Conn As DbConnection)
        ' Data rows go first because the subquery finds them through Item.id by cd_no; deleting
        ' Item rows first would leave those Data rows where nothing can find them. The table names
        ' are joined into the text and only the CD number is a parameter.
        For Each sql As String In {"DELETE FROM " & DataTable & " WHERE doc_id IN (SELECT id FROM " & ItemTable & " WHERE cd_no = @cd_no)",
                                   "DELETE FROM " & ItemTable & " WHERE cd_no = @cd_no"}
            ' Each statement gets its own command on the caller's open connection, and using
            ' DbConnection lets the same code serve both SqlCeConnection and SqlConnection.
            Dim cmd As DbCommand = Conn.CreateCommand()
            cmd.CommandText = sql
            Dim cdNo As DbParameter = cmd.CreateParameter()
            cdNo.ParameterName = "@cd_no"
            cdNo.Value = CDNumber
            cmd.Parameters.Add(cdNo)
            cmd.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>
    ''' An empty FilePath means search the drives for a CD holding lockbox.xml. Otherwise FilePath
    ''' is a folder that must end in a path separator, because file names are appended to it
    ''' directly, e.g. "D:\Lbx\" gives "D:\Lbx\lockbox.xml". CDDrive keeps that prefix for the image
    ''' paths read later.
    ''' </summary>
    Private Sub LoadLBXFile(ByVal FilePath As String)
        My.Application.DoEvents()
        CDDrive = ""

        If FilePath = "" Then
            CDDrive = FindCDDrive("lockbox.xml")
            If CDDrive = "" Then
                MessageBox.Show("Please insert a Lockbox CD into your CD-Rom Drive.", "No CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            If File.Exists(FilePath & "lockbox.xml") Then
                CDDrive = FilePath
            Else
                MessageBox.Show("Please select a Lockbox file to import.", "Invalid File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        Dim enc As New clsEncrypt
        Dim xmlDoc As New XmlDocument
        ' The whole file is decrypted into memory and then read as one XML string.
        Dim oStream As MemoryStream = New MemoryStream(enc.EncryptOrDecryptStream(CDDrive & "lockbox.xml", enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
        Dim sr As StreamReader = New StreamReader(oStream)
        xmlDoc.LoadXml(sr.ReadToEnd)
        sr.Close()
        oStream.Close()
        Dim nodes As XmlNodeList = xmlDoc.SelectNodes("/Root/Document")
        For Each node As Xml.XmlNode In nodes
            ' A Document with exactly 9 children is left alone. Any other count gets a
            ' DocumentType of "CORR" inserted as the second child, so ChildNodes(1) is the
            ' document type and the later indexes line up, e.g. 8 children become 9.
            If node.ChildNodes.Count = 9 Then
                Continue For
            Else
                Dim option_element As XmlNode = xmlDoc.CreateNode("element", "DocumentType", "")
                option_element.InnerText = "CORR"
                node.InsertAfter(option_element, node.FirstChild)
            End If
        Next

        ' The progress bar moves one step per Document node.
        Dim ItemCount As Integer = nodes.Count
        ' Reads the first CD element; a missing element or non-numeric text throws, and the click
        ' handler logs it.
        Dim CDNumber As Integer = CInt(xmlDoc.GetElementsByTagName("CD").Item(0).InnerXml)
        ssProgress.Maximum = ItemCount
        ssProgress.Value = 0
        ssProgress.Minimum = 0
        My.Application.DoEvents()
        ' Only the file's value is trimmed and upper-cased, so the setting has to be stored in
        ' that form to match.
        If My.Settings.LbxCompanyCode <> xmlDoc.GetElementsByTagName("CompanyCode").Item(0).InnerXml.Trim.ToUpper Then
            MessageBox.Show("This CD/File is invalid.  Please call the Business Service Center at (555) 555-0100 for instructions.", "Invalid CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim DBConn As New clsDBconn
        Dim Key As Byte() = enc.CreateKey("ENCRYPTION_KEY")
        Dim IV As Byte() = enc.CreateIV("ENCRYPTION_IV")

        ' Any existing Item row with this cd_no counts as already registered, and then nothing is
        ' inserted.
        Dim SQLString As String = "SELECT cd_no FROM Item WHERE cd_no = " & CStr(CDNumber)

        Dim CurrentDb As String
        Dim rstData As System.Data.DataSet
        If SQLLocation = "Local" Then
            CurrentDb = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091"
            rstData = DBConn.SQL_CE_Data_Reader(SQLString, CurrentDb)
        ElseIf SQLLocation = "Demo" Then
            CurrentDb = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091"
            rstData = DBConn.SQL_CE_Data_Reader(SQLString, CurrentDb)
        Else
            CurrentDb = SQLConnectionString
            rstData = DBConn.SQL_Data_Reader(SQLString, CurrentDb)
        End If
        Dim DReader As System.Data.DataTableReader
        DReader = rstData.CreateDataReader

        If DReader.HasRows Then
            MessageBox.Show("The data for this CD is already in the database.", "Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' The search buttons are disabled because DoEvents lets clicks run during the import;
            ' Finally enables them again.
            btnLbxSearch.Enabled = False
            btnLbxAdvSearch.Enabled = False
            Dim ceConn As SqlCeConnection
            Dim cn As SqlConnection
            ssInfo.Text = "Registering CD " & CDNumber & "..."
            ssProgress.Visible = True
            My.Application.DoEvents()
            If SQLLocation = "Local" Then
                ceConn = New SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091")
                ceConn.Open()
            ElseIf SQLLocation = "Demo" Then
                ceConn = New SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091")
                ceConn.Open()
            Else
                cn = New SqlClient.SqlConnection(SQLConnectionString)
                cn.Open()
            End If
            ' Holds the id of the Item just inserted, which becomes doc_id for that document's
            ' Data rows.
            Dim LastID As Long = 0
            Try
                For Each node As Xml.XmlNode In nodes
                    ' Child order after padding: 0 trans id, 1 document type ("Stub" is stored as
                    ' "Coupon"), 2 sequence, 3 processing date, 4 front image file, 5 rear image
                    ' file.
                    Dim trans_id As String = node.ChildNodes(0).InnerXml
                    If SQLLocation = "Local" Then
                        ' Local stores only the image file names; ShowLbx…Images decrypts them
                        ' from the CD each time they are shown. The value SQL_CE_Execute_Scalar
                        ' returns is taken as the new id.
                        SQLString = "INSERT INTO Item (trans_id,doc_type,sequence,date_processed,front_file,rear_file,cd_no) VALUES ('" & SqlText(trans_id) & "','" & SqlText(node.ChildNodes(1).InnerXml.Replace("Stub", "Coupon")) & "'," & SqlNumber(node.ChildNodes(2).InnerXml) & ",'" & SqlText(node.ChildNodes(3).InnerXml) & "','" & SqlText(node.ChildNodes(4).InnerXml) & "','" & SqlText(node.ChildNodes(5).InnerXml) & "'," & CStr(CDNumber) & ")"
                        LastID = DBConn.SQL_CE_Execute_Scalar(SQLString, ceConn)
                    ElseIf SQLLocation = "Demo" Then
                        ' Demo decrypts both image files fully into memory and passes the bytes as
                        ' parameters instead of building them into the SQL text.
                        Dim Front() As Byte = enc.EncryptOrDecryptStream(CDDrive & node.ChildNodes(4).InnerXml, enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray
                        Dim Rear() As Byte = enc.EncryptOrDecryptStream(CDDrive & node.ChildNodes(5).InnerXml, enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray

                        SQLString = "INSERT INTO Item (trans_id,doc_type,sequence,date_processed,front_file,rear_file,cd_no) VALUES ('" & SqlText(trans_id) & "','" & SqlText(node.ChildNodes(1).InnerXml.Replace("Stub", "Coupon")) & "'," & SqlNumber(node.ChildNodes(2).InnerXml) & ",'" & SqlText(node.ChildNodes(3).InnerXml) & "',@front,@rear," & CStr(CDNumber) & ")"
                        Dim cmd As New SqlCeCommand(SQLString, ceConn)

                        cmd.Parameters.AddWithValue("@front", Front)
                        cmd.Parameters.AddWithValue("@rear", Rear)

                        cmd.ExecuteNonQuery()
                        ' @@IDENTITY is read on the same connection straight after the insert, so
                        ' it returns that row's id.
                        cmd = New SqlCeCommand("SELECT @@IDENTITY", ceConn)
                        LastID = CLng(cmd.ExecuteScalar)
                    Else

                        ' Uses the key and IV made once before the loop instead of creating them
                        ' for each file.
                        Dim Front() As Byte = enc.EncryptOrDecryptStream(CDDrive & node.ChildNodes(4).InnerXml, Key, IV, clsEncrypt.CryptoAction.ActionDecrypt).ToArray
                        Dim Rear() As Byte = enc.EncryptOrDecryptStream(CDDrive & node.ChildNodes(5).InnerXml, Key, IV, clsEncrypt.CryptoAction.ActionDecrypt).ToArray

                        SQLString = "INSERT INTO Item (trans_id,doc_type,sequence,date_processed,front_file,rear_file,cd_no) VALUES ('" & SqlText(trans_id) & "','" & SqlText(node.ChildNodes(1).InnerXml.Replace("Stub", "Coupon")) & "'," & SqlNumber(node.ChildNodes(2).InnerXml) & ",'" & SqlText(node.ChildNodes(3).InnerXml) & "',@front,@rear," & CStr(CDNumber) & ")"
                        Dim cmd As New SqlCommand(SQLString, cn)

                        cmd.Parameters.AddWithValue("@front", Front)
                        cmd.Parameters.AddWithValue("@rear", Rear)
                        ' Image inserts can be large, so the timeout is set to 6000 seconds.
                        cmd.CommandTimeout = 6000

                        cmd.ExecuteNonQuery()
                        cmd = New SqlCommand("SELECT @@IDENTITY", cn)
                        LastID = CLng(cmd.ExecuteScalar)
                    End If

                    ' Each Field has its name as child 0 and its value as child 1.
                    Dim CheckData As XmlNodeList = node.SelectNodes("CheckData/Field")
                    For Each field As Xml.XmlNode In CheckData
                        ' The value is cleaned by dropping "$" and "," and turning "?" into "0";
                        ' e.g. "$1,2?4.50" becomes "1204.50", which is numeric and under 16
                        ' characters, so number_value gets 1204.50. Both tests are always
                        ' evaluated because And does not short-circuit.
                        If IsNumeric(field.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0")) And field.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0").Length < 16 Then
                            ' The number goes in as SqlNumber writes it, so a value that IsNumeric
                            ' accepts in another notation, such as "(12)" or "12-", is still a number.
                            SQLString = "INSERT INTO Data (trans_id,field_name,field_value,doc_id,number_value) VALUES ('" & SqlText(trans_id) & "','" & SqlText(field.ChildNodes(0).InnerXml) & "','" & SqlText(field.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0")) & "'," & CStr(LastID) & "," & SqlNumber(field.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0")) & ")"
                        Else
                            ' Text that is not a number, or 16 or more characters long, keeps its
                            ' cleaned text in field_value with 0 in number_value, e.g. "ABC" gives
                            ' 'ABC' and 0.
                            SQLString = "INSERT INTO Data (trans_id,field_name,field_value,doc_id,number_value) VALUES ('" & SqlText(trans_id) & "','" & SqlText(field.ChildNodes(0).InnerXml) & "','" & SqlText(field.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0")) & "'," & CStr(LastID) & ",0)"
                        End If
                        ' Local and Demo share the one compact-database connection opened above.
                        If SQLLocation = "Local" Or SQLLocation = "Demo" Then
                            DBConn.SQL_CE_Execute_Connection_Open(SQLString, ceConn)
                        Else
                            DBConn.SQL_Execute_Connection_Open(SQLString, cn)
                        End If

                    Next
                    ' The step is taken only after all of a document's fields are written.
                    ssProgress.Value += 1
                    My.Application.DoEvents()
                Next
            Catch
                ' A CD that fails part way is taken out again, so that it can be registered once more.
                RemoveCDRows("Item", "Data", CDNumber, If(SQLLocation = "Local" Or SQLLocation = "Demo", CType(ceConn, DbConnection), cn))
                ' Rethrows once the rows are removed, so the caller logs the error and the grids
                ' below are not refreshed.
                Throw
            Finally
                ' Runs on success and on failure, after the cleanup above; it closes whichever
                ' connection was opened and restores the status bar and buttons.
                If SQLLocation = "Local" Or SQLLocation = "Demo" Then
                    ceConn.Close()
                Else
                    cn.Close()
                End If
                ssProgress.Visible = False
                My.Application.DoEvents()
                btnLbxSearch.Enabled = True
                btnLbxAdvSearch.Enabled = True
            End Try
            ' These run only after every document is written, so the lockbox grid and list then
            ' include the new CD.
            ssInfo.Text = "Done"
            My.Application.DoEvents()
            LoadLockboxGrid()
            GetLbxFromDB()
        End If
    End Sub
    ''' <summary>
    ''' Pads Document nodes the same way LoadLBXFile does, but with "Corr" as the text. It returns
    ''' the same document it was given.
    ''' </summary>
    Private Function ValidateDocumentNodes(ByRef xmlDoc As XmlDocument)
        Dim nodes As XmlNodeList = xmlDoc.SelectNodes("/Root/Document")
        Dim option_element As XmlNode = xmlDoc.CreateNode("element", "DocumentType", "")
        option_element.InnerText = "Corr"
        For Each node As Xml.XmlNode In nodes
            If node.ChildNodes.Count = 9 Then
                Continue For
            Else
                ' Each Document gets its own copy; inserting the one node again would move it.
                node.InsertAfter(option_element.CloneNode(True), node.FirstChild)
            End If
        Next

        Return xmlDoc
    End Function
    Private Sub btnRegisterLockboxCD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLbxRegisterCD.Click
        Try
            ' An empty path makes LoadLBXFile look for a CD drive. Any exception it raises,
            ' including one rethrown after cleanup, ends up in the Catch below.
            LoadLBXFile("")
        Catch ex As Exception
            ' One log file per day in the data directory, appended to on each failure. Only the
            ' message is written, and the user is told.
            Dim LogFileName = String.Format(My.Utils.GetDataDirectory() & "\LbxExceptionLog_{0:dd-MMM-yyyy}.txt", DateTime.Today)
            File.AppendAllText(LogFileName, String.Format("{0:dd-MMM-yyyy HH:mm:ss}: {1}{2}", DateTime.Now, ex.Message.ToString, Environment.NewLine))
            MessageBox.Show("An exception occurred: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Column 0 holds the field name and column 2 the value type. When editing of column 0 begins,
    ''' a name containing "Date" sets the type to Date and one containing "Amount" sets it to
    ''' Numeric. InStr returns a position, and any non-zero position counts as True.
    ''' </summary>
    Private Sub dgvLbxSearch_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvLbxSearch.CellBeginEdit
        If e.ColumnIndex = 0 And InStr(dgvLbxSearch.CurrentRow.Cells(0).Value, "Date") Then
            dgvLbxSearch.CurrentRow.Cells(2).Value = "Date"
        ElseIf e.ColumnIndex = 0 And InStr(dgvLbxSearch.CurrentRow.Cells(0).Value, "Amount") Then
            dgvLbxSearch.CurrentRow.Cells(2).Value = "Numeric"
        End If
        If e.ColumnIndex < 3 Then Exit Sub

        ' Editing column 3 of the last row, with columns 0 and 1 filled, adds a new empty row.
        ' Otherwise, editing the last column adds another "Or" value column; e.g. with 5 columns,
        ' editing column 4 adds "colFilter5".
        If e.ColumnIndex = 3 And dgvLbxSearch.CurrentRow.Cells(0).Value <> "" And dgvLbxSearch.CurrentRow.Cells(1).Value <> "" And dgvLbxSearch.RowCount = e.RowIndex + 1 Then
            dgvLbxSearch.Rows.Add()
        ElseIf dgvLbxSearch.ColumnCount = (e.ColumnIndex + 1) Then
            dgvLbxSearch.Columns.Add("colFilter" & (e.ColumnIndex + 1), "Or")
            dgvLbxSearch.Columns("colFilter" & (e.ColumnIndex + 1)).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dgvLbxSearch.Columns("colFilter" & (e.ColumnIndex + 1)).SortMode = DataGridViewColumnSortMode.NotSortable
        End If
    End Sub

    Private Sub dgvLbxSearch_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvLbxSearch.UserDeletingRow
        ' The first criteria row can never be deleted.
        If e.Row.Index = 0 Then e.Cancel = True
    End Sub

    Private Sub dgvLbxSearch_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLbxSearch.CellEndEdit
        ' After a value column is edited, a Numeric or Date row whose value does not parse falls
        ' back to Text, e.g. "N/A" in a Numeric row. Any error here is ignored.
        If e.ColumnIndex < 3 Then Exit Sub
        Try
            If dgvLbxSearch.CurrentCell.Value <> "" Then
                If dgvLbxSearch.CurrentRow.Cells(2).Value = "Numeric" Then
                    If IsNumeric(dgvLbxSearch.CurrentCell.Value) = False Then
                        dgvLbxSearch.CurrentRow.Cells(2).Value = "Text"
                    End If
                ElseIf dgvLbxSearch.CurrentRow.Cells(2).Value = "Date" Then
                    If IsDate(dgvLbxSearch.CurrentCell.Value) = False Then
                        dgvLbxSearch.CurrentRow.Cells(2).Value = "Text"
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnLbxAdvSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLbxAdvSearch.Click
        LbxAdvSearch()
    End Sub

    ''' <summary>
    ''' FrontBack 0 shows the front and any other value the rear. Only imgLBX2 gets an image;
    ''' imgARP2 is just emptied. Any error is swallowed, which can leave the viewer blank.
    ''' </summary>
    Private Sub ShowLbxCheckImages(ByVal ImageIndex As Integer, ByVal FrontBack As Integer, ByVal CDDrive As String)
        Try
            If SQLLocation = "Local" Then
                Dim Check As ImageFiles
                ' For Local, CheckCol holds ImageFiles whose paths are relative to CDDrive, and
                ' the file is decrypted to check.tif in the current directory.
                Check = CType(CheckCol(ImageIndex), ImageFiles)
                Dim enc As New clsEncrypt

                imgARP2.LoadImage("")
                imgLBX2.LoadImage("")
                imgARP2.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                imgLBX2.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                ' Both viewers are emptied first, and then the previous temporary file is removed
                ' before it is written again.
                If My.Computer.FileSystem.FileExists("check.tif") Then My.Computer.FileSystem.DeleteFile("check.tif")
                If FrontBack = 0 Then
                    enc.EncryptOrDecryptFile(CDDrive & Check.FrontImage, "check.tif", enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt)
                    imgLBX2.LoadImage("check.tif")
                    imgLBX2.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                Else
                    enc.EncryptOrDecryptFile(CDDrive & Check.RearImage, "check.tif", enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt)
                    imgLBX2.LoadImage("check.tif")
                    imgLBX2.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                End If
            Else
                Dim Check As ImageBytes
                ' For other stores, CheckCol holds ImageBytes that are already decrypted, so the
                ' bytes are written to check.tif as they are.
                Check = CType(CheckCol(ImageIndex), ImageBytes)

                imgARP2.LoadImage("")
                imgLBX2.LoadImage("")
                imgARP2.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                imgLBX2.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                If My.Computer.FileSystem.FileExists("check.tif") Then My.Computer.FileSystem.DeleteFile("check.tif")
                If FrontBack = 0 Then
                    Dim Writer As New FileStream("check.tif", FileMode.Create)
                    Writer.Write(Check.FrontImage, 0, Check.FrontImage.Length)
                    Writer.Close()
                    imgLBX2.LoadImage("check.tif")
                    imgLBX2.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                Else
                    Dim Writer As New FileStream("check.tif", FileMode.Create)
                    Writer.Write(Check.RearImage, 0, Check.RearImage.Length)
                    Writer.Close()
                    imgLBX2.LoadImage("check.tif")
                    imgLBX2.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                End If
            End If
            imgLBX2.View = 9
            imgLBX2.Refresh()
            My.Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Works like ShowLbxCheckImages but draws from CouponCol into imgLBX1 through Coupon.tif, and
    ''' only imgARP1 is emptied.
    ''' </summary>
    Private Sub ShowLbxCouponImages(ByVal ImageIndex As Integer, ByVal FrontBack As Integer, ByVal CDDrive As String)
        Try
            If SQLLocation = "Local" Then
                Dim Coupon As ImageFiles
                Coupon = CType(CouponCol(ImageIndex), ImageFiles)
                Dim enc As New clsEncrypt

                imgARP1.LoadImage("")
                imgLBX1.LoadImage("")
                imgARP1.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                imgLBX1.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                ' The old Coupon.tif is removed only after both coupon viewers have been emptied,
                ' just as check.tif is handled above.
                If My.Computer.FileSystem.FileExists("Coupon.tif") Then My.Computer.FileSystem.DeleteFile("Coupon.tif")
                If FrontBack = 0 Then
                    enc.EncryptOrDecryptFile(CDDrive & Coupon.FrontImage, "Coupon.tif", enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt)
                    imgLBX1.LoadImage("Coupon.tif")
                    imgLBX1.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                Else
                    enc.EncryptOrDecryptFile(CDDrive & Coupon.RearImage, "Coupon.tif", enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt)
                    imgLBX1.LoadImage("Coupon.tif")
                    imgLBX1.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                End If

                imgLBX1.View = 9
                imgLBX1.Refresh()
            Else
                Dim Coupon As ImageBytes
                ' ImageBytes here already hold decrypted bytes, stored that way when the CD was
                ' registered outside Local.
                Coupon = CType(CouponCol(ImageIndex), ImageBytes)

                imgARP1.LoadImage("")
                imgLBX1.LoadImage("")
                imgARP1.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                imgLBX1.MouseTrackMode = ImageViewer.MouseTrackModeType.NORMAL
                If My.Computer.FileSystem.FileExists("Coupon.tif") Then My.Computer.FileSystem.DeleteFile("Coupon.tif")
                If FrontBack = 0 Then
                    Dim Writer As New FileStream("Coupon.tif", FileMode.Create)
                    Writer.Write(Coupon.FrontImage, 0, Coupon.FrontImage.Length)
                    Writer.Close()
                    imgLBX1.LoadImage("Coupon.tif")
                    imgLBX1.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                Else
                    Dim Writer As New FileStream("Coupon.tif", FileMode.Create)
                    Writer.Write(Coupon.RearImage, 0, Coupon.RearImage.Length)
                    Writer.Close()
                    imgLBX1.LoadImage("Coupon.tif")
                    imgLBX1.MouseTrackMode = ImageViewer.MouseTrackModeType.PAN
                End If


                imgLBX1.View = 9
                imgLBX1.Refresh()
            End If
            ' Lets the refreshed viewer paint before control returns; an error anywhere above
            ' skips this line.
            My.Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub
End Class
