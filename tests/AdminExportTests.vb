Imports ARP_Viewer

' User administration (frmAdmin, frmNewPassword) and export (frmExport), opened the way frmLogin and
' frmMain open them; each modal dialog is worked once shown, on the test's STA thread.
Public Class AdminExportTests
    Private Shared ReadOnly Settings As ARP_Viewer.My.MySettings = ARP_Viewer.My.MySettings.Default

    ' Opens the modal dialog f through the program's own call (open), acts on it once its Shown
    ' handler has run, and disposes it after (a closed dialog left to Mono's finalizer can crash).
    Private Shared Sub Dialog(Of T As Form)(f As T, act As Action(Of T), open As Action)
        ' The failure is kept rather than thrown inside the deferred call, because an exception
        ' there would surface inside the dialog's message loop instead of in the test; it is
        ' rethrown only after open has returned and the form is disposed.
        Dim h As EventHandler = Nothing, failure As Exception = Nothing
        h = Sub()
                ' The handler removes itself on its first run, so act runs once even if the same
                ' form instance is shown again later, as the default form instances are across
                ' these tests.
                RemoveHandler f.Shown, h
                ' BeginInvoke defers act until the Shown handlers have returned, so act works on a
                ' dialog that is fully shown and already inside its modal loop.
                f.BeginInvoke(Sub()
                                  Try
                                      act(f)
                                  Catch ex As Exception
                                      ' Closing the dialog on a failure ends the modal loop, so
                                      ' open returns and the failure can be rethrown below instead
                                      ' of the test hanging.
                                      failure = ex : f.Close()
                                  End Try
                              End Sub)
            End Sub
        AddHandler f.Shown, h
        ' open blocks for as long as the modal dialog runs, so disposal and the rethrow happen
        ' only after act has closed the dialog or the dialog has closed itself.
        open()
        f.Dispose()
        ' The message carries the inner exception's full text, stack trace included, so a test
        ' failure points at the line inside act.
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ' The login dialog's OK with the Admin code of the day opens user administration (frmAdmin).
    Private Shared Sub AdminCode(act As Action(Of frmAdmin))
        Dim l = Forms.frmLogin
        ' The password is the first Random.Next value from a seed made of the day, month and year
        ' digits concatenated without padding. For example, day 5, month 3 and a four-digit year
        ' give a seven-digit seed, so the code changes daily and the test computes it the same
        ' way.
        l.txtUsername.Text = "Admin" : l.txtPassword.Text = New Random(CInt(Now.Day & Now.Month & Now.Year)).Next.ToString
        Dialog(Forms.frmAdmin, Sub(a)
                                   act(a)
                                   ' act's work is followed by Close, so the modal frmAdmin ends
                                   ' and the login OK click returns to the caller.
                                   a.Close()
                               End Sub, Sub() Click(l, "OK_Click"))
    End Sub

    Private Shared Sub AddUser(a As frmAdmin, name As String, pass As String)
        ' Both confirmation boxes get the same text, so only the password itself decides
        ' acceptance.
        a.txtUserName.Text = name : a.txtPass1.Text = pass : a.txtPass2.Text = pass
        Click(a, "btnAddUser_Click")
    End Sub

    ' Picks a user's type in frmAdmin's grid as the user does (the grid then raises CellEndEdit).
    Private Shared Sub SetType(a As frmAdmin, name As String, type As String)
        ' Cells(1) holds the user name and Cells(2) the type, the same layout Users reads. First
        ' throws if no row has that name, which fails the test at once.
        Dim row = a.dgvUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(1).Value = name)
        row.Cells(2).Value = type
        ' Setting a cell's Value in code does not end an edit, so CellEndEdit is raised by hand
        ' with column 2 and that row's index, as the grid would raise it.
        CallPrivate(a, "dgvUsers_CellEndEdit", a.dgvUsers, New DataGridViewCellEventArgs(2, row.Index))
    End Sub

    ' What the grid does on the Delete key: UserDeletingRow, and unless cancelled, removal and UserDeletedRow.
    Private Shared Sub DeleteUser(a As frmAdmin, name As String)
        Dim row = a.dgvUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(1).Value = name)
        ' One event-args object is passed to the deleting handler, so a Cancel set by the handler
        ' is visible here and stops the removal.
        Dim e As New DataGridViewRowCancelEventArgs(row)
        CallPrivate(a, "dgvUsers_UserDeletingRow", a.dgvUsers, e)
        If e.Cancel Then Return
        a.dgvUsers.Rows.Remove(row)
        CallPrivate(a, "dgvUsers_UserDeletedRow", a.dgvUsers, New DataGridViewRowEventArgs(row))
    End Sub

    Private Shared Function Users(a As frmAdmin) As String
        ' Each row becomes "name/type" and rows are joined by commas in grid order. For example, a
        ' single new user gives "alice/User", and an empty grid gives "".
        Return String.Join(",", a.dgvUsers.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "/" & r.Cells(2).Value))
    End Function

    ' A local Administrator (added and promoted through the Admin code), logged in.
    Private Shared Function LocalAdmin() As frmMain
        ' A user added through the Admin code starts as type User, as the first test asserts, so
        ' the type is set to Administrator before logging in.
        AdminCode(Sub(a)
                      AddUser(a, "boss", "secret12")
                      SetType(a, "boss", "Administrator")
                  End Sub)
        Return Login("boss", "secret12")
    End Function

    Private Shared Sub Fresh()
        ' Databases, the recorded message answers and both company codes are reset, so each test
        ' asserts only the messages its own steps cause.
        FreshDatabases()
        Answered.Clear()
        Settings.LbxCompanyCode = "ACMECORP" : Settings.ARPCompanyCode = "ACMECORP"
    End Sub

    Private Shared Function LoggedIn(location As String) As frmMain
        Fresh()
        ' Any location other than "Local" logs in as demo/DEMO, which the tests treat as demo
        ' mode.
        Return If(location = "Local", LocalAdmin(), Login("demo", "DEMO"))
    End Function

    ' A Paid item and a deposited Check of one ARP transaction.
    Private Shared Function PaidCd(cd As Integer) As String
        ' Both documents share transaction P1 on one CD, so one export has to split them into a
        ' paid file and a deposited-items file.
        Return MakeCd("arp", cd, Settings.ARPCompanyCode,
                      New TestDoc With {.Trans = "P1", .DocType = "Paid", .Fields = New Dictionary(Of String, String) From {
                          {"Check Account Number", "9001"}, {"Check Number", "502"}, {"Check Amount", "75.25"}, {"Process Date", "01/15/2024"}}},
                      New TestDoc With {.Trans = "P1", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {
                          {"Check Routing Number", "021000021"}, {"Check Number", "503"}, {"Check Amount", "75.25"}, {"DDA Account", "12345678"}}})
    End Function

    ' Opens frmExport as frmMain does and clicks Export for each format and source, the folder
    ' dialog answered with OK on a new folder; returns each export's files as "name=text" joined.
    Private Shared Function ExportAll(main As frmMain, openHandler As String, cd As Integer) As Dictionary(Of String, String)
        Dim written As New Dictionary(Of String, String)
        ' Three formats times two sources give six exports, stored under keys such as "rbXML
        ' rbCD".
        Dialog(Forms.frmExport,
            Sub(x)
                For Each fmt In {x.rbXML, x.rbTab, x.rbComma}
                    For Each src In {x.rbCD, x.rbSearch}
                        ' The CD number is set on every pass, so the rbCD exports read the CD just
                        ' registered, while the rbSearch exports use main's last search.
                        fmt.Checked = True : src.Checked = True : x.txtCD.Value = cd
                        ' Each export writes into its own new GUID-named folder, so files from
                        ' earlier formats never appear in a later listing.
                        x.fbd.SelectedPath = Directory.CreateDirectory(Path.Combine(DataDir, "export", Guid.NewGuid.ToString("N"))).FullName
                        ' Click blocks while the folder dialog runs modally; this timer still
                        ' ticks inside that modal loop and answers the dialog with OK by setting
                        ' DialogResult on every open form whose type name is DialogForm.
                        Dim ok As New System.Windows.Forms.Timer With {.Interval = 50}
                        AddHandler ok.Tick, Sub()
                                                For Each d In Application.OpenForms.Cast(Of Form).Where(Function(q) q.GetType.Name = "DialogForm").ToList()
                                                    d.DialogResult = DialogResult.OK
                                                Next
                                            End Sub
                        ok.Start()
                        Click(x, "Button1_Click")
                        ' The timer is disposed once the export returns, so it cannot answer
                        ' dialogs opened by later steps.
                        ok.Dispose()
                        ' File names are sorted so the joined "name=text" listing has a fixed
                        ' order, for example arp-deposited-items.txt before arp-paids.txt.
                        written(fmt.Name & " " & src.Name) = String.Join("|", Directory.GetFiles(x.fbd.SelectedPath).OrderBy(Function(f) f).Select(Function(f) Path.GetFileName(f) & "=" & File.ReadAllText(f)))
                    Next
                Next
                ' The export dialog is closed only after all six exports, so its modal loop covers
                ' the whole run.
                x.Close()
            End Sub, Sub() Click(main, openHandler))
        Return written
    End Function

    <Fact>
    Public Sub AdminCodeAddsUserByPasswordRulesWhoThenLogsIn()
        Dim listed As String = Nothing, user As String = Nothing, demoUsers As String = Nothing
        RunSta(Sub()
                   Fresh()
                   AdminCode(Sub(a)
                                 ' The first two passwords, one of letters only and one of five
                                 ' characters, are each refused with Incorrect Password, and
                                 ' nothing is added.
                                 AddUser(a, "alice", "abcdefgh")
                                 AddUser(a, "alice", "abc12")
                                 AddUser(a, "alice", "secret12")
                                 ' The same name in capitals is refused as User In Use, so the
                                 ' grid keeps a single entry.
                                 AddUser(a, "ALICE", "secret12")
                                 listed = Users(a)
                             End Sub)
                   user = Login("alice", "secret12").ssLoggedIn.Text
               End Sub)
        Assert.Equal("alice/User", listed)
        Assert.Equal("Current User: alice", user)
        ' Answered lists each message box as "title: button" in the order shown.
        Assert.Equal({"Incorrect Password: OK", "Incorrect Password: OK", "User In Use: OK"}, Answered)
        ' Demo mode refuses new users.
        RunSta(Sub()
                   Dim main = LoggedIn("Demo")
                   ' In demo mode the add is refused with a Demo Mode message and the grid stays
                   ' empty.
                   Dialog(Forms.frmAdmin, Sub(a)
                                              AddUser(a, "eve", "secret12")
                                              demoUsers = Users(a)
                                              a.Close()
                                          End Sub, Sub() Click(main, "btnLbxAddUsers_Click"))
               End Sub)
        Assert.Equal("", demoUsers)
        Assert.Equal("Demo Mode: OK", Answered.Single)
    End Sub

    <Fact>
    Public Sub ChangedUserTypeAndDeletedUserTakeEffect()
        Dim afterDelete As String = Nothing, seen As String = Nothing, type As String = Nothing, canAdd As Boolean
        RunSta(Sub()
                   Fresh()
                   AdminCode(Sub(a)
                                 AddUser(a, "bob", "secret12")
                                 AddUser(a, "carol", "secret12")
                                 ' A remote server that can't be reached is reported; the local change stands.
                                 Forms.frmMain.SQLConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=none;User ID=sa;Password=none"
                                 SetType(a, "bob", "Administrator")
                                 Forms.frmMain.SQLConnectionString = ""
                                 ' Message boxes raised during the delete are answered Yes, so the
                                 ' deletion goes ahead; the answer is reset right after so later
                                 ' boxes get the default.
                                 AnswerWith = "Yes"
                                 DeleteUser(a, "carol")
                                 AnswerWith = Nothing
                                 afterDelete = Users(a)
                             End Sub)
                   Dim main = Login("bob", "secret12")
                   ' UserType and the add-users button's Enabled state are read right after login,
                   ' showing the new Administrator type took effect.
                   type = main.UserType : canAdd = main.btnLbxAddUsers.Enabled
                   ' bob cannot delete his own record.
                   Dialog(Forms.frmAdmin, Sub(a)
                                              ' The logged-in user's own row is refused for
                                              ' deletion, so the grid still lists him.
                                              DeleteUser(a, "bob")
                                              seen = Users(a)
                                              a.Close()
                                          End Sub, Sub() Click(main, "btnLbxAddUsers_Click"))
               End Sub)
        Assert.Equal("bob/Administrator", afterDelete)
        Assert.Equal("Administrator", type)
        Assert.True(canAdd)
        Assert.Equal("bob/Administrator", seen)
        Assert.Contains("No Connection: OK", Answered)
        ' In demo mode the users listed are Demo.sdf's, and a type changed there is stored there.
        RunSta(Sub()
                   Dim main = LoggedIn("Demo")
                   Dim db As New clsDBconn
                   ' The user is inserted straight into Demo.sdf, so the demo-mode frmAdmin grid
                   ' has a row to change.
                   db.SQL_CE_Execute("INSERT INTO Users (user_name,password,user_type) VALUES ('dana','secret12','User')", "DataSource=" & DataDir & "\Demo.sdf")
                   Dialog(Forms.frmAdmin, Sub(a)
                                              SetType(a, "dana", "Administrator")
                                              a.Close()
                                          End Sub, Sub() Click(main, "btnLbxAddUsers_Click"))
               End Sub)
        Assert.Equal("dana/Administrator", Rows("Demo.sdf", "SELECT user_name, user_type FROM Users"))
        ' An empty result shows the demo user's type change never reached ARP.sdf.
        Assert.Equal("", Rows("ARP.sdf", "SELECT user_name, user_type FROM Users WHERE user_name = 'dana'"))
    End Sub

    <Fact>
    Public Sub ChangedPasswordLogsInAndOldOneNoLonger()
        Dim logins As New List(Of Boolean)
        RunSta(Sub()
                   Fresh()
                   AdminCode(Sub(a) AddUser(a, "dave", "secret12"))
                   Dim main = Login("dave", "secret12")
                   ' Messages from the login are cleared, so only the two password attempts are
                   ' asserted.
                   Answered.Clear()
                   Dialog(Forms.frmNewPassword, Sub(p)
                                                    ' The wrong old password is tried first, so the
                                                    ' attempt must report Incorrect Password without
                                                    ' closing the dialog. act never closes p, so the
                                                    ' dialog has to close itself after the successful
                                                    ' update for the click to return.
                                                    For Each old In {"wrong123", "secret12"}
                                                        p.txtOldPassword.Text = old : p.txtPass1.Text = "newpass34" : p.txtPass2.Text = "newpass34"
                                                        Click(p, "btnAddUser_Click")
                                                    Next
                                                End Sub, Sub() Click(main, "Password_Change"))
                   Dim l = Forms.frmLogin
                   For Each pass In {"newpass34", "secret12"}
                       l.txtUsername.Text = "dave" : l.txtPassword.Text = pass
                       ' LocalLogin is called directly and returns whether the typed name and
                       ' password match, True for the new password and False for the old one.
                       logins.Add(CallPrivate(l, "LocalLogin"))
                   Next
               End Sub)
        Assert.Equal({"Incorrect Password: OK", "Password Updated: OK"}, Answered)
        Assert.Equal({True, False}, logins)
        ' In Demo mode the dialog opens for the Administrator DEMO, its old password box locked.
        Dim oldBox As Boolean = True
        RunSta(Sub()
                   Dim main = LoggedIn("Demo")
                   Dialog(Forms.frmNewPassword, Sub(p)
                                                       ' Only Enabled is read, so the check depends on
                                                       ' nothing typed.
                                                       oldBox = p.txtOldPassword.Enabled
                                                       p.Close()
                                                   End Sub, Sub() Click(main, "Password_Change"))
               End Sub)
        Assert.False(oldBox)
    End Sub

    ' From the Admin code's frmAdmin (nobody logged in), the Accounts, Lockboxes and Change Password
    ' columns store a user's lists and password; a list opened again keeps its rows (Mono's grid
    ' raises UserDeletedRow for its new row as the dialog is made).
    <Fact>
    Public Sub AdminCodeStoresUsersListsAndPassword()
        Dim lists As String = Nothing
        RunSta(Sub()
                   Fresh()
                   AdminCode(Sub(a)
                                 AddUser(a, "erin", "secret12")
                                 ' Row 0 is the one user just added, and columns 5, 6 and 7 open
                                 ' frmAccounts, frmLockbox and frmNewPassword for that row.
                                 Dim column = Sub(c As Integer) CallPrivate(a, "dgvUsers_CellClick", a.dgvUsers, New DataGridViewCellEventArgs(c, 0))
                                 Dialog(Forms.frmAccounts, Sub(f)
                                                               f.dgvAccounts.Rows.Add("12345678")
                                                               ' Adding a row in code ends no edit, so CellEndEdit
                                                               ' is raised by hand for the new cell, as typing it
                                                               ' would.
                                                               CallPrivate(f, "dgvAccounts_CellEndEdit", f.dgvAccounts, New DataGridViewCellEventArgs(0, 0))
                                                               f.Close()
                                                           End Sub, Sub() column(5))
                                 Dialog(Forms.frmLockbox, Sub(f)
                                                              f.dgvLockboxes.Rows.Add("7001")
                                                              CallPrivate(f, "dgvLockboxes_CellEndEdit", f.dgvLockboxes, New DataGridViewCellEventArgs(0, 0))
                                                              f.Close()
                                                          End Sub, Sub() column(6))
                                 Dialog(Forms.frmNewPassword, Sub(p)
                                                                  p.txtOldPassword.Text = "secret12" : p.txtPass1.Text = "newpass34" : p.txtPass2.Text = "newpass34"
                                                                  Click(p, "btnAddUser_Click")
                                                              End Sub, Sub() column(7))
                                 Dialog(Forms.frmAccounts, Sub(f) f.Close(), Sub() column(5))
                                 Dialog(Forms.frmLockbox, Sub(f) f.Close(), Sub() column(6))
                             End Sub)
                   ' The login with the new password and the lists read from main's two boxes show
                   ' what the dialogs stored.
                   Dim main = Login("erin", "newpass34")
                   lists = String.Join(",", main.cboARPAccounts.Items.Cast(Of Object)) & "|" & String.Join(",", main.cboLbxAccounts.Items.Cast(Of Object))
               End Sub)
        Assert.Equal("All Available Accounts,12345678|All Available Lockboxes,7001", lists)
        Assert.Equal({"Password Updated: OK"}, Answered)
    End Sub

    <Fact>
    Public Sub CompanyCodesTypedInAdminAreSaved()
        RunSta(Sub()
                   Fresh()
                   AdminCode(Sub(a)
                                 ' Lowercase codes are typed and the assertions expect them saved
                                 ' upper-cased, with one Code Update message for each.
                                 a.txtLbxCompanyCode.Text = "lbxcode1"
                                 a.txtARPCompanyCode.Text = "arpcode2"
                             End Sub)
               End Sub)
        Assert.Equal("LBXCODE1", Settings.LbxCompanyCode)
        Assert.Equal("ARPCODE2", Settings.ARPCompanyCode)
        Assert.Equal({"Code Update: OK", "Code Update: OK"}, Answered)
    End Sub

    <Fact>
    Public Sub PurgedCdRangeIsNoLongerFoundAndRepairKeepsTheRest()
        For Each location In {"Local", "Demo"}
            Dim lbx As String = Nothing, arp As String = Nothing
            RunSta(Sub()
                       Dim main = LoggedIn(location)
                       For Each cd In {5, 7} ' a transaction number is unique across CDs
                           For Each kind In {"lockbox", "arp"}
                               ' Each CD is registered for both kinds with one 75.25 check under
                               ' transaction "T" and the CD number.
                               RegisterZip(main, kind, MakeCd(kind, cd, Settings.ARPCompanyCode, New TestDoc With {.Trans = "T" & cd, .DocType = "Check",
                                   .Fields = New Dictionary(Of String, String) From {{"Check Amount", "75.25"}}}))
                           Next
                       Next
                       Dialog(Forms.frmAdmin, Sub(a)
                                                  ' The range 4 to 6 covers CD 5 but not CD 7.
                                                  a.txtCDFrom.Value = 4 : a.txtCDTo.Value = 6
                                                  ' The purge confirmations are answered Yes. The
                                                  ' lockbox and ARP purges are chosen one at a time by
                                                  ' their radio buttons.
                                                  AnswerWith = "Yes"
                                                  a.rbLockboxLocal.Checked = True
                                                  Click(a, "btnPurge_Click")
                                                  a.rbARPLocal.Checked = True
                                                  Click(a, "btnPurge_Click")
                                                  AnswerWith = Nothing
                                                  ' The repair handler gets Nothing for its event
                                                  ' args, so its result is judged only by the Database
                                                  ' Repair message.
                                                  CallPrivate(a, "btnRepairDB_LinkClicked", a.btnRepairDB, Nothing)
                                                  a.Close()
                                              End Sub, Sub() Click(main, "btnLbxChangeSettings_Click"))
                       ' Both searches use the 75.25 amount every registered item carries, so
                       ' whatever is still found is what the purge left.
                       main.txtLbxLowAmount.Text = "75.25" : CallPrivate(main, "LbxSearch")
                       main.txtARPLowAmount.Text = "75.25" : CallPrivate(main, "ARPSearch")
                       ' The second cell of each result row must read 7, the only CD outside the
                       ' purged range.
                       lbx = String.Join(",", main.dgvLbxItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
                       arp = String.Join(",", main.dgvARPItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
                   End Sub)
            Assert.Equal("7", lbx)
            Assert.Equal("7", arp)
            Assert.Contains("Database Repair: OK", Answered)
        Next
    End Sub

    <Fact>
    Public Sub LockboxExportWritesXmlTabAndCommaFromCdAndSearch()
        For Each location In {"Local", "Demo"}
            Dim written As Dictionary(Of String, String) = Nothing
            RunSta(Sub()
                       Dim main = LoggedIn(location)
                       RegisterZip(main, "lockbox", LockboxCd(5, Settings.LbxCompanyCode))
                       ' The lockbox tab is selected before searching, so the export's rbSearch
                       ' source has lockbox results to write.
                       main.TabControl1.SelectedIndex = 0
                       main.txtLbxLowAmount.Text = "1250.50" : CallPrivate(main, "LbxSearch")
                       written = ExportAll(main, "btnLbxExportCD_Click", 5)
                   End Sub)
            For Each src In {"rbCD", "rbSearch"}
                Assert.Contains("<TransactionNumber>T1</TransactionNumber>", written("rbXML " & src))
                Assert.Contains("<FieldValue>1001</FieldValue>", written("rbXML " & src))
                ' Tab and comma exports must write the same fields in the same order and differ
                ' only in the separator.
                Assert.StartsWith("lockbox.txt=T1" & vbTab & "Check" & vbTab & "1250.50" & vbTab & "1001" & vbTab & "7001" & vbTab & "1" & vbTab, written("rbTab " & src))
                Assert.StartsWith("lockbox.txt=T1,Check,1250.50,1001,7001,1,", written("rbComma " & src))
            Next
        Next
    End Sub

    <Fact>
    Public Sub ArpExportSplitsPaidAndDepositedItemsFromCdAndSearch()
        For Each location In {"Local", "Demo"}
            Dim written As Dictionary(Of String, String) = Nothing
            RunSta(Sub()
                       Dim main = LoggedIn(location)
                       RegisterZip(main, "arp", PaidCd(6))
                       main.TabControl1.SelectedIndex = 1
                       main.txtARPLowAmount.Text = "75.25" : CallPrivate(main, "ARPSearch")
                       written = ExportAll(main, "btnExportARPCD_Click", 6)
                   End Sub)
            For Each src In {"rbCD", "rbSearch"}
                Assert.Contains("<DocumentType>Paid</DocumentType>", written("rbXML " & src))
                Assert.Contains("<FieldValue>021000021</FieldValue>", written("rbXML " & src))
                For Each d In {"Tab", "Comma"}
                    Dim sep = If(d = "Tab", vbTab, ",")
                    ' Deposited items take the Check fields (DDA account, routing number, check
                    ' number and amount) with blanks between them. Paids take the Paid fields
                    ' (account 9001, check 502, amount 75.25, then the process date) followed by
                    ' three blanks. Each file ends with a newline.
                    Assert.Equal("arp-deposited-items.txt=" & String.Join(sep, {"", "12345678", "", "021000021", "", "503", "75.25"}) & Environment.NewLine &
                                 "|arp-paids.txt=" & String.Join(sep, {"9001", "502", "75.25", "01/15/2024", "", "", ""}) & Environment.NewLine, written("rb" & d & " " & src))
                Next
            Next
        Next
    End Sub
End Class
