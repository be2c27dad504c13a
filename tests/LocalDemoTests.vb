Imports System.IO.Compression
Imports ARP_Viewer

' Issues 3 and 6: the local database files (Local: ARP.sdf and Lockbox.sdf, Demo: Demo.sdf) through the
' SQL Server Compact stand-in: log in, register CDs, search, and show an item with its images.
Public Class LocalDemoTests
    ''' <summary>
    ''' Gives the company code that test CDs must carry to match the codes in force after LoginAt
    ''' for that location; CDs built with "OTHERCO" instead are the ones meant to be refused.
    ''' </summary>
    Private Shared Function Code(location As String) As String
        Return If(location = "Demo", "DEMO", "ACME")
    End Function

    ' Adds a local user the way user administration's Add button does.
    Private Shared Sub AddUser(name As String, password As String)
        ' The default frmAdmin instance is filled in and its handler is invoked directly, so the
        ' form is never shown. Both password boxes get the same text.
        Dim admin = Forms.frmAdmin
        admin.txtUserName.Text = name
        admin.txtPass1.Text = password
        admin.txtPass2.Text = password
        Click(admin, "btnAddUser_Click")
    End Sub

    ' Demo logs in as DEMO/DEMO (the program then sets the company codes to DEMO); Local as a local user.
    Private Shared Function LoginAt(location As String) As frmMain
        ' Demo returns here, so a Demo run sets no ACME codes and adds no local user.
        If location = "Demo" Then Return Login("DEMO", "DEMO")
        ' The ACME codes are set before logging in, so Local CDs built with Code("Local") match
        ' them.
        ARP_Viewer.My.MySettings.Default.LbxCompanyCode = "ACME"
        ARP_Viewer.My.MySettings.Default.ARPCompanyCode = "ACME"
        AddUser("clerk", "secret12")
        Return Login("clerk", "secret12")
    End Function

    ''' <summary>
    ''' Builds a TestDoc whose ProcessDate element and "Process Date" field both carry processDate,
    ''' then adds the remaining arguments as name/value pairs. For example, Doc("T1", "Check",
    ''' "01/10/2024", "Check Amount", "100.00") gives Fields {Process Date = 01/10/2024, Check
    ''' Amount = 100.00}. The pairs must be complete: an odd count makes fields(i + 1) read past the
    ''' end.
    ''' </summary>
    Private Shared Function Doc(trans As String, type As String, processDate As String, ParamArray fields() As String) As TestDoc
        Dim d As New TestDoc With {.Trans = trans, .DocType = type, .ProcessDate = processDate}
        ' This is set before the loop, so a later "Process Date" pair, or any repeated name,
        ' overwrites the earlier value by key.
        d.Fields("Process Date") = processDate
        For i = 0 To fields.Length - 1 Step 2
            d.Fields(fields(i)) = fields(i + 1)
        Next
        Return d
    End Function

    ''' <summary>
    ''' Joins cell 0 of every real row, skipping the new-row placeholder, and sorts the values as
    ''' strings. The result does not depend on grid order: T3 then T2 gives "T2,T3", and an empty
    ''' grid gives "".
    ''' </summary>
    Private Shared Function Ids(grid As DataGridView) As String
        Return String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(s) s))
    End Function

    <Fact>
    Public Sub LocalUserLogsInAndWrongPasswordIsRefused()
        FreshDatabases()
        ' This is declared outside the lambda so the message read inside RunSta can be checked
        ' after RunSta returns.
        Dim refused As String = Nothing
        RunSta(Sub()
                   AddUser("clerk", "secret12")
                   Dim dlg As New frmLogin
                   dlg.txtUsername.Text = "clerk"
                   dlg.txtPassword.Text = "secret99"
                   ' AnswerWith is set only around the click that raises the refusal box and is
                   ' cleared straight after, so later message boxes are not answered with Retry.
                   AnswerWith = "Retry"
                   Click(dlg, "OK_Click")
                   AnswerWith = Nothing
                   refused = Answered.Last()
                   ' A refused login leaves the user name box empty.
                   Assert.Equal("", dlg.txtUsername.Text)
                   Dim main = Login("clerk", "secret12")
                   ' The same user with the right password logs in as a Local user of type User,
                   ' and the Add Users button stays disabled for that type.
                   Assert.Equal("Local", main.SQLLocation)
                   Assert.Equal("User", main.UserType)
                   Assert.False(main.btnLbxAddUsers.Enabled)
               End Sub)
        Assert.StartsWith("Invalid Login:", refused)
    End Sub

    ' A CD registers once, into the location's database; a second time, or with another company code, it is refused.
    <Theory, InlineData("Local"), InlineData("Demo")>
    Public Sub RegistersEachCdOnceAndOnlyForItsCompany(location As String)
        FreshDatabases()
        RunSta(Sub()
                   Dim main = LoginAt(location)
                   ' The first pass registers both CDs. The second pass registers the same CD
                   ' numbers again, and those answers must begin with "Data".
                   For Each again In {False, True}
                       RegisterZip(main, "lockbox", LockboxCd(11, Code(location)))
                       RegisterZip(main, "arp", ArpCd(21, Code(location)))
                   Next
                   ' Each registration adds one answer, so Skip(said - 2) yields the second pass's
                   ' two answers followed by the two OTHERCO answers. For example, said = 4 skips
                   ' 2 and keeps answers 3 to 6.
                   Dim said = Answered.Count
                   RegisterZip(main, "lockbox", LockboxCd(12, "OTHERCO"))
                   RegisterZip(main, "arp", ArpCd(22, "OTHERCO"))
                   ' Split keeps the text before the first colon, so only each message's leading
                   ' word is compared.
                   Assert.Equal({"Data", "Data", "Invalid CD", "Invalid CD"}, Answered.Skip(said - 2).Select(Function(a) a.Split(":"c)(0)))
                   main.txtLbxLowAmount.Text = "1250.50"
                   ' Although the CD was registered twice, the search finds T1 once, and its third
                   ' cell reads 1.
                   CallPrivate(main, "LbxSearch")
                   Assert.Equal("T1", Ids(main.dgvLbxItems))
                   Assert.Equal(1, CInt(main.dgvLbxItems.Rows(0).Cells(2).Value))
                   main.txtARPLowAmount.Text = "75.25"
                   CallPrivate(main, "ARPSearch")
                   Assert.Equal(1, main.dgvARPItems.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   ' A second ARP CD reloads the result columns: each field once.
                   RegisterZip(main, "arp", ArpCd(23, Code(location)))
                   ' The sequence equals its Distinct form only when no column name repeats.
                   Dim names = main.dgvARPItems.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name)
                   Assert.Equal(names.Distinct(), names)
               End Sub)
    End Sub

    ' Lockbox quick and advanced search: amount range, date range and the lockbox account filter.
    <Theory, InlineData("Local"), InlineData("Demo")>
    Public Sub LockboxSearchesFilterByAmountDateAndAccount(location As String)
        FreshDatabases()
        RunSta(Sub()
                   Dim main = LoginAt(location)
                   ' The amounts are 100, 250 and 260. The range 200–300 keeps T2 and T3, account
                   ' 7001 then leaves T3, and a February date range keeps only T2 (02/20).
                   RegisterZip(main, "lockbox", MakeCd("lockbox", 5, Code(location),
                       Doc("T1", "Check", "01/10/2024", "Check Amount", "100.00", "Lockbox Number", "7001"),
                       Doc("T2", "Check", "02/20/2024", "Check Amount", "250.00", "Lockbox Number", "7002"),
                       Doc("T3", "Check", "03/05/2024", "Check Amount", "260.00", "Lockbox Number", "7001")))
                   main.txtLbxLowAmount.Text = "200"
                   main.txtLbxHighAmount.Text = "300"
                   CallPrivate(main, "LbxSearch")
                   Assert.Equal("T2,T3", Ids(main.dgvLbxItems))
                   main.cboLbxAccounts.SelectedIndex = main.cboLbxAccounts.Items.IndexOf("7001")
                   CallPrivate(main, "LbxSearch")
                   Assert.Equal("T3", Ids(main.dgvLbxItems))
                   ' Resetting to index 0 removes the account filter; the later T2 result (account
                   ' 7002) bears this out.
                   main.cboLbxAccounts.SelectedIndex = 0
                   Click(main, "btnLbxClearCriteria_Click")
                   main.chkLbxDateSearch.Checked = True
                   main.dtpLbxLowSearch.Value = #2/1/2024#
                   main.dtpLbxHighSearch.Value = #2/29/2024#
                   CallPrivate(main, "LbxSearch")
                   Assert.Equal("T2", Ids(main.dgvLbxItems))

                   Dim row = main.dgvLbxSearch.Rows(0)
                   ' Cells 0–4 hold field, operator, type, first value and second value. T2's 2/20
                   ' and T3's 3/5 both come back while T1's 1/10 does not.
                   row.Cells(0).Value = "Process Date" : row.Cells(1).Value = "=" : row.Cells(2).Value = "Date"
                   row.Cells(3).Value = "2/20/2024" : row.Cells(4).Value = "3/5/2024"
                   CallPrivate(main, "LbxAdvSearch")
                   Assert.Equal("T2,T3", Ids(main.dgvLbxItems))
                   main.cboLbxAccounts.SelectedIndex = main.cboLbxAccounts.Items.IndexOf("7001")
                   CallPrivate(main, "LbxAdvSearch")
                   Assert.Equal("T3", Ids(main.dgvLbxItems))
                   main.cboLbxAccounts.SelectedIndex = 0
                   ' A second row narrows the first one: of T2 (250) and T3 (260), only T2 is
                   ' below 255.
                   row = main.dgvLbxSearch.Rows(main.dgvLbxSearch.Rows.Add())
                   row.Cells(0).Value = "Check Amount" : row.Cells(1).Value = "<" : row.Cells(2).Value = "Numeric" : row.Cells(3).Value = "255"
                   CallPrivate(main, "LbxAdvSearch")
                   Assert.Equal("T2", Ids(main.dgvLbxItems))
               End Sub)
    End Sub

    ' ARP quick and advanced search: amount, date, the account filter and the type filter (Paid, Deposited, Full Deposits).
    <Theory, InlineData("Local"), InlineData("Demo")>
    Public Sub ArpSearchesFilterByAmountDateTypeAndAccount(location As String)
        FreshDatabases()
        RunSta(Sub()
                   Dim main = LoginAt(location)
                   ' The grid ids are read as integers and sorted numerically. In this fresh
                   ' database they follow document order, so A1 is 1 and A4 is 4.
                   RegisterZip(main, "arp", MakeCd("arp", 6, Code(location),
                       Doc("A1", "Deposit", "01/10/2024", "Deposit Amount", "500.00", "DDA Account", "111"),
                       Doc("A2", "Check", "01/10/2024", "Check Amount", "75.25", "Check Number", "501", "Check Account Number", "9", "DDA Account", "111"),
                       Doc("A3", "Paid", "02/15/2024", "Check Amount", "80.00", "Check Number", "502", "Check Account Number", "9", "DDA Account", "222"),
                       Doc("A4", "Stub", "03/15/2024", "Check Amount", "95.00", "DDA Account", "333")))
                   Dim ids = Function() String.Join(",", main.dgvARPItems.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CInt(r.Cells(0).Value)).OrderBy(Function(i) i))
                   ' A2 (75.25) and A3 (80.00) fall in 70–90. The Deposit's 500 and the Stub's 95
                   ' do not.
                   main.txtARPLowAmount.Text = "70"
                   main.txtARPHighAmount.Text = "90"
                   CallPrivate(main, "ARPSearch")
                   Assert.Equal("2,3", ids())
                   ' Type 1 keeps the Paid A3, type 2 keeps the Check A2, and type 3 with 400–600
                   ' keeps the Deposit A1 (500).
                   main.cboType.SelectedIndex = 1
                   CallPrivate(main, "ARPSearch")
                   Assert.Equal("3", ids())
                   ' A4, a Stub right after the Paid A3, does not take A3's type.
                   main.txtARPHighAmount.Text = "100"
                   CallPrivate(main, "ARPSearch")
                   Assert.Equal("3", ids())
                   main.txtARPHighAmount.Text = "90"
                   main.cboType.SelectedIndex = 2
                   CallPrivate(main, "ARPSearch")
                   Assert.Equal("2", ids())
                   main.cboType.SelectedIndex = 3
                   main.txtARPLowAmount.Text = "400"
                   main.txtARPHighAmount.Text = "600"
                   CallPrivate(main, "ARPSearch")
                   Assert.Equal("1", ids())
                   main.cboType.SelectedIndex = 0
                   Click(main, "btnARPClearCriteria_Click")
                   main.chkARPDateSearch.Checked = True
                   main.dtpARPLowSearch.Value = #1/1/2024#
                   main.dtpARPHighSearch.Value = #2/29/2024#
                   ' January–February with account 222 leaves A3. A4 is March and account 333.
                   main.cboARPAccounts.SelectedIndex = main.cboARPAccounts.Items.IndexOf("222")
                   CallPrivate(main, "ARPSearch")
                   Assert.Equal("3", ids())
                   main.cboARPAccounts.SelectedIndex = 0

                   Dim row = main.dgvARPSearch.Rows(0)
                   ' Between 01/01 and 02/29 covers A1 to A3 but not A4 (03/15).
                   row.Cells(0).Value = "Process Date" : row.Cells(1).Value = "Between" : row.Cells(2).Value = "Date"
                   row.Cells(3).Value = "01/01/2024" : row.Cells(4).Value = "02/29/2024"
                   CallPrivate(main, "ARPAdvSearch")
                   Assert.Equal("1,2,3", ids())
                   main.cboARPAccounts.SelectedIndex = main.cboARPAccounts.Items.IndexOf("222")
                   CallPrivate(main, "ARPAdvSearch")
                   Assert.Equal("3", ids())
                   main.cboARPAccounts.SelectedIndex = 0
                   ' The advanced type list at index 2 keeps the Check A2, as the quick list's
                   ' index 2 did.
                   main.cboAdvType.SelectedIndex = 2
                   CallPrivate(main, "ARPAdvSearch")
                   Assert.Equal("2", ids())
               End Sub)
    End Sub

    ' Showing an item fills its detail rows and shows its check and coupon. In Local the images come from
    ' the registered zip, found again in Extract\Files by its CD number after another CD was registered.
    <Theory, InlineData("Local"), InlineData("Demo")>
    Public Sub ShowsItemWithDetailAndImages(location As String)
        FreshDatabases()
        RunSta(Sub()
                   Dim main = LoginAt(location)
                   ' On CD 7, T1's check uses images 1–2, T2's check uses 3–4 and T2's coupon uses
                   ' 5–6. CDs 9 and 10 are registered afterwards, so the images must be found by
                   ' CD number.
                   RegisterZip(main, "lockbox", MakeCd("lockbox", 7, Code(location),
                       Doc("T1", "Check", "01/10/2024", "Check Amount", "100.00"),
                       Doc("T2", "Check", "01/10/2024", "Check Amount", "250.00"),
                       Doc("T2", "Coupon", "01/10/2024", "Coupon Amount", "250.00")))
                   RegisterZip(main, "arp", MakeCd("arp", 8, Code(location),
                       Doc("A1", "Check", "01/10/2024", "Check Amount", "75.25"),
                       Doc("A2", "Check", "01/10/2024", "Check Amount", "80.00")))
                   RegisterZip(main, "lockbox", LockboxCd(9, Code(location)))
                   RegisterZip(main, "arp", ArpCd(10, Code(location)))
                   main.txtLbxLowAmount.Text = "250"
                   CallPrivate(main, "LbxSearch")
                   CallPrivate(main, "LbxDisplaySelectedItem", 0)
                   Assert.Equal({"Check", "Coupon"}, main.dgvLbxDetail.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   ' The amount is shown as currency in the current culture, as
                   ' 250D.ToString("C2") formats it.
                   Assert.Equal(250D.ToString("C2"), main.dgvLbxDetail.Rows(0).Cells("Check Amount").Value)
                   Assert.Equal(ImageWidth(3), main.imgLBX2.FileWith)
                   Assert.Equal(ImageWidth(5), main.imgLBX1.FileWith)
                   If location = "Local" Then
                       ' Without the CD's zip in Extract\Files (and no CD drive) the images can't be shown.
                       File.Delete(Directory.GetFiles(Path.Combine(DataDir, "Extract", "Files"), "lockbox.7.*.zip").Single())
                       CallPrivate(main, "LbxDisplaySelectedItem", 0)
                       Assert.StartsWith("No CD:", Answered.Last())
                   End If
                   main.txtARPLowAmount.Text = "80"
                   CallPrivate(main, "ARPSearch")
                   ' With a low amount of 80, only CD 8's A2 (80.00) matches. Its front is image 3
                   ' because A1 took images 1 and 2.
                   CallPrivate(main, "ARPDisplaySelectedItem", 0)
                   Assert.Equal(ImageWidth(3), main.imgARP2.FileWith)
               End Sub)
    End Sub

    ' A CD that fails part way (its second Document's sequence is no number), registered from the
    ' menu, is reported and logged, leaves none of its rows and the search buttons usable, and
    ' registers once it is mended.
    <Fact>
    Public Sub CdThatFailsPartWayIsReportedAndLeavesNothing()
        FreshDatabases()
        ' These lists are filled inside RunSta and asserted after it returns.
        Dim enabled As New List(Of Boolean), reported As New List(Of String)
        ' Said is emptied first, so Said.Last() reads a message raised by this test's clicks.
        Said.Clear()
        RunSta(Sub()
                   Dim main = LoginAt("Local")
                   For Each kind In {"lockbox", "arp"}
                       Dim register = If(kind = "lockbox", "btnRegisterLockboxFile_Click", "btnRegisterARPFile_Click")
                       ' The second Document has Sequence "x" and no fields. T1 comes first, so
                       ' the failure happens after part of the CD has been read.
                       PickFile(MakeCd(kind, 15, "ACME", Doc("T1", "Check", "01/10/2024", "Check Amount", "10.00"),
                                       New TestDoc With {.Trans = "T2", .DocType = "Check", .Sequence = "x"}))
                       Click(main, register)
                       reported.Add(Said.Last())
                       ' The search buttons of the tab for that kind are read right after the
                       ' failed registration.
                       enabled.Add(If(kind = "lockbox", main.btnLbxSearch.Enabled And main.btnLbxAdvSearch.Enabled, main.btnARPSearch.Enabled And main.btnARPAdvSearch.Enabled))
                       ' The mended CD reuses CD number 15 and still registers, so the failed
                       ' attempt does not count that CD as registered. MakeCd's counter gives it a
                       ' new folder and zip.
                       PickFile(MakeCd(kind, 15, "ACME", Doc("T3", "Check", "01/10/2024", "Check Amount", "20.00")))
                       Click(main, register)
                   Next
               End Sub)
        Assert.All(reported, Sub(r) Assert.Contains("An exception occurred", r))
        Assert.Equal({True, True}, enabled)
        ' Only the mended CD's T3 row is present. No T1 row from the failed attempt is left.
        Assert.Equal("15/T3", Rows("Lockbox.sdf", "SELECT cd_no, trans_id FROM Item"))
        Assert.Equal("15/T3", Rows("ARP.sdf", "SELECT cd_no, trans_id FROM ARP_Item"))
        ' ARP_Data holds only T3's Check Amount, not T1's.
        Assert.Equal("T3/Check Amount", Rows("ARP.sdf", "SELECT trans_id, field_name FROM ARP_Data WHERE field_name = 'Check Amount'"))
        ' The failure is logged in the data directory, stamped with the time it happened.
        Dim logged = File.ReadAllLines(Path.Combine(DataDir, String.Format("ArpExceptionLog_{0:dd-MMM-yyyy}.txt", Date.Today))).Last()
        ' The first 20 characters, "dd-MMM-yyyy HH:mm:ss" (11 + 1 + 8), are parsed with
        ' current-culture month names and must fall within the last five minutes.
        Assert.InRange(Date.ParseExact(logged.Substring(0, 20), "dd-MMM-yyyy HH:mm:ss", Globalization.CultureInfo.CurrentCulture), Date.Now.AddMinutes(-5), Date.Now)
    End Sub

    ' A zip that also holds folders (a folder entry and a file in it) registers as one without them.
    <Fact>
    Public Sub ZipWithFoldersRegisters()
        FreshDatabases()
        RunSta(Sub()
                   Dim main = LoginAt("Local")
                   Dim zip = LockboxCd(16, "ACME")
                   ' Update mode appends a folder entry, whose name ends in "/", and an empty file
                   ' inside that folder.
                   Using z = ZipFile.Open(zip, ZipArchiveMode.Update)
                       z.CreateEntry("notes/")
                       z.CreateEntry("notes/readme.txt")
                   End Using
                   ' Extraction and loading are called separately, rather than through
                   ' RegisterZip, so ExtractZipFile's True result can be asserted.
                   Assert.True(frmMain.ExtractZipFile(zip))
                   CallPrivate(main, "LoadLBXFile", DataDir & "\Extract\")
               End Sub)
        ' The two rows are LockboxCd's check and coupon, both T1. The notes entries add no rows.
        Assert.Equal("16/T1,16/T1", Rows("Lockbox.sdf", "SELECT cd_no, trans_id FROM Item"))
    End Sub
End Class
