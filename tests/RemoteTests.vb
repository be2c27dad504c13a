Imports System.Data.SqlClient
Imports System.Threading
Imports ARP_Viewer

' The Remote location: the SQL Server stand-in that CI starts on 127.0.0.1,14330 (login sa / Secret1).
' Each test makes its own database; db.txt (the saved connection) is removed after each test.
Public Class RemoteTests
    Implements IDisposable

    ''' <summary>
    ''' The same text fills the server boxes in both dialogs and starts the expected Data Source, so
    ''' the assertions compare against it exactly as typed.
    ''' </summary>
    Const Server = "127.0.0.1,14330"
    ''' <summary>
    ''' Shared by every instance of the class; xUnit builds a new instance for each test, so each
    ''' test raises it once, when its DbName is set.
    ''' </summary>
    Private Shared made As Integer
    ''' <summary>
    ''' Process id plus counter keeps names apart across runs and tests, e.g. process 4321's third
    ''' instance gets "Remote_4321_3"; Interlocked gives two instances built at once different
    ''' numbers.
    ''' </summary>
    Private ReadOnly DbName As String = "Remote_" & Process.GetCurrentProcess().Id & "_" & Interlocked.Increment(made)

    Public Sub New()
        ' The tests assert the whole sequence of answered messages, so the list must start empty
        ' for each test.
        Answered.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Without this, one test's saved connection would be the starting connection of the next;
        ' File.Delete does not throw when the file is absent.
        File.Delete("db.txt")
        ' Clears the answer that PurgeRemovesCdRangeFromServer sets, so it does not carry into
        ' later tests.
        AnswerWith = Nothing
    End Sub

    ' Shows a form as the program does; its Shown handler runs in the DoEvents that follows.
    Private Shared Function Shown(Of T As Form)(f As T) As T
        f.Show()
        ' Pumping messages here lets the Shown handler finish filling the form before the caller
        ' types its own values over it.
        Application.DoEvents()
        Return f
    End Function

    ' Create Database (frmCreateDB) with SQL authentication; the name may hold spaces.
    Private Shared Sub CreateDb(name As String, Optional password As String = "Secret1")
        ' CreateDb can run several times in one RunSta, as at 246 to 248, each time on the form
        ' Forms.frmCreateDB returns.
        Dim f = Shown(Forms.frmCreateDB)
        f.cboServer.Text = Server
        f.rbSQLAuthentication.Checked = True
        ' The optional password lets a caller supply a wrong one and get a refused login.
        f.txtUserName.Text = "sa" : f.txtPassword.Text = password
        f.txtDBName.Text = name
        Click(f, "btnCreate_Click")
    End Sub

    ' The connection dialog (frmDB) as frmAdmin opens it: server, SQL login, database, OK saves db.txt.
    Private Shared Function ConnectDialog(db As String) As frmDB
        Dim f = Shown(New frmDB)
        f.cboServer.SelectedItem = Server
        f.rbSQLAuthentication.Checked = True
        f.txtUserName.Text = "sa" : f.txtPassword.Text = "Secret1"
        ' The database list is filled from the server with the login set above, so this must come
        ' before db is selected; an unlisted name leaves the selection unchanged.
        Click(f, "cboDatabase_Click")
        f.cboDatabase.SelectedItem = db
        Return f
    End Function

    ' The database's name holds an "&", which the saved connection keeps as text. At the next start
    ' the server search finds nothing (SQLSERVER_PORTS names no port), and the saved server is
    ' still shown.
    <Fact>
    Public Sub CreatedDatabaseIsListedTestedAndSavedForTheNextStart()
        ' With DbName "Remote_4321_1", name is "Remote 4321 1&Co" and db is "Remote_4321_1&Co";
        ' the test expects the database to be listed and saved under db, with the typed spaces as
        ' underscores.
        Dim name = DbName.Replace("_", " ") & "&Co", db = DbName & "&Co"
        ' Filled inside the RunSta lambdas and asserted only after they return.
        Dim listed As New List(Of Object), restored As String = Nothing, saved As String = Nothing
        RunSta(Sub()
                   CreateDb(name)
                   CreateDb(name)                      ' a second time: the server refuses the name
                   CreateDb(name & "x", "wrong")       ' a refused login
                   Dim f = ConnectDialog("master")
                   listed.AddRange(f.cboServer.Items.Cast(Of Object))
                   listed.AddRange(f.cboDatabase.Items.Cast(Of Object))
                   Click(f, "btnTest_Click")            ' master has no Verification table
                   f.cboDatabase.SelectedItem = db
                   Click(f, "btnTest_Click")
                   Click(f, "OK_Click")
                   ' Captures the connection string the OK handler stored on frmMain, for
                   ' comparison with the one restored after restart.
                   saved = Forms.frmMain.SQLConnectionString
               End Sub)
        Dim ports = Environment.GetEnvironmentVariable("SQLSERVER_PORTS")
        ' The old value is kept in ports and put back at 264, so only the load and the dialog's
        ' opening run without it.
        Environment.SetEnvironmentVariable("SQLSERVER_PORTS", Nothing)
        RunSta(Sub()
                   ' Simulates the program start by calling the load handler directly; it must
                   ' read back the connection that OK saved.
                   CallPrivate(Forms.frmMain, "frmMain_Load", Forms.frmMain, EventArgs.Empty)
                   restored = Forms.frmMain.SQLConnectionString
                   Dim f = Shown(New frmDB)
                   Environment.SetEnvironmentVariable("SQLSERVER_PORTS", ports)
                   ' Pieces are joined with "|" so one assertion checks the restored connection,
                   ' the shown server and the shown database together.
                   restored &= "|" & f.cboServer.Text & "|" & f.cboDatabase.Text
                   f.cboServer.SelectedItem = "(none)"            ' OK with no server forgets the connection
                   Click(f, "OK_Click")
                   ' The expected tail "|False" leaves no room for connection text, so OK with no
                   ' server must clear the connection string and delete db.txt.
                   restored &= "|" & Forms.frmMain.SQLConnectionString & File.Exists("db.txt")
               End Sub)
        Assert.Contains(Server, listed)
        Assert.Contains(db, listed)
        ' Only the title before the colon is compared: creation, duplicate name, wrong login, the
        ' test on master, the test on db, then OK.
        Assert.Equal({"Database Created", "No Connection", "No Connection", "Invalid Connection", "Valid Connection", "Valid Connection"},
                     Answered.Select(Function(a) a.Split(":"c)(0)))
        Assert.Equal("Data Source=" & Server & ";Initial Catalog=" & db & ";User ID=sa;Password=Secret1", saved)
        Assert.Equal(saved & "|" & Server & "|" & db & "|False", restored)
    End Sub

    ' A script statement that fails is reported, and Create can be pressed again.
    <Fact>
    Public Sub FailingScriptIsReported()
        ' The original script is kept so the Finally block restores it even if the test fails;
        ' otherwise later database creations would run the broken text.
        Dim script = Path.Combine(DataDir, "Create Database.sql"), good = File.ReadAllText(script)
        Dim again As Boolean
        ' Not valid T-SQL, so running the script fails on its first statement.
        File.WriteAllText(script, "NOT A STATEMENT#")
        Try
            RunSta(Sub()
                       CreateDb(DbName)
                       ' Read after the failure: the button must be usable again.
                       again = Forms.frmCreateDB.btnCreate.Enabled
                   End Sub)
        Finally
            File.WriteAllText(script, good)
        End Try
        Assert.Equal({"No Connection: OK"}, Answered)
        Assert.True(again)
    End Sub

    ' A remote database saved as the connection, and a remote user on it, logged in as the program starts.
    Private Function RemoteUserLogsIn() As frmMain
        ' Order matters: the database and its tables come first, then OK saves the connection that
        ' the INSERT and Login both use.
        CreateDb(DbName)
        Click(ConnectDialog(DbName), "OK_Click")
        ' The user goes straight into the remote Users table, so Login must find it on the server
        ' rather than locally.
        Using c As New SqlConnection(Forms.frmMain.SQLConnectionString), cmd As New SqlCommand("INSERT INTO Users (user_name,password,user_type) VALUES ('ruser','Passw0rd1','Administrator')", c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
        Return Login("ruser", "Passw0rd1")
    End Function

    ' Changes a user's "Local"/"Remote" cell in Administration as the grid's editing does.
    Private Shared Sub MoveUser(admin As frmAdmin, user As String, place As String)
        ' Cells(1) holds the user name and Cells(3) the Local/Remote place; First throws if the
        ' user is not in the grid.
        Dim row = admin.dgvUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = user).Index
        ' Begin-edit, new value, end-edit in that order, with column 3, mirrors a grid edit so the
        ' handlers see the value change.
        CallPrivate(admin, "dgvUsers_CellBeginEdit", admin.dgvUsers, New DataGridViewCellCancelEventArgs(3, row))
        admin.dgvUsers.Rows(row).Cells(3).Value = place
        CallPrivate(admin, "dgvUsers_CellEndEdit", admin.dgvUsers, New DataGridViewCellEventArgs(3, row))
    End Sub

    <Fact>
    Public Sub UserMovedToRemoteLogsInRemotelyAfterRestart()
        ' Starts from fresh databases so the added user "mover" is new.
        FreshDatabases()
        Dim places As New List(Of String)
        RunSta(Sub()
                   ' The load runs first so the main form has its starting connection state before
                   ' Administration opens.
                   CallPrivate(Forms.frmMain, "frmMain_Load", Forms.frmMain, EventArgs.Empty)
                   Dim admin = Shown(Forms.frmAdmin)
                   admin.txtUserName.Text = "mover" : admin.txtPass1.Text = "Passw0rd1" : admin.txtPass2.Text = "Passw0rd1"
                   Click(admin, "btnAddUser_Click")
                   MoveUser(admin, "mover", "Remote")   ' no remote connection yet: stays Local
                   CreateDb(DbName)
                   Click(ConnectDialog(DbName), "OK_Click")
                   MoveUser(admin, "mover", "Remote")
               End Sub)
        ' The second RunSta stands for a restart: the login must pick the remote database for
        ' "mover".
        RunSta(Sub()
                   Dim main = Login("mover", "Passw0rd1")
                   places.Add(main.SQLLocation)
                   Dim admin = Shown(Forms.frmAdmin)
                   ' Expected "Remote": the grid shows the move read back after restart.
                   places.Add(admin.dgvUsers.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(1).Value) = "mover").Cells(3).Value)
                   MoveUser(admin, "mover", "Local")
                   ' Expected "Local": moving back changes the main form's location at once,
                   ' without a restart.
                   places.Add(main.SQLLocation)
               End Sub)
        ' Answered spans both RunSta calls; the first "No Connection" comes from the move
        ' attempted before a connection existed.
        Assert.Equal({"No Connection", "Database Created", "Valid Connection", "User Update"}, Answered.Select(Function(a) a.Split(":"c)(0)))
        Assert.Equal({"Remote", "Remote", "Local"}, places)
    End Sub

    <Fact>
    Public Sub LockboxCdRegisteredOnServerIsSearchedAndShown()
        ' Matches the company given to LockboxCd, so the registered CD belongs to this company.
        ARP_Viewer.My.MySettings.Default.LbxCompanyCode = "ACME"
        Dim found As Integer, widths As String = Nothing, location As String = Nothing
        RunSta(Sub()
                   Dim main = RemoteUserLogsIn()
                   location = main.SQLLocation
                   Dim zip = LockboxCd(41, "ACME")
                   RegisterZip(main, "lockbox", zip)
                   ' The same CD registered twice must still give one row per search: 1 + 1 makes
                   ' the expected found of 2.
                   RegisterZip(main, "lockbox", zip)
                   main.txtLbxLowAmount.Text = "1250.50"
                   Click(main, "btnLbxSearch_Click")
                   found = main.dgvLbxItems.Rows.Count
                   CallPrivate(main, "LbxDisplaySelectedItem", 0)
                   ' Expected ImageWidth(1), ImageWidth(3) and 2 detail rows.
                   widths = main.imgLBX2.FileWith & " " & main.imgLBX1.FileWith & " " & main.dgvLbxDetail.Rows.Count
                   main.cboLbxAccounts.SelectedItem = "7001"        ' the lockbox filter, read from the server
                   Click(main, "btnLbxSearch_Click")
                   found += main.dgvLbxItems.Rows.Count
               End Sub)
        Assert.Equal({"Database Created", "Valid Connection", "Data"}, Answered.Select(Function(a) a.Split(":"c)(0)))
        Assert.Equal("Remote", location)
        Assert.Equal(2, found)
        Assert.Equal(ImageWidth(1) & " " & ImageWidth(3) & " 2", widths)
    End Sub

    ' Two checks of one transaction whose front images have the same length are still two images.
    <Fact>
    Public Sub ChecksWithFrontImagesOfOneLengthStayApart()
        ARP_Viewer.My.MySettings.Default.LbxCompanyCode = "ACME"
        Dim detail As String = Nothing
        RunSta(Sub()
                   Dim main = RemoteUserLogsIn()
                   RegisterZip(main, "lockbox", MakeCd("lockbox", 42, "ACME",
                       New TestDoc With {.Trans = "T1", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {{"Check Amount", "10.00"}}},
                       New TestDoc With {.Trans = "T1", .DocType = "Check", .Sequence = 2, .Fields = New Dictionary(Of String, String) From {{"Check Amount", "20.00"}}}))
                   ' Every item gets the front_file of the row with the smallest id, so both
                   ' checks share one front file; the detail must still list sequences 1 and 2.
                   Using c As New SqlConnection(main.SQLConnectionString), cmd As New SqlCommand("UPDATE Item SET front_file = (SELECT front_file FROM Item WHERE id = (SELECT MIN(id) FROM Item))", c)
                       c.Open()
                       cmd.ExecuteNonQuery()
                   End Using
                   main.txtLbxLowAmount.Text = "10" : Click(main, "btnLbxSearch_Click")
                   CallPrivate(main, "LbxDisplaySelectedItem", 0)
                   ' IsNewRow excludes the grid's blank entry row; Cells(1) holds the sequences,
                   ' joined as "1,2".
                   detail = String.Join(",", main.dgvLbxDetail.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(1).Value))
               End Sub)
        Assert.Equal("1,2", detail)
    End Sub

    <Fact>
    Public Sub ArpCdRegisteredOnServerIsSearchedAndShown()
        ARP_Viewer.My.MySettings.Default.ARPCompanyCode = "ACME"
        Dim found As Integer, widths As String = Nothing
        RunSta(Sub()
                   Dim main = RemoteUserLogsIn()
                   RegisterZip(main, "arp", ArpCd(51, "ACME"))
                   main.txtARPLowAmount.Text = "75.25"
                   Click(main, "btnARPSearch_Click")
                   found = main.dgvARPItems.Rows.Count
                   CallPrivate(main, "ARPDisplaySelectedItem", 0)
                   ' Expected the width of image 1, then 51, the CD number given to ArpCd.
                   widths = main.imgARP2.FileWith & " " & main.dgvARPItems.Rows(0).Cells(1).Value
               End Sub)
        Assert.Equal(1, found)
        Assert.Equal(ImageWidth(1) & " 51", widths)
    End Sub

    ' frmExport with a format and a source; its folder dialog is answered with OK on the given folder.
    Private Shared Sub Export(format As String, source As String, folder As String)
        Dim exp = Shown(Forms.frmExport)
        ' Controls.Find with True searches nested containers; indexing (0) throws when no control
        ' has that name.
        CType(exp.Controls.Find(format, True)(0), RadioButton).Checked = True
        CType(exp.Controls.Find(source, True)(0), RadioButton).Checked = True
        ' CD 71 matches the CDs registered in ExportReadsFromServerOnBothTabs.
        exp.fbd.SelectedPath = folder : exp.txtCD.Value = 71
        Dim pick As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler pick.Tick, Sub()
                                  ' Every 50 ms, each modal form with an accept button gets it
                                  ' pressed; the ticks run inside the message loop of whatever
                                  ' dialog the export opens.
                                  For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.AcceptButton IsNot Nothing).ToList()
                                      CType(f.AcceptButton, Button).PerformClick()
                                  Next
                              End Sub
        pick.Start()
        Click(exp, "Button1_Click")
        ' Stopped once the export returns so later dialogs are not answered by it.
        pick.Dispose()
        ' Closed so the next export shows the form again.
        exp.Close()
    End Sub

    <Fact>
    Public Sub ExportReadsFromServerOnBothTabs()
        ARP_Viewer.My.MySettings.Default.LbxCompanyCode = "ACME" : ARP_Viewer.My.MySettings.Default.ARPCompanyCode = "ACME"
        Dim files As New List(Of String)
        RunSta(Sub()
                   Dim main = RemoteUserLogsIn()
                   RegisterZip(main, "lockbox", LockboxCd(71, "ACME"))
                   RegisterZip(main, "arp", ArpCd(71, "ACME"))
                   main.txtLbxLowAmount.Text = "1250.50" : Click(main, "btnLbxSearch_Click")
                   main.txtARPLowAmount.Text = "75.25" : Click(main, "btnARPSearch_Click")
                   ' Two tabs times three formats times two sources make 12 exports, each into its
                   ' own folder such as "0rbXMLrbCD".
                   For Each t In {0, 1}
                       main.TabControl1.SelectedIndex = t
                       For Each fmt In {"rbXML", "rbTab", "rbComma"}
                           For Each src In {"rbCD", "rbSearch"}
                               ' The folder sits under DbName, so runs of other tests or processes
                               ' do not share it.
                               Dim folder = Directory.CreateDirectory(Path.Combine(DataDir, "export", DbName, t & fmt & src)).FullName
                               Export(fmt, src, folder)
                               files.AddRange(Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f) & ": " & File.ReadAllText(f)))
                           Next
                       Next
                   Next
               End Sub)
        ' 12 files means each export wrote exactly one file.
        Assert.Equal(12, files.Count)
        ' Files named from "arp" must hold the ARP amount, the rest the lockbox amount; the dots
        ' are escaped because Matches takes a regular expression.
        Assert.All(files, Sub(f) Assert.Matches(If(f.StartsWith("arp"), "75\.25", "1250\.50"), f))
    End Sub

    <Fact>
    Public Sub PurgeRemovesCdRangeFromServer()
        ARP_Viewer.My.MySettings.Default.LbxCompanyCode = "ACME" : ARP_Viewer.My.MySettings.Default.ARPCompanyCode = "ACME"
        ' Answers the purge confirmations; Dispose clears it.
        AnswerWith = "Yes"
        Dim left As New List(Of Object)
        RunSta(Sub()
                   Dim main = RemoteUserLogsIn()
                   RegisterZip(main, "lockbox", LockboxCd(61, "ACME"))
                   RegisterZip(main, "arp", ArpCd(61, "ACME"))
                   RegisterZip(main, "lockbox", MakeCd("lockbox", 62, "ACME", New TestDoc With {.Trans = "T2", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {{"Check Amount", "5.00"}}}))
                   Dim admin = Shown(Forms.frmAdmin)
                   admin.rbLockboxRemote.Checked = True
                   ' The range 61 to 61 covers CD 61 only, so CD 62 must survive.
                   admin.txtCDTo.Value = 61 : admin.txtCDFrom.Value = 61
                   Click(admin, "btnPurge_Click")
                   admin.rbARPRemote.Checked = True
                   ' The same range is purged again from the remote ARP tables.
                   Click(admin, "btnPurge_Click")
                   For Each q In {"SELECT cd_no FROM Item", "SELECT trans_id FROM Data", "SELECT cd_no FROM ARP_Item", "SELECT trans_id FROM ARP_Data"}
                       ' All leftover values from the four tables land in one list.
                       left.AddRange(New clsDBconn().SQL_Data_Reader(q, main.SQLConnectionString).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
                   Next
               End Sub)
        Assert.Equal({"Database Created", "Valid Connection", "Remove Data", "Remove Data"}, Answered.Select(Function(a) a.Split(":"c)(0)))
        ' Only CD 62's item and its transaction "T2" remain; both ARP tables are empty.
        Assert.Equal(New Object() {62, "T2"}, left)
    End Sub
End Class
