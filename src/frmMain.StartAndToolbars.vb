' Starts the main imaging window and handles its shared toolbar actions for the two tabs, one for
' ARP and one for lockbox items. Load restores the last used tab and reads a saved remote
' connection. Shown then logs the user in, picks the data source and fills the grids. ActiveImage
' links it all together: Image_ClickEvent and the tab change handler set it from 1 to 4, and zoom,
' rotate, print, flip and next/previous use it to choose the viewer they act on. ExtractZipFile
' unpacks a chosen zip into the Extract data folder, and the register button then passes that
' folder to LoadLBXFile.
Option Explicit On
Imports System.IO
Imports System.IO.Compression

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Handles the loading of the program
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ShowInTaskbar = True
        ' Both handlers only write the stack trace to the console, so an exception that reaches
        ' them leaves no other trace.
        AddHandler currentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf ThreadExceptionHandler
        ' LastUsedApp is stored as text and converted with CInt, so "1" reopens tab 1 (ARP), and
        ' an empty value falls back to tab 0 (lockbox).
        If My.MySettings.Default.LastUsedApp <> "" Then
            TabControl1.SelectedIndex = CInt(My.MySettings.Default.LastUsedApp)
            CurrentApp = CInt(My.MySettings.Default.LastUsedApp)
        Else
            TabControl1.SelectedIndex = 0
            CurrentApp = 0
        End If

        ' The remote connection that frmDB saved in db.txt is read back: SQLXML keeps its XML, and
        ' SQLConnectionString is built from it as frmDB.OK_Click builds it.
        If File.Exists("db.txt") Then
            Dim enc As New clsEncrypt
            Dim doc As New Xml.XmlDocument()
            ' The file is decrypted into memory with clsEncrypt and parsed straight from that
            ' stream, so the plain XML is never written back to disk.
            doc.Load(New MemoryStream(enc.EncryptOrDecryptStream("db.txt", enc.CreateKey("ENCRYPTION_KEY_PLACEHOLDER"), enc.CreateIV("ENCRYPTION_IV_PLACEHOLDER"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray))
            SQLXML = doc.OuterXml
            Dim Auth As Xml.XmlNode = doc.SelectSingleNode("/Root/Authentication")
            ' The first child of Authentication decides the mode: only "SQL" makes the second and
            ' third children be passed as the two credential arguments, and any other value passes
            ' Nothing for both.
            Dim SQLAuth As Boolean = Auth.ChildNodes(0).InnerText = "SQL"
            SQLConnectionString = frmDB.ConnectionString(doc.SelectSingleNode("/Root/Server").InnerText, doc.SelectSingleNode("/Root/Database").InnerText,
                If(SQLAuth, Auth.ChildNodes(1).InnerText, Nothing), If(SQLAuth, Auth.ChildNodes(2).InnerText, Nothing))
        End If

        My.Application.DoEvents()

        ' The blank image is loaded into imgLBX2 with the same view that the 100 zoom button
        ' picks.
        imgLBX2.View = 9
        imgLBX2.LoadImage("")

        imgARP2.View = 9
        imgARP2.LoadImage("")

        ' Setting SplitterDistance to the full width pushes the splitter to the far edge, so the
        ' first panel fills each container at start-up; the tab change handler does the same
        ' again.
        SplitContainer6.SplitterDistance = SplitContainer6.Width
        SplitContainer2.SplitterDistance = SplitContainer2.Width
    End Sub

    Private Sub UnhandledExceptionHandler(sender As Object, e As UnhandledExceptionEventArgs)
        ' ExceptionObject is typed Object, so this assignment relies on an implicit conversion to
        ' Exception.
        Dim ex As Exception = e.ExceptionObject
        Console.WriteLine(ex.StackTrace)
    End Sub

    Private Sub ThreadExceptionHandler(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Console.WriteLine(e.Exception.StackTrace)
    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim newAccess As New UserAccess

        Dim frmLoadingBar As frmLoading
        ' frmLoading is the default form instance, so closing it here closes the loading form that
        ' is already open.
        frmLoadingBar = frmLoading

        My.Application.DoEvents()
        frmLoadingBar.Close()

        Try
            ' When UserName is already "Admin" on entry, the fields are set for the local database
            ' and account lists, and the OrElse below skips the login dialog because of
            ' short-circuit evaluation.
            If UserName = "Admin" Then
                UserName = "Admin"
                UserType = "Administrator"
                SQLLocation = "Local"
                frmAdmin.DataBase = "Local"

                LockboxAccountsSQL = newAccess.LockboxAccounts("Admin")
                ARPAccountsSQL = newAccess.ARPAccounts("Admin")
                UserPass = "12345678"
            End If

            ' For anyone else the login dialog must return OK; any other result reaches End, which
            ' ends the whole application.
            If UserName = "Admin" OrElse frmLogin.ShowDialog() = DialogResult.OK Then
                cboType.SelectedIndex = 0
                cboAdvType.SelectedIndex = 0

                If SQLLocation = "Demo" Then
                    Me.Text = "Imaging (Demo Mode)"
                    ' In demo mode the real company codes are kept in ARPCode and LbxCode before
                    ' both settings are replaced with "DEMO".
                    ARPCode = My.MySettings.Default.ARPCompanyCode
                    LbxCode = My.MySettings.Default.LbxCompanyCode
                    My.MySettings.Default.ARPCompanyCode = "DEMO"
                    My.MySettings.Default.LbxCompanyCode = "DEMO"
                End If

                ' Only the exact text "User" disables the settings and add-user buttons on both
                ' tabs, and any other UserType keeps them enabled.
                If UserType = "User" Then
                    btnLbxChangeSettings.Enabled = False
                    btnLbxAddUsers.Enabled = False
                    btnARPChangeSettings.Enabled = False
                    btnARPAddUsers.Enabled = False
                End If

                ' The grids load after SQLLocation is set above, because LoadLockboxGrid uses it
                ' to choose its database.
                LoadLockboxGrid()
                LoadARPGrid()
                GetDDAFromDB()
                GetLbxFromDB()

                ssLoggedIn.Text = "Current User: " & UserName

                My.Application.DoEvents()
                Me.WindowState = FormWindowState.Maximized
                ssInfo.Text = "Ready"
                ' CurrentApp, set in Load, decides which low-amount box gets focus: 0 for lockbox,
                ' anything else for ARP.
                If CurrentApp = 0 Then
                    txtLbxLowAmount.Focus()
                Else
                    txtARPLowAmount.Focus()
                End If

                imgLBX2.View = 9
                imgARP2.View = 9

            Else
                End
            End If

        Catch ex As Exception
            My.Utils.ExceptionLog(ex)
        End Try
    End Sub

    ' Handles the password change button
    Private Sub Password_Change(sender As Object, e As EventArgs) Handles btnARPChangePassword.Click, btnLbxChangePassword.Click
        frmAdmin.UserName = UserName
        frmNewPassword.ShowDialog()

    End Sub

    Private Sub Zoom(sender As Object, e As EventArgs) Handles btnLbxZoom200.Click, btnLbxZoom150.Click, btnLbxZoom100.Click,
                                                                btnARPZoom200.Click, btnARPZoom150.Click, btnARPZoom100.Click, btnLBXFitWidth.Click,
                                                                btnARPFitWidth.Click, btnARPZoom50.Click, btnLbxZoom50.Click

        Dim TempZoom As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        ' ActiveImage maps 1 to imgARP2, 2 to imgARP1, 3 to imgLBX2 and 4 to imgLBX1. Each branch
        ' only matches the button names of its own tab, so a lockbox button clicked while an ARP
        ' image is active changes nothing.
        If ActiveImage = 1 Then
            ' Each button sets a fixed View value: 50 gives 3, 100 gives 9, 150 gives 6, 200 gives
            ' 7 and fit width gives 10.
            Select Case TempZoom.Name
                Case "btnARPZoom50"
                    imgARP2.View = 3
                Case "btnARPZoom100"
                    imgARP2.View = 9
                Case "btnARPZoom150"
                    imgARP2.View = 6
                Case "btnARPZoom200"
                    imgARP2.View = 7
                Case "btnARPFitWidth"
                    imgARP2.View = 10
            End Select
        ElseIf ActiveImage = 2 Then
            Select Case TempZoom.Name
                Case "btnARPZoom50"
                    imgARP1.View = 3
                Case "btnARPZoom100"
                    imgARP1.View = 9
                Case "btnARPZoom150"
                    imgARP1.View = 6
                Case "btnARPZoom200"
                    imgARP1.View = 7
                Case "btnARPFitWidth"
                    imgARP1.View = 10
            End Select
        ElseIf ActiveImage = 3 Then
            Select Case TempZoom.Name
                Case "btnLbxZoom50"
                    imgLBX2.View = 3
                Case "btnLbxZoom100"
                    imgLBX2.View = 9
                Case "btnLbxZoom150"
                    imgLBX2.View = 6
                Case "btnLbxZoom200"
                    imgLBX2.View = 7
                Case "btnLBXFitWidth"
                    imgLBX2.View = 10
            End Select
        ElseIf ActiveImage = 4 Then
            Select Case TempZoom.Name
                Case "btnLbxZoom50"
                    imgLBX1.View = 3
                Case "btnLbxZoom100"
                    imgLBX1.View = 9
                Case "btnLbxZoom150"
                    imgLBX1.View = 6
                Case "btnLbxZoom200"
                    imgLBX1.View = 7
                Case "btnLBXFitWidth"
                    imgLBX1.View = 10
            End Select
        End If
    End Sub

    Private Sub btnRotate_Click(sender As Object, e As EventArgs) Handles btnARPRotate.Click, btnLbxRotate.Click
        ' Rotation goes to whichever viewer was last chosen by click or by tab change, and it does
        ' nothing when ActiveImage is outside 1 to 4.
        If ActiveImage = 1 Then
            imgARP2.Rotate90()
        ElseIf ActiveImage = 2 Then
            imgARP1.Rotate90()
        ElseIf ActiveImage = 3 Then
            imgLBX2.Rotate90()
        ElseIf ActiveImage = 4 Then
            imgLBX1.Rotate90()
        End If
    End Sub

    Private Sub btnLbxPrintItem_Click(sender As Object, e As EventArgs) Handles btnLbxPrintItem.Click
        ' The lockbox print button only prints when a lockbox viewer (3 or 4) is active, and when
        ' an ARP viewer is active it does nothing.
        If ActiveImage = 3 Then
            imgLBX2.PrintImage()
        ElseIf ActiveImage = 4 Then
            imgLBX1.PrintImage()
        End If
    End Sub

    Private Sub btnARPPrintItem_Click(sender As Object, e As EventArgs) Handles btnARPPrintItem.Click
        ' The ARP print button likewise only acts for ActiveImage 1 or 2.
        If ActiveImage = 1 Then
            imgARP2.PrintImage()
        ElseIf ActiveImage = 2 Then
            imgARP1.PrintImage()
        End If
    End Sub

    ' Handles the flipping of the images
    Private Sub btnLbxFlip_Click(sender As Object, e As EventArgs) Handles btnLbxFlip.Click, btnARPFlip.Click
        ' The ARP and lockbox check views share CheckSide and CheckIndex, while coupons keep their
        ' own CouponSide and CouponIndex. ActiveImage 2 takes no branch here, so flip does nothing
        ' for imgARP1.
        If ActiveImage = 1 Then
            ' The side toggles between 0 and 1, and any value other than 1 becomes 1.
            If CheckSide = 1 Then
                CheckSide = 0
            Else
                CheckSide = 1
            End If
            ShowARPCheckImages(CheckIndex, CheckSide, CDDrive)
        ElseIf ActiveImage = 3 Then
            If CheckSide = 1 Then
                CheckSide = 0
            Else
                CheckSide = 1
            End If
            ShowLbxCheckImages(CheckIndex, CheckSide, CDDrive)
        ElseIf ActiveImage = 4 Then
            If CouponSide = 1 Then
                CouponSide = 0
            Else
                CouponSide = 1
            End If
            ShowLbxCouponImages(CouponIndex, CouponSide, CDDrive)
        End If
    End Sub

    ' Handles which image is currently in focus
    Private Sub Image_ClickEvent(sender As Object, e As EventArgs) Handles imgLBX1.Click, imgLBX2.Click, imgARP1.Click, imgARP2.Click
        ' The sender is cast to the viewer type, and its Name chooses the ActiveImage number and
        ' which split panel is highlighted.
        Dim TempImage As Viscomsoft.Net.ImageViewer.ImageViewer = CType(sender, Viscomsoft.Net.ImageViewer.ImageViewer)

        Select Case TempImage.Name
            Case "imgARP2"
                ActiveImage = 1
                ' The active panel is tinted and its sibling is reset to transparent, so only one
                ' panel in each container is highlighted at a time.
                SplitContainer2.Panel1.BackColor = System.Drawing.Color.DarkSeaGreen
                SplitContainer2.Panel2.BackColor = Color.Transparent
            Case "imgARP1"
                ActiveImage = 2
                SplitContainer2.Panel2.BackColor = System.Drawing.Color.DarkSeaGreen
                SplitContainer2.Panel1.BackColor = Color.Transparent
            Case "imgLBX2"
                ActiveImage = 3
                SplitContainer6.Panel1.BackColor = System.Drawing.Color.DarkSeaGreen
                SplitContainer6.Panel2.BackColor = Color.Transparent
            Case "imgLBX1"
                ActiveImage = 4
                SplitContainer6.Panel2.BackColor = System.Drawing.Color.DarkSeaGreen
                SplitContainer6.Panel1.BackColor = Color.Transparent
        End Select
    End Sub

    ' NEXT AND PREVIOUS BUTTONS
    Private Sub NextImage_Click(sender As Object, e As EventArgs) Handles btnARPNextImage.Click, btnLbxNextImage.Click
        ' Indexes are 1-based and stop at CheckCol.Count or CouponCol.Count. Moving to another
        ' item always opens it on side 0, whatever side was showing, and Flip goes on from there.
        If ActiveImage = 1 Then
            ' Example: with 5 checks, index 4 moves to 5, and at index 5 the guard exits.
            If CheckCol.Count <= CheckIndex Then Exit Sub
            ' Indexes are Short, so the sum is converted back with CShort.
            CheckIndex = CShort(CheckIndex + 1)
            CheckSide = 0
            ShowARPCheckImages(CheckIndex, 0, CDDrive)

        ElseIf ActiveImage = 3 Then
            If CheckCol.Count <= CheckIndex Then Exit Sub
            CheckIndex = CShort(CheckIndex + 1)
            CheckSide = 0
            ShowLbxCheckImages(CheckIndex, 0, CDDrive)

        ElseIf ActiveImage = 4 Then
            If CouponCol.Count <= CouponIndex Then Exit Sub
            CouponIndex = CShort(CouponIndex + 1)
            CouponSide = 0
            ShowLbxCouponImages(CouponIndex, 0, CDDrive)
        End If
    End Sub
    Private Sub PrevImage_Click(sender As Object, e As EventArgs) Handles btnARPPrevImage.Click, btnLbxPrevImage.Click
        If ActiveImage = 1 Then
            ' The guard only stops at exactly 1, so index 2 moves back to 1 and index 1 stays.
            If CheckIndex = 1 Then Exit Sub
            CheckIndex = CShort(CheckIndex - 1)
            CheckSide = 0
            ShowARPCheckImages(CheckIndex, 0, CDDrive)

        ElseIf ActiveImage = 3 Then
            If CheckIndex = 1 Then Exit Sub
            CheckIndex = CShort(CheckIndex - 1)
            CheckSide = 0
            ShowLbxCheckImages(CheckIndex, 0, CDDrive)

        ElseIf ActiveImage = 4 Then
            If CouponIndex = 1 Then Exit Sub
            CouponIndex = CShort(CouponIndex - 1)
            CouponSide = 0
            ShowLbxCouponImages(CouponIndex, 0, CDDrive)
        End If
    End Sub
    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnARPCopy.Click, btnLbxCopy.Click
        ' This opens frmImage without blocking, unlike the print and export buttons, which open
        ' their forms as modal dialogs.
        frmImage.Show()
    End Sub

    ' When a tab is changed, changes visible tools
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Switching tabs clears CheckCol and CouponCol, which both tabs share, blanks the first
        ' viewer, selects the first sub-tab and collapses the split. Items loaded on one tab
        ' therefore never carry over to the other.
        If TabControl1.SelectedIndex = 1 Then
            ToolStrip1.Visible = True
            ' ActiveImage is reset to the first viewer of the new tab, so the toolbar buttons act
            ' on that tab.
            ActiveImage = 1
            SplitContainer2.Panel1.BackColor = System.Drawing.Color.DarkSeaGreen
            SplitContainer2.Panel2.BackColor = Color.Transparent

            CurrentApp = 1

            CheckCol.Clear()
            CouponCol.Clear()

            imgARP2.View = 9
            imgARP2.LoadImage("")
            ' Mouse tracking is switched off on the blank viewer.
            imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
            imgARP2.Refresh()

            tabARP.SelectedIndex = 0

            SplitContainer2.SplitterDistance = SplitContainer2.Width
        ElseIf TabControl1.SelectedIndex = 0 Then
            ToolStrip2.Visible = True
            ActiveImage = 3
            SplitContainer6.Panel1.BackColor = System.Drawing.Color.DarkSeaGreen
            SplitContainer6.Panel2.BackColor = Color.Transparent

            CurrentApp = 0
            CheckCol.Clear()
            CouponCol.Clear()

            imgLBX2.View = 9
            imgLBX2.LoadImage("")
            imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
            imgLBX2.Refresh()

            tabLbx.SelectedIndex = 0

            SplitContainer6.SplitterDistance = SplitContainer6.Width
        End If
    End Sub

    ''' <summary>
    ''' Looks for FileName under the root of every CD-ROM drive and returns that drive's root name,
    ''' or "" when no drive holds it. If several drives hold it, the last one in the drive list
    ''' wins.
    ''' </summary>
    Public Function FindCDDrive(FileName As String) As String
        Dim FoundDrive As String = ""
        Dim CDDriveList As New Collection
        For i As Integer = 0 To My.Computer.FileSystem.Drives.Count - 1
            If My.Computer.FileSystem.Drives(i).DriveType = DriveType.CDRom Then
                ' Drive names are roots such as "D:\", so FileName is appended to them directly
                ' and should be a relative path.
                CDDriveList.Add(My.Computer.FileSystem.Drives(i).Name)
            End If
        Next
        ' A Visual Basic Collection is 1-based, so this loop runs from 1 to Count.
        For i = 1 To CDDriveList.Count
            If My.Computer.FileSystem.FileExists(CStr(CDDriveList.Item(i) & FileName)) Then
                FoundDrive = CStr(CDDriveList.Item(i))
            End If
        Next
        Return FoundDrive
    End Function
    ''' <summary>
    ''' Unpacks a zip into the Extract data folder and keeps a copy of the zip in Extract\Files. It
    ''' returns True only when extraction finishes, and False on cancel or on any exception, which
    ''' is shown in a message box.
    ''' </summary>
    Public Shared Function ExtractZipFile(ByVal zipPath As String) As Boolean
        Dim blnDataGood As Boolean
        Try
            My.Application.DoEvents()

            blnDataGood = False

            If Not Directory.Exists(My.Utils.GetDataDirectory() & "\Extract") Then
                Directory.CreateDirectory(My.Utils.GetDataDirectory() & "\Extract")
            Else
                ' Only files at the top level of Extract are deleted. Subfolders, including Files
                ' and its earlier zip copies, are kept.
                Dim filePaths = Directory.GetFiles(My.Utils.GetDataDirectory() & "\Extract", "*.*", SearchOption.TopDirectoryOnly)
                For i As Integer = 0 To filePaths.Length - 1
                    File.Delete(filePaths(i))
                Next
            End If

            If Not Directory.Exists(My.Utils.GetDataDirectory() & "\Extract\Files") Then
                Directory.CreateDirectory(My.Utils.GetDataDirectory() & "\Extract\Files")
            End If

            Dim openZIP As New OpenFileDialog
            openZIP.Filter = "ZIP Files (*.zip)|*.zip"

            ' A non-empty zipPath is used as given, an empty one opens a zip file dialog, and
            ' cancelling that dialog returns False.
            If Not zipPath = "" Then
            ElseIf openZIP.ShowDialog = DialogResult.OK Then
                zipPath = openZIP.FileName
            Else
                ExtractZipFile = False
                Exit Function
            End If

            Dim tempPath As String = My.Utils.GetDataDirectory() & "\Extract"
            Dim FName As New FileInfo(zipPath)

            If Not zipPath = "" Then
                Dim extractRoot As String = Path.GetFullPath(tempPath)
                ' The trailing separator makes the prefix check below match only paths inside
                ' Extract, and not a sibling folder whose name starts with "Extract".
                If Not extractRoot.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                    extractRoot &= Path.DirectorySeparatorChar
                End If

                Using archive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.OpenRead(zipPath)
                    For Each entry As System.IO.Compression.ZipArchiveEntry In archive.Entries
                        ' GetFullPath resolves any ".." segments in the entry name before the
                        ' check.
                        Dim destinationPath As String = Path.GetFullPath(Path.Combine(tempPath, entry.FullName))
                        ' Entries whose resolved path falls outside Extract, such as "..\x.txt",
                        ' are skipped without extracting; existing files at allowed paths are
                        ' overwritten.
                        ' A folder entry (its name is empty) only makes its folder; a file in a
                        ' subfolder gets its folder made first.
                        If destinationPath.StartsWith(extractRoot, StringComparison.OrdinalIgnoreCase) Then
                            Directory.CreateDirectory(Path.GetDirectoryName(destinationPath))
                            If entry.Name <> "" Then entry.ExtractToFile(destinationPath, True)
                        End If
                        My.Application.DoEvents()
                    Next
                    archive.Dispose()
                End Using

                ' The zip is copied into Files only when no file of the same name is already
                ' there, so a later zip with an existing name is not copied again.
                If Not File.Exists(My.Utils.GetDataDirectory() & "\Extract\Files\" & FName.Name) Then
                    File.Copy(zipPath, My.Utils.GetDataDirectory() & "\Extract\Files\" & FName.Name, True)
                End If

                blnDataGood = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return blnDataGood
    End Function

    Private Sub btnLbxPrintBatch_Click(sender As Object, e As EventArgs) Handles btnLbxPrintBatch.Click
        frmLbxPrint.ShowDialog()
    End Sub
    Private Sub btnARPPrintBatch_Click(sender As Object, e As EventArgs) Handles btnARPPrintBatch.Click
        frmARPPrint.ShowDialog()
    End Sub

    Private Sub cboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboType.SelectedIndexChanged
        ' The two type boxes mirror each other. Setting the same index again does not raise
        ' SelectedIndexChanged, so the pair does not loop.
        cboAdvType.SelectedIndex = cboType.SelectedIndex
    End Sub
    Private Sub cboAdvType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAdvType.SelectedIndexChanged
        cboType.SelectedIndex = cboAdvType.SelectedIndex
    End Sub
    Private Sub tabLbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabLbx.SelectedIndexChanged
        ' On the first two sub-tabs the InteruptLoading flag is set, and pending messages are
        ' pumped right away. The third sub-tab puts focus on the items grid.
        If tabLbx.SelectedIndex < 2 Then
            InteruptLoading = True
            My.Application.DoEvents()
        ElseIf tabLbx.SelectedIndex = 2 Then
            dgvLbxItems.Focus()
        End If
    End Sub
    Private Sub tabARP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabARP.SelectedIndexChanged
        ' The ARP sub-tabs follow the same rules as the lockbox ones.
        If tabARP.SelectedIndex < 2 Then
            InteruptLoading = True
            My.Application.DoEvents()
        ElseIf tabARP.SelectedIndex = 2 Then
            dgvARPItems.Focus()
        End If
    End Sub
    Private Sub btnLbxExportCD_Click(sender As Object, e As EventArgs) Handles btnLbxExportCD.Click
        ' Both export buttons open the same frmExport dialog.
        frmExport.ShowDialog()
    End Sub
    Private Sub btnExportARPCD_Click(sender As Object, e As EventArgs) Handles btnExportARPCD.Click
        frmExport.ShowDialog()
    End Sub
    Private Sub btnLbxUserGuide_Click(sender As Object, e As EventArgs) Handles btnLbxUserGuide.Click
        ' The guide PDF in the data directory is handed to Process.Start, and both tabs open the
        ' same file.
        Process.Start(My.Utils.GetDataDirectory() & "\Image Connection Userguide.pdf")
    End Sub
    Private Sub btnARPUserGuide_Click(sender As Object, e As EventArgs) Handles btnARPUserGuide.Click
        Process.Start(My.Utils.GetDataDirectory() & "\Image Connection Userguide.pdf")
    End Sub
    ''' <summary>
    ''' Rebuilds the dynamic columns of the lockbox grids from the distinct field_name values in the
    ''' Data table. The database is chosen by SQLLocation: "Local" uses Lockbox.sdf, "Demo" uses
    ''' Demo.sdf, and anything else uses the remote SQLConnectionString read in Load.
    ''' </summary>
    Public Sub LoadLockboxGrid()
        dgvLbxSearch.Rows.Clear()

        Dim newConn As New clsDBconn
        Dim newReader As DataSet
        Dim SQLString, SQLConString As String

        Dim HasFields As Boolean = False

        SQLString = "SELECT DISTINCT field_name FROM Data"

        If SQLLocation = "Local" Then
            SQLConString = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            newReader = newConn.SQL_CE_Data_Reader(SQLString, SQLConString)
        ElseIf SQLLocation = "Demo" Then
            SQLConString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            newReader = newConn.SQL_CE_Data_Reader(SQLString, SQLConString)
        Else
            SQLConString = SQLConnectionString
            newReader = newConn.SQL_Data_Reader(SQLString, SQLConString)
        End If

        Dim MyReader As DataTableReader
        MyReader = newReader.CreateDataReader

        Dim FullCol As Integer
        FullCol = Me.dgvLbxItems.ColumnCount
        Dim colCount As Integer
        ' The loop runs ColumnCount minus 4 times and always removes index 4, so only the first
        ' four fixed columns stay. Example: 7 columns gives 3 removals, leaving 4.
        For colCount = 5 To FullCol
            dgvLbxItems.Columns.RemoveAt(4)
        Next

        FullCol = dgvLbxDetail.ColumnCount
        ' The detail grid is trimmed in the same way down to its first two columns.
        For colCount = 3 To FullCol
            dgvLbxDetail.Columns.RemoveAt(2)
        Next

        colFields.Items.Clear()

        While MyReader.Read
            Dim newColumn As DataGridViewColumn
            Dim newColumn2 As DataGridViewColumn

            HasFields = True

            newColumn = New DataGridViewColumn
            ' Each field column copies the cell template of the items grid's second column. Its
            ' header is the proper-cased field name, for example "account number" becomes "Account
            ' Number", while its Name keeps the raw text.
            newColumn.CellTemplate = dgvLbxItems.Columns(1).CellTemplate
            newColumn.HeaderText = StrConv(MyReader.GetString(0), VbStrConv.ProperCase)
            newColumn.SortMode = DataGridViewColumnSortMode.Automatic
            newColumn.Name = MyReader.GetString(0)
            dgvLbxItems.Columns.Add(newColumn)

            newColumn2 = New DataGridViewColumn
            newColumn2.CellTemplate = dgvLbxItems.Columns(1).CellTemplate
            newColumn2.HeaderText = StrConv(MyReader.GetString(0), VbStrConv.ProperCase)
            newColumn2.SortMode = DataGridViewColumnSortMode.Automatic
            newColumn2.Name = MyReader.GetString(0)
            dgvLbxDetail.Columns.Add(newColumn2)

            ' colFields gets the same proper-cased names, in the same order as the new columns.
            colFields.Items.Add(StrConv(MyReader.GetString(0), VbStrConv.ProperCase))
        End While

        MyReader.Close()

        ' The search grid gets its one empty entry row only when at least one field exists.
        If HasFields Then
            dgvLbxSearch.Rows.Add()
        End If
    End Sub
    Private Sub btnRegisterLockboxFile_Click(sender As Object, e As EventArgs) Handles btnRegisterLockboxFile.Click
        ssInfo.Text = "Extracting Zip File..."

        Try

            ' The extract step empties Extract before LoadLBXFile reads from it, so only the files
            ' just unpacked are loaded; a cancelled or failed extract loads nothing.
            If ExtractZipFile("") Then LoadLBXFile(My.Utils.GetDataDirectory() & "\Extract\")

        Catch ex As Exception
            ' Failures are appended to one log file per day in the data directory, named with the
            ' day in dd-MMM-yyyy form, with each entry stamped to the second; the user is told.
            Dim path As String = String.Format(My.Utils.GetDataDirectory() & "\LbxExceptionLog_{0:dd-MMM-yyyy}.txt", DateTime.Today)

            File.AppendAllText(path, String.Format("{0:dd-MMM-yyyy HH:mm:ss}: {1}{2}", DateTime.Now, ex.Message.ToString, Environment.NewLine))
            MessageBox.Show("An exception occurred: " & ex.Message)
        End Try
    End Sub
End Class
