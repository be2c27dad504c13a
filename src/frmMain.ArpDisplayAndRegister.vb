Imports System.IO
Imports Viscomsoft.Net.ImageViewer
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO.Compression
Imports System.Globalization

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the images of the item in grid row Row into CheckCol and shows the first front image.
    ''' Cell 0 of the row is the item id and cell 1 its CD number. Local mode stores only encrypted
    ''' file names, so CheckCol gets ImageFiles. Demo and server modes store the image bytes, so it
    ''' gets ImageBytes. ShowARPCheckImages casts by the same SQLLocation test, so both methods must
    ''' branch alike. Any exception ends the method without a message.
    ''' </summary>
    Private Sub ARPDisplaySelectedItem(ByVal Row As Integer)
        Try
            My.Application.DoEvents()
            Dim DBConn As New clsDBconn
            ' New collections are made so that images from the previously shown item cannot remain
            ' in CheckCol.
            CheckCol = New Collection()
            CouponCol = New Collection()

            Dim Results As DataSet
            Dim Sqlstring As String
            Dim DBString As String
            Dim boolCopy As Boolean = False
            If SQLLocation = "Local" Then
                If Directory.Exists(My.Utils.GetDataDirectory() & "\Extract\Files") Then
                    ' Looks for an extracted zip whose name has the row's CD number between dots.
                    ' For example, CD 7 matches "batch.7.part.zip". Only the first match is used.
                    Dim zipfiles() As String = Directory.GetFiles(My.Utils.GetDataDirectory() & "\Extract\Files", "*." & dgvARPItems.Rows(Row).Cells(1).Value & ".*.zip")
                    If zipfiles.Length > 0 Then
                        ' CurrentCD holds the CD number last read from arp.xml, so extraction is
                        ' skipped when the same CD's files are already in place.
                        If CurrentCD <> dgvARPItems.Rows(Row).Cells(1).Value Then
                            ssInfo.Text = "Extracting Zip File..."
                            ExtractZipFile(zipfiles(0))
                            ssInfo.Text = ""
                        End If
                        ' The folder path ends in a backslash because file names such as "arp.xml"
                        ' are appended to CDDrive directly.
                        CDDrive = My.Utils.GetDataDirectory() & "\Extract\"
                    Else
                        ' With no matching zip, the drive holding arp.xml is used instead. An
                        ' empty result is handled just below.
                        CDDrive = FindCDDrive("arp.xml")
                    End If
                Else
                    CDDrive = FindCDDrive("arp.xml")
                End If
                If CDDrive = "" Then
                    MessageBox.Show("Please insert a DDA CD into your CD-Rom Drive.", "No CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' The id is concatenated from the grid cell. Rows come back ordered by doc_type,
                ' so CheckCol follows that order.
                Sqlstring = "SELECT front_file,rear_file,doc_type FROM ARP_Item WHERE id = '" & dgvARPItems.Rows(Row).Cells(0).Value & "' ORDER BY doc_type"
                DBString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=<DB_PASSWORD>;SSCE:Max Database Size=4091"
                Results = DBConn.SQL_CE_Data_Reader(Sqlstring, DBString)
                Dim dr As DataTableReader = Results.CreateDataReader()
                ' Each row adds one front/rear pair. The Visual Basic Collection is 1-based, so
                ' the first pair is item 1.
                While dr.Read()
                    Dim CheckData As New ImageFiles()
                    CheckData.FrontImage = dr.GetString(0)
                    CheckData.RearImage = dr.GetString(1)

                    CheckCol.Add(CheckData)
                End While
                dr.Close()

                Dim enc As New clsEncrypt()
                Dim doc As New XmlDocument()
                ' arp.xml is encrypted. It is decrypted into memory and parsed, and its CD element
                ' tells which disc is actually present.
                Dim ms As New MemoryStream(enc.EncryptOrDecryptStream(CDDrive & "arp.xml", enc.CreateKey("<ENCRYPTION_KEY>"), enc.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
                Dim reader As StreamReader = New StreamReader(ms)
                doc.LoadXml(reader.ReadToEnd)
                reader.Close()
                ms.Close()

                Dim CD As Integer = CInt(doc.GetElementsByTagName("CD").Item(0).InnerXml)
                Dim OkToContinue As Boolean = True
                CurrentCD = CD
                ' Keeps prompting until the disc's CD number equals the row's, or the user
                ' cancels. Each Retry rereads arp.xml from the same CDDrive path. For example, if
                ' the row needs CD 3 and the disc reports 2, a prompt appears; after the discs are
                ' swapped, Retry reads 3 and the loop ends.
                Do Until dgvARPItems.Rows(Row).Cells(1).Value = CD Or OkToContinue = False
                    If MessageBox.Show("Please insert CD " & dgvARPItems.Rows(Row).Cells(1).Value & " into your CD-Rom Drive.", "No CD", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Cancel Then
                        OkToContinue = False
                    End If
                    My.Application.DoEvents()
                    ms = New MemoryStream(enc.EncryptOrDecryptStream(CDDrive & "arp.xml", enc.CreateKey("<ENCRYPTION_KEY>"), enc.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
                    reader = New StreamReader(ms)
                    doc.LoadXml(reader.ReadToEnd)
                    CD = CInt(doc.GetElementsByTagName("CD").Item(0).InnerXml)
                    CurrentCD = CD
                    reader.Close()
                    ms.Close()
                Loop
                ' After Cancel the numbers still differ, so nothing is shown even though CheckCol
                ' was already filled.
                If dgvARPItems.Rows(Row).Cells(1).Value <> CD Then
                    Exit Sub
                End If

            Else
                ' Demo and server rows hold the image bytes themselves, so no CD or decryption
                ' step is needed.
                Sqlstring = "SELECT front_file,rear_file,doc_type FROM ARP_Item WHERE id = '" & dgvARPItems.Rows(Row).Cells(0).Value & "' ORDER BY doc_type"
                If SQLLocation = "Demo" Then
                    DBString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<DB_PASSWORD>;SSCE:Max Database Size=4091"
                    Dim sqlConnection1 As New SqlCeConnection(DBString)
                    Dim cmd As SqlCeCommand
                    Dim reader As SqlCeDataReader
                    sqlConnection1.Open()
                    cmd = New SqlCeCommand(Sqlstring, sqlConnection1)
                    reader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim CheckData As New ImageBytes()
                        CheckData.FrontImage = reader.GetSqlBinary(0)
                        CheckData.RearImage = reader.GetSqlBinary(1)
                        CheckCol.Add(CheckData)
                    End While
                    reader.Close()
                    sqlConnection1.Close()
                Else
                    Dim sqlConnection1 As New SqlClient.SqlConnection(SQLConnectionString)
                    Dim cmd As SqlClient.SqlCommand
                    Dim reader As SqlClient.SqlDataReader
                    sqlConnection1.Open()
                    cmd = New SqlClient.SqlCommand(Sqlstring, sqlConnection1)
                    reader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim CheckData As New ImageBytes()
                        CheckData.FrontImage = reader.GetSqlBinary(0)
                        CheckData.RearImage = reader.GetSqlBinary(1)
                        CheckCol.Add(CheckData)
                    End While
                    reader.Close()
                    sqlConnection1.Close()
                End If

            End If

            ' Shared view state is reset to the first image's front, with Panel1 highlighted and
            ' the splitter moved to the full width so that Panel2 is collapsed.
            ActiveImage = 1
            SplitContainer2.Panel1.BackColor = Color.DarkSeaGreen
            SplitContainer2.Panel2.BackColor = Color.Transparent
            SplitContainer2.SplitterDistance = SplitContainer2.Width
            CheckSide = 0
            CheckIndex = 1

            ' CDDrive is only read by the Local branch of ShowARPCheckImages.
            ShowARPCheckImages(1, 0, CDDrive)

            ' Image navigation is only useful when the item has more than one image pair.
            If CheckCol.Count > 1 Then
                btnARPNextImage.Enabled = True
                btnARPPrevImage.Enabled = True
            Else
                btnARPNextImage.Enabled = False
                btnARPPrevImage.Enabled = False
            End If
            btnARPZoom.Enabled = True
            btnARPFlip.Enabled = True
            btnARPRotate.Enabled = True
            btnARPCopy.Enabled = True
            btnARPPrint.Enabled = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes one side of pair imageIndex (1-based into CheckCol) to check.tif and loads that file
    ''' into imgARP2. FrontBack 0 selects the front, and any other value selects the rear. Local
    ''' mode decrypts the file from CDDrive; the other modes write the stored bytes. check.tif is a
    ''' relative path, so it lands in the current working directory.
    ''' </summary>
    Private Sub ShowARPCheckImages(imageIndex As Integer, ByVal FrontBack As Integer, ByVal CDDrive As String)
        '0 = front
        '1 = rear
        Try
            If SQLLocation = "Local" Then
                Dim CheckData As ImageFiles = CType(CheckCol.Item(imageIndex), ImageFiles)

                Dim enc As New clsEncrypt()
                ' Both viewers are cleared and panning is switched off first, so a failure further
                ' down leaves them blank instead of showing the previous image.
                imgARP2.LoadImage("")
                imgLBX2.LoadImage("")
                imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
                imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None

                ' Any earlier check.tif is removed before being replaced.
                If My.Computer.FileSystem.FileExists("check.tif") Then My.Computer.FileSystem.DeleteFile("check.tif")

                If FrontBack = 0 Then
                    enc.EncryptOrDecryptFile(CDDrive & CheckData.FrontImage, "check.tif", enc.CreateKey("<ENCRYPTION_KEY>"), enc.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt)
                    imgARP2.LoadImage("check.tif")
                    imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.PAN
                Else
                    enc.EncryptOrDecryptFile(CDDrive & CheckData.RearImage, "check.tif", enc.CreateKey("<ENCRYPTION_KEY>"), enc.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt)
                    imgARP2.LoadImage("check.tif")
                    imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.PAN
                End If
            Else
                Dim CheckData As ImageBytes = CType(CheckCol.Item(imageIndex), ImageBytes)

                imgARP2.LoadImage("")
                imgLBX2.LoadImage("")
                imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
                imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None

                If My.Computer.FileSystem.FileExists("check.tif") Then My.Computer.FileSystem.DeleteFile("check.tif")

                If FrontBack = 0 Then
                    ' FileMode.Create would also truncate an existing file. The bytes are written
                    ' and the stream is closed before the viewer opens the file.
                    Dim fs As FileStream = New FileStream("check.tif", FileMode.Create)
                    fs.Write(CheckData.FrontImage, 0, CheckData.FrontImage.Length)
                    fs.Close()
                    imgARP2.LoadImage("check.tif")
                    imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.PAN
                Else
                    Dim fs As FileStream = New FileStream("check.tif", FileMode.Create)
                    fs.Write(CheckData.RearImage, 0, CheckData.RearImage.Length)
                    fs.Close()
                    imgARP2.LoadImage("check.tif")
                    imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.PAN
                End If
            End If


            imgARP2.View = 9
            imgARP2.Refresh()

            My.Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' frmAdmin is shown modally. If it changed SQLLocation, both result grids are cleared and the
    ''' field list and columns are rebuilt from the newly chosen database.
    ''' </summary>
    Private Sub btnARPAddUsers_Click(sender As Object, e As EventArgs) Handles btnARPAddUsers.Click
        Dim CurrentLocation As String = SQLLocation
        frmAdmin.ShowDialog()
        If SQLLocation <> CurrentLocation Then
            dgvLbxItems.Rows.Clear()
            dgvARPItems.Rows.Clear()
            LoadARPGrid()
        End If
    End Sub

    ''' <summary>
    ''' Same check as the Add Users button: a changed database location triggers a reload of the
    ''' grid definitions.
    ''' </summary>
    Private Sub btnARPChangeSettings_Click(sender As Object, e As EventArgs) Handles btnARPChangeSettings.Click
        Dim CurrentLocation As String = SQLLocation
        frmAdmin.ShowDialog()
        If SQLLocation <> CurrentLocation Then
            dgvLbxItems.Rows.Clear()
            dgvARPItems.Rows.Clear()
            LoadARPGrid()
        End If
    End Sub

    ''' <summary>
    ''' Enter in any quick-search field runs the same search as the Search button.
    ''' </summary>
    Private Sub txtARPLowAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles txtARPLowCheck.KeyDown, txtARPHighCheck.KeyDown, chkARPDateSearch.KeyDown, cboType.KeyDown, cboARPAccounts.KeyDown, txtARPLowAmount.KeyDown, txtARPHighAmount.KeyDown
        If e.KeyCode = Keys.Return Then
            ARPSearch()
        End If
    End Sub

    ''' <summary>
    ''' A header double-click gives RowIndex -1. The exception that follows is caught inside
    ''' ARPDisplaySelectedItem.
    ''' </summary>
    Private Sub dgvARPItems_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvARPItems.CellDoubleClick
        Try
            ARPDisplaySelectedItem(e.RowIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moving CurrentCell to the next row makes that row current, so CurrentRow.Index below already
    ''' points to the new row. The bound check stops at the last row.
    ''' </summary>
    Private Sub btnARPNextTran_Click(sender As Object, e As EventArgs) Handles btnARPNextTran.Click
        If dgvARPItems.CurrentRow IsNot Nothing AndAlso dgvARPItems.CurrentRow.Index < dgvARPItems.Rows.Count - 1 Then
            dgvARPItems.CurrentCell = dgvARPItems.Rows(dgvARPItems.CurrentRow.Index + 1).Cells(3)
            ARPDisplaySelectedItem(dgvARPItems.CurrentRow.Index)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the next button; index 0 is the lower bound.
    ''' </summary>
    Private Sub btnARPPrevTran_Click(sender As Object, e As EventArgs) Handles btnARPPrevTran.Click
        If dgvARPItems.CurrentRow IsNot Nothing AndAlso dgvARPItems.CurrentRow.Index > 0 Then
            dgvARPItems.CurrentCell = dgvARPItems.Rows(dgvARPItems.CurrentRow.Index - 1).Cells(3)
            ARPDisplaySelectedItem(dgvARPItems.CurrentRow.Index)
        End If
    End Sub

    ''' <summary>
    ''' ExtractZipFile's result decides whether registration runs. The path ends in a backslash
    ''' because LoadARPFile appends "arp.xml". Errors are appended to one log file per day in the
    ''' data directory and then shown.
    ''' </summary>
    Private Sub btnRegisterARPFile_Click(sender As Object, e As EventArgs) Handles btnRegisterARPFile.Click
        ssInfo.Text = "Extracting Zip File..."
        Try
            If ExtractZipFile("") Then LoadARPFile(My.Utils.GetDataDirectory() & "\Extract\")
        Catch ex As Exception
            Dim filename As String = String.Format(My.Utils.GetDataDirectory() & "\ArpExceptionLog_{0:dd-MMM-yyyy}.txt", DateTime.Today)
            File.AppendAllText(filename, $"{DateTime.Now:dd-MMM-yyyy HH:mm:ss}: {ex.Message.ToString}{Environment.NewLine}")
            MessageBox.Show("An exception occurred: " & ex.Message & " " & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Registers a disc. An empty FilePath means the CD drive is searched; otherwise the folder
    ''' must contain arp.xml. The steps are: decrypt arp.xml, check the company code, refuse a CD
    ''' number already present, insert one ARP_Item per Document node and one ARP_Data row per
    ''' CheckData/Field. If any insert fails, the CD's rows are removed again.
    ''' </summary>
    Private Sub LoadARPFile(FilePath As String)
        CDDrive = ""
        If FilePath = "" Then
            CDDrive = FindCDDrive("arp.xml")
            If CDDrive = "" Then
                If CDDrive = "" Then
                    MessageBox.Show("Please insert a ARP CD into your CD-Rom Drive.", "No CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        Else
            If File.Exists(FilePath & "arp.xml") Then
                CDDrive = FilePath
            Else
                MessageBox.Show("Please select a ARP file to import.", "Invalid File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        Dim enc As New clsEncrypt()
        Dim doc As New XmlDocument()
        Dim ms As New MemoryStream(enc.EncryptOrDecryptStream(CDDrive & "arp.xml", enc.CreateKey("<ENCRYPTION_KEY>"), enc.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
        Dim reader As StreamReader = New StreamReader(ms)
        doc.LoadXml(reader.ReadToEnd)
        reader.Close()
        ms.Close()

        Dim MyNodelist As XmlNodeList
        ' Document children are read by position: 0 trans_id, 1 doc_type, 2 sequence, 3
        ' date_processed, 4 front file, 5 rear file.
        MyNodelist = doc.SelectNodes("/Root/Document")
        Dim MyNode As XmlNode
        Dim DocCount As Integer
        DocCount = MyNodelist.Count
        Dim CD As Integer = CInt(doc.GetElementsByTagName("CD").Item(0).InnerXml)
        ' The bar advances once per Document, so its maximum is the document count.
        ssProgress.Maximum = DocCount
        ssProgress.Value = 0
        ssProgress.Minimum = 0
        My.Application.DoEvents()
        ' Only the XML value is trimmed and upper-cased. For example, " abc " becomes "ABC", so
        ' the setting must be stored in upper case to match.
        If My.Settings.ARPCompanyCode <> doc.GetElementsByTagName("CompanyCode").Item(0).InnerXml.Trim.ToUpper Then
                MessageBox.Show("This CD is invalid.  Please call the Business Service Center at (555) 555-0100 for instructions.", "Invalid CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
        End If
        Dim DBConn As New clsDBconn
        Dim Results As DataSet
        Dim Sqlstring, DBString As String
        Dim sqlConnection1 As SqlCeConnection
        Dim sqlConnection2005 As SqlConnection
        Dim key() As Byte = enc.CreateKey("<ENCRYPTION_KEY>")
        Dim vector() As Byte = enc.CreateIV("<ENCRYPTION_IV>")
        Dim strLocation As String = SQLLocation
        ' Any existing ARP_Item row with this cd_no means the disc was already registered.
        Sqlstring = "SELECT cd_no FROM ARP_Item WHERE cd_no = " & CD
        Select Case strLocation
            Case "Local"
                DBString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=<DB_PASSWORD>;SSCE:Max Database Size=4091"
                Results = DBConn.SQL_CE_Data_Reader(Sqlstring, DBString)
                sqlConnection1 = New SqlCeConnection(DBString)
                sqlConnection1.Open()
                ' In Local mode front_file and rear_file hold file names. Both columns are set to
                ' NVARCHAR(50) on the open connection before any insert.
                Sqlstring = "ALTER TABLE ARP_Item ALTER COLUMN front_file NVARCHAR(50)"
                DBConn.SQL_CE_Execute_Connection_Open(Sqlstring, sqlConnection1)
                Sqlstring = "ALTER TABLE ARP_Item ALTER COLUMN rear_file NVARCHAR(50)"
                DBConn.SQL_CE_Execute_Connection_Open(Sqlstring, sqlConnection1)
            Case "Demo"
                DBString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<DB_PASSWORD>;SSCE:Max Database Size=4091"
                Results = DBConn.SQL_CE_Data_Reader(Sqlstring, DBString)
                sqlConnection1 = New SqlCeConnection(DBString)
                sqlConnection1.Open()

            Case Else
                DBString = SQLConnectionString
                Results = DBConn.SQL_Data_Reader(Sqlstring, DBString)
                sqlConnection2005 = New SqlConnection(SQLConnectionString)
                sqlConnection2005.Open()
        End Select
        Dim drW As DataTableReader = Results.CreateDataReader()
        If drW.HasRows Then
            MessageBox.Show("The data for this CD is already in the database.", "Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The open connection must be closed here because the Finally block below does not
            ' cover this exit.
            If strLocation = "Local" Or strLocation = "Demo" Then sqlConnection1.Close() Else sqlConnection2005.Close()
            Exit Sub
        End If
        ' Searching is disabled during the load and re-enabled in Finally, whether the load
        ' succeeds or fails.
        btnARPSearch.Enabled = False
        btnARPAdvSearch.Enabled = False
        ssInfo.Text = "Registering CD " & CD & "..."
        ssProgress.Visible = True
        My.Application.DoEvents()
        Try
            For Each MyNode In MyNodelist
                Dim TransID As String = MyNode.ChildNodes(0).InnerXml.Replace("'", "''")
                Dim ID As Integer
                Select Case strLocation
                    Case "Local"
                        ' Local stores only the file names, so the images stay encrypted on the
                        ' disc. doc_type is kept exactly as given.
                        Sqlstring = "INSERT INTO ARP_Item (trans_id,doc_type,sequence,date_processed,front_file,rear_file,cd_no) VALUES ('" & TransID & "','" & MyNode.ChildNodes(1).InnerXml.Replace("'", "''") & "'," & SqlNumber(MyNode.ChildNodes(2).InnerXml) & ",'" & MyNode.ChildNodes(3).InnerXml.Replace("'", "''") & "','" & MyNode.ChildNodes(4).InnerXml.Replace("'", "''") & "','" & MyNode.ChildNodes(5).InnerXml.Replace("'", "''") & "'," & CD & ")"
                        ID = DBConn.SQL_CE_Execute_Scalar(Sqlstring, sqlConnection1)
                    Case "Demo"
                        ' Demo and server decrypt both images into memory and store the bytes as
                        ' parameters. "Stub" is renamed "Coupon" in doc_type.
                        Dim FrontMS() As Byte = enc.EncryptOrDecryptStream(CDDrive & MyNode.ChildNodes(4).InnerXml, enc.CreateKey("<ENCRYPTION_KEY>"), enc.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray
                        Dim RearMS() As Byte = enc.EncryptOrDecryptStream(CDDrive & MyNode.ChildNodes(5).InnerXml, enc.CreateKey("<ENCRYPTION_KEY>"), enc.CreateIV("<ENCRYPTION_IV>"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray
                        Sqlstring = "INSERT INTO ARP_Item (trans_id,doc_type,sequence,date_processed,front_file,rear_file,cd_no) VALUES ('" & TransID & "','" & MyNode.ChildNodes(1).InnerXml.Replace("Stub", "Coupon").Replace("'", "''") & "'," & SqlNumber(MyNode.ChildNodes(2).InnerXml) & ",'" & MyNode.ChildNodes(3).InnerXml.Replace("'", "''") & "',@front,@rear," & CD & ")"
                        Dim cmd As New SqlCeCommand(Sqlstring, sqlConnection1)
                        cmd.Parameters.AddWithValue("@front", FrontMS)
                        cmd.Parameters.AddWithValue("@rear", RearMS)
                        cmd.ExecuteNonQuery()
                        ' @@IDENTITY on the same connection returns the id just inserted. That id
                        ' becomes doc_id for this document's fields.
                        cmd = New SqlCeCommand("SELECT @@IDENTITY", sqlConnection1)
                        ID = CInt(cmd.ExecuteScalar)
                    Case Else
                        Dim FrontMS() As Byte = enc.EncryptOrDecryptStream(CDDrive & MyNode.ChildNodes(4).InnerXml, key, vector, clsEncrypt.CryptoAction.ActionDecrypt).ToArray
                        Dim RearMS() As Byte = enc.EncryptOrDecryptStream(CDDrive & MyNode.ChildNodes(5).InnerXml, key, vector, clsEncrypt.CryptoAction.ActionDecrypt).ToArray
                        Sqlstring = "INSERT INTO ARP_Item (trans_id,doc_type,sequence,date_processed,front_file,rear_file,cd_no) VALUES ('" & TransID & "','" & MyNode.ChildNodes(1).InnerXml.Replace("Stub", "Coupon").Replace("'", "''") & "'," & SqlNumber(MyNode.ChildNodes(2).InnerXml) & ",'" & MyNode.ChildNodes(3).InnerXml.Replace("'", "''") & "',@front,@rear," & CD & ")"
                        Dim cmd As New SqlCommand(Sqlstring, sqlConnection2005)
                        cmd.Parameters.AddWithValue("@front", FrontMS)
                        cmd.Parameters.AddWithValue("@rear", RearMS)
                        ' The insert carries two images, so up to 600 seconds are allowed.
                        cmd.CommandTimeout = 600
                        cmd.ExecuteNonQuery()
                        cmd = New SqlCommand("SELECT @@IDENTITY", sqlConnection2005)
                        ID = CInt(cmd.ExecuteScalar())
                End Select
                Dim NodeListDetail As XmlNodeList = MyNode.SelectNodes("CheckData/Field")
                ' The raw name is used, before any Stub rename: Deposit maps to 0, Check to 1,
                ' Paid to 2. Any other name, Stub included, stays 0.
                Dim DocTypeName As String = MyNode.ChildNodes(1).InnerXml
                Dim DocType As Integer = 0
                Select Case DocTypeName
                    Case "Deposit"
                        DocType = 0
                    Case "Check"
                        DocType = 1
                    Case "Paid"
                        DocType = 2
                End Select
                Dim CheckData As XmlNode
                For Each CheckData In NodeListDetail
                    ' Values are cleaned by removing $ and commas and turning ? into 0. For
                    ' example, "$1,2?4.50" becomes "1204.50", which is numeric and under 16
                    ' characters, so number_value is 1204.50. Other values get number_value 0.
                    If IsNumeric(CheckData.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0")) And CheckData.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0").Length < 16 Then
                        Sqlstring = "INSERT INTO ARP_Data (trans_id,field_name,field_value,doc_id,doc_type,number_value) VALUES ('" & TransID & "','" & CheckData.ChildNodes(0).InnerXml.Replace("'", "''") & "','" & CheckData.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0").Replace("'", "''") & "'," & ID & "," & DocType & "," & SqlNumber(CheckData.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0")) & ")"
                    Else
                        Sqlstring = "INSERT INTO ARP_Data (trans_id,field_name,field_value,doc_id,doc_type,number_value) VALUES ('" & TransID & "','" & CheckData.ChildNodes(0).InnerXml.Replace("'", "''") & "','" & CheckData.ChildNodes(1).InnerXml.Replace("$", "").Replace(",", "").Replace("?", "0").Replace("'", "''") & "'," & ID & "," & DocType & ",0)"
                    End If
                    ' Field rows reuse the connection opened above rather than opening one per
                    ' insert.
                    If strLocation = "Local" Or strLocation = "Demo" Then
                        DBConn.SQL_CE_Execute_Connection_Open(Sqlstring, sqlConnection1)
                    Else
                        DBConn.SQL_Execute_Connection_Open(Sqlstring, sqlConnection2005)
                    End If
                    My.Application.DoEvents()
                Next
                ' Incremented after all of a document's fields are stored.
                ssProgress.Value += 1
                My.Application.DoEvents()
            Next
        Catch
            ' A CD that fails part way is taken out again, so that it can be registered once more.
            RemoveCDRows("ARP_Item", "ARP_Data", CD, If(strLocation = "Local" Or strLocation = "Demo", CType(sqlConnection1, Common.DbConnection), sqlConnection2005))
            ' The exception is rethrown, so the calling button handler logs and shows it. The
            ' rollback above runs while the connection is still open, and Finally closes it
            ' afterwards.
            Throw
        Finally
            ' Runs on success, failure and rollback alike, restoring the progress bar and the
            ' search buttons.
            If strLocation = "Local" Or strLocation = "Demo" Then
                sqlConnection1.Close()
            Else
                sqlConnection2005.Close()
            End If
            ssProgress.Visible = False
            My.Application.DoEvents()
            btnARPSearch.Enabled = True
            btnARPAdvSearch.Enabled = True
        End Try
        ssInfo.Text = "Done"
        ' New field names from this disc become result columns and search choices.
        LoadARPGrid()
        GetDDAFromDB()
    End Sub

    ''' <summary>
    ''' An empty path makes LoadARPFile search for the CD drive. Errors are written with
    ''' ExceptionLog and then shown.
    ''' </summary>
    Private Sub btnRegisterARPCD_Click(sender As Object, e As EventArgs) Handles btnRegisterARPCD.Click
        Try
            LoadARPFile("")
        Catch ex As Exception
            My.Utils.ExceptionLog(ex)
            MessageBox.Show("An exception occurred: " & ex.Message)
        End Try
    End Sub

End Class
