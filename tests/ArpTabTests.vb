Imports ARP_Viewer

' The Checking Account (ARP) tab's account box, criteria and grid events, the per-user lockboxes
' set through frmLockbox, and the Copy button's image window.
Public Class ArpTabTests
    ''' <summary>
    ''' Both accounts are 14 digits long; the ordering in the account-box test relies on that
    ''' length.
    ''' </summary>
    Private Const Acct1 = "00000011111111", Acct2 = "00000022222222"

    ' A local user "ann" logged in, with an ARP CD of two checks on two accounts registered.
    Private Shared Function LoggedInWithArpCd() As frmMain
        FreshDatabases()
        ' The user is inserted straight into ARP.sdf as a User, so no admin dialog is needed
        ' before logging in.
        Call New clsDBconn().SQL_CE_Execute("INSERT INTO Users (user_name,password,user_type) VALUES ('ann','pass1234','User')", "DataSource=" & DataDir & "\ARP.sdf")
        ' Both company codes match the "ACME" the CDs are made with.
        ARP_Viewer.My.MySettings.Default.ARPCompanyCode = "ACME"
        ARP_Viewer.My.MySettings.Default.LbxCompanyCode = "ACME"
        Dim main = Login("ann", "pass1234")
        ' The two checks, 1200.00 and 75.25, sit on different accounts, so each account filter
        ' leaves exactly one row.
        RegisterZip(main, "arp", MakeCd("arp", 41, "ACME",
            New TestDoc With {.Trans = "A1", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {
                {"Check Amount", "1200.00"}, {"Process Date", "01/15/2024"}, {"DDA Account", Acct1}}},
            New TestDoc With {.Trans = "A2", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {
                {"Check Amount", "75.25"}, {"Process Date", "01/15/2024"}, {"DDA Account", Acct2}}}))
        Return main
    End Function

    Private Shared Function Items(box As ComboBox) As String()
        Return box.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
    End Function

    Private Shared Function ArpAccounts(main As frmMain) As String()
        ' The cell is read by column name, so the check does not depend on the grid's column
        ' order.
        Return main.dgvARPItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("DDA Account").Value)).ToArray()
    End Function

    <Fact>
    Public Sub AccountBoxListsAccountsAndLimitsBothSearches()
        RunSta(Sub()
                   Dim main = LoggedInWithArpCd()
                   ' OrderBy on s.Length < 15 puts False first, so the 22-character "All Available
                   ' Accounts" leads and the two 14-digit accounts follow in text order, whatever
                   ' order the box lists them in.
                   Assert.Equal({"All Available Accounts", Acct1, Acct2}, Items(main.cboARPAccounts).OrderBy(Function(s) s.Length < 15).ThenBy(Function(s) s))
                   main.txtARPLowAmount.Text = "1" : main.txtARPHighAmount.Text = "5000"
                   Click(main, "btnARPSearch_Click")
                   Assert.Equal({Acct1, Acct2}, ArpAccounts(main).OrderBy(Function(s) s))
                   main.cboARPAccounts.SelectedItem = Acct2
                   Click(main, "btnARPSearch_Click")
                   Assert.Equal({Acct2}, ArpAccounts(main))
                   main.cboARPAccounts.SelectedItem = Acct1
                   ' Acct1 stays selected while the advanced search asks for amounts above 1; only
                   ' Acct1 comes back, so the account box also limits the advanced search.
                   main.dgvARPSearch.Rows(0).SetValues("Check Amount", ">", "Numeric", "1")
                   Click(main, "btnARPAdvSearch_Click")
                   Assert.Equal({Acct1}, ArpAccounts(main))

                   ' The user's own accounts, set in frmAccounts as frmAdmin opens it, replace the CD's.
                   Forms.frmAdmin.UserName = "ann" : Forms.frmAdmin.DataBase = "Local"
                   ' frmAccounts is shown without frmAdmin, using the UserName and DataBase set
                   ' just above as frmAdmin would set them.
                   Dim acc = Forms.frmAccounts
                   acc.Show()
                   acc.dgvAccounts.Rows.Add("22222222")
                   CallPrivate(acc, "dgvAccounts_CellEndEdit", acc.dgvAccounts, New DataGridViewCellEventArgs(0, 0))
                   ' Though the entry is only the last eight digits of Acct2, the following search
                   ' returns Acct2's row alone.
                   Assert.Equal({"All Available Accounts", "22222222"}, Items(main.cboARPAccounts))
                   Click(main, "btnARPSearch_Click")
                   Assert.Equal({Acct2}, ArpAccounts(main))
               End Sub)
    End Sub

    <Fact>
    Public Sub UsersLockboxesFromFrmLockboxLimitLockboxSearch()
        RunSta(Sub()
                   Dim main = LoggedInWithArpCd()
                   RegisterZip(main, "lockbox", MakeCd("lockbox", 42, "ACME",
                       New TestDoc With {.Trans = "T1", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {{"Check Amount", "100.00"}, {"Lockbox Number", "7001"}}},
                       New TestDoc With {.Trans = "T2", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {{"Check Amount", "200.00"}, {"Lockbox Number", "7002"}}},
                       New TestDoc With {.Trans = "T3", .DocType = "Coupon", .Fields = New Dictionary(Of String, String) From {{"Coupon Amount", "50.00"}, {"Lockbox Number", "7002"}}}))
                   ' The UserName and DataBase frmAdmin would pass are set first, because
                   ' frmLockbox is shown here on its own.
                   Forms.frmAdmin.UserName = "ann" : Forms.frmAdmin.DataBase = "Local"
                   Dim lbx = Forms.frmLockbox
                   lbx.Show()
                   lbx.dgvLockboxes.Rows.Add("7002")
                   CallPrivate(lbx, "dgvLockboxes_CellEndEdit", lbx.dgvLockboxes, New DataGridViewCellEventArgs(0, 0))
                   Assert.Equal({"All Available Lockboxes", "7002"}, Items(main.cboLbxAccounts))
                   main.txtLbxLowAmount.Text = "1" : main.txtLbxHighAmount.Text = "5000"
                   Click(main, "btnLbxSearch_Click")
                   ' Only T2, the 7002 check, is found; T1 in 7001 is excluded by ann's single
                   ' lockbox.
                   Assert.Equal({"T2"}, main.dgvLbxItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   ' Another user's lockboxes, edited while she is logged in, leave her own limit.
                   Forms.frmAdmin.UserName = "bob"
                   lbx.dgvLockboxes.Rows(0).Cells(0).Value = "7001"
                   CallPrivate(lbx, "dgvLockboxes_CellEndEdit", lbx.dgvLockboxes, New DataGridViewCellEventArgs(0, 0))
                   Click(main, "btnLbxSearch_Click")
                   Assert.Equal({"T2"}, main.dgvLbxItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   ' ann is restored, so the edits that follow act on her lockboxes again.
                   Forms.frmAdmin.UserName = "ann"
                   ' Correspondence only (items without a check) keeps to her lockboxes.
                   main.chkCO.Checked = True
                   Click(main, "btnLbxSearch_Click")
                   Assert.Equal({"T3"}, main.dgvLbxItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   main.chkCO.Checked = False
                   ' The amounts are set again after the correspondence-only search, before the
                   ' limit is lifted.
                   main.txtLbxLowAmount.Text = "1" : main.txtLbxHighAmount.Text = "5000"

                   ' Deleting the user's last lockbox lifts the limit.
                   lbx.dgvLockboxes.Rows.RemoveAt(0)
                   ' The event args carry a new, empty row, so the handler can only learn of the
                   ' deletion from the grid's remaining rows.
                   CallPrivate(lbx, "dgvLockboxes_UserDeletedRow", lbx.dgvLockboxes, New DataGridViewRowEventArgs(New DataGridViewRow))
                   ' The Length < 5 key puts "All Available Lockboxes" first and then the two
                   ' four-digit lockboxes in text order.
                   Assert.Equal({"All Available Lockboxes", "7001", "7002"}, Items(main.cboLbxAccounts).OrderBy(Function(s) s.Length < 5).ThenBy(Function(s) s))
                   Click(main, "btnLbxSearch_Click")
                   ' With no limit both checks are found; the coupon T3 is not among them.
                   Assert.Equal(2, main.dgvLbxItems.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClearCriteriaButtonsEmptyQuickAndAdvancedSearch()
        RunSta(Sub()
                   Dim main = LoggedInWithArpCd()
                   main.txtARPLowAmount.Text = "1" : main.txtARPHighCheck.Text = "9" : main.chkARPDateSearch.Checked = True
                   Dim shown = Path.Combine(DataDir, "shown.png")
                   Using bmp As New System.Drawing.Bitmap(20, 20)
                       bmp.Save(shown)
                   End Using
                   ' A real image file is loaded, so clearing the criteria has a FileName to
                   ' empty.
                   main.imgARP2.LoadImage(shown)
                   Click(main, "btnARPClearCriteria_Click")
                   ' The three texts are joined, so a single "" shows that all three were cleared.
                   Assert.Equal("", main.txtARPLowAmount.Text & main.txtARPHighCheck.Text & main.imgARP2.FileName)
                   Assert.False(main.chkARPDateSearch.Checked)

                   main.dgvARPSearch.Rows(0).SetValues("Check Amount", "=", "Numeric", "1")
                   main.dgvARPSearch.Rows.Add()
                   ' An extra row and an extra Or column are added so the clear has to remove both
                   ' and bring the grid back to one row and five columns.
                   main.dgvARPSearch.Columns.Add("extra", "Or")
                   Click(main, "btnARPAdvClearCriteria_Click")
                   Assert.Equal(1, main.dgvARPSearch.RowCount)
                   Assert.Equal(5, main.dgvARPSearch.ColumnCount)
                   Assert.Null(main.dgvARPSearch.Rows(0).Cells(0).Value)
               End Sub)
    End Sub

    ' Mono's DataGridView.Sort never raises SortCompare, so the handler is raised as .NET's grid
    ' does: with two cells of the column; Handled False leaves the grid's own text order.
    <Fact>
    Public Sub AmountsSortAsNumbersNotText()
        RunSta(Sub()
                   Dim main = LoggedInWithArpCd()
                   main.txtARPLowAmount.Text = "1" : main.txtARPHighAmount.Text = "5000"
                   Click(main, "btnARPSearch_Click")
                   Dim col = main.dgvARPItems.Columns("Check Amount")
                   Dim big = main.dgvARPItems(col.Index, 0).Value, small = main.dgvARPItems(col.Index, 1).Value
                   ' As text "1200.00" orders before "75.25", so any numeric order has to come
                   ' from the handler.
                   Assert.True(String.CompareOrdinal(CStr(big), CStr(small)) < 0)
                   Dim compare = Function(a As Object, b As Object)
                                     Dim e As New DataGridViewSortCompareEventArgs(col, a, b, 0, 1)
                                     CallPrivate(main, "dgvARPItems_SortCompare", main.dgvARPItems, e)
                                     ' 99 marks a call the handler left unhandled.
                                     Return If(e.Handled, e.SortResult, 99)
                                 End Function
                   ' An empty amount leaves the comparison unhandled, so the grid's own text order
                   ' applies.
                   Assert.Equal({1, -1, 0, 99}, {compare(big, small), compare(small, big), compare(small, small), compare("", big)})
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchGridSetsTypesAddsRowsAndOrColumnsAndKeepsRowZero()
        RunSta(Sub()
                   Dim main = LoggedInWithArpCd()
                   Dim g = main.dgvARPSearch
                   Dim beginEdit = Sub(col As Integer, row As Integer)
                                       ' CurrentCell is set before the event is raised, as it
                                       ' would be while the user edits that cell.
                                       g.CurrentCell = g(col, row)
                                       CallPrivate(main, "dgvARPSearch_CellBeginEdit", g, New DataGridViewCellCancelEventArgs(col, row))
                                   End Sub
                   Dim endEdit = Sub(col As Integer, value As String)
                                     g.CurrentCell = g(col, 0)
                                     g.CurrentCell.Value = value
                                     CallPrivate(main, "dgvARPSearch_CellEndEdit", g, New DataGridViewCellEventArgs(col, 0))
                                 End Sub
                   g.Rows(0).SetValues("Process Date", "=")
                   beginEdit(0, 0)
                   ' Beginning an edit in column 0 fills column 2 with the chosen field's type:
                   ' Date for Process Date, Numeric for Check Amount.
                   Assert.Equal("Date", g(2, 0).Value)
                   g(0, 0).Value = "Check Amount"
                   beginEdit(0, 0)
                   Assert.Equal("Numeric", g(2, 0).Value)

                   beginEdit(3, 0)
                   Assert.Equal(2, g.RowCount)
                   ' A second edit start in column 3 of row 0 adds no further row, so the count
                   ' stays at 2.
                   beginEdit(3, 0)
                   Assert.Equal(2, g.RowCount)
                   beginEdit(4, 0)
                   ' An edit start in column 4 adds a sixth column headed Or.
                   Assert.Equal({6, "Or"}, {g.ColumnCount, g.Columns(5).HeaderText})

                   endEdit(3, "12.5")
                   Assert.Equal("Numeric", g(2, 0).Value)
                   ' The value typed in column 4 decides the type, so "abc" turns it to Text while
                   ' "12.5" kept it Numeric.
                   endEdit(4, "abc")
                   Assert.Equal("Text", g(2, 0).Value)

                   Dim deleting = Function(row As Integer)
                                      Dim e As New DataGridViewRowCancelEventArgs(g.Rows(row))
                                      CallPrivate(main, "dgvARPSearch_UserDeletingRow", g, e)
                                      Return e.Cancel
                                  End Function
                   ' Deleting row 0 is cancelled and deleting row 1 is allowed.
                   Assert.Equal({True, False}, {deleting(0), deleting(1)})
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyOpensImageWindowWithShownImage()
        RunSta(Sub()
                   Dim main = LoggedInWithArpCd()
                   main.TabControl1.SelectedIndex = 1
                   ' An amount of 75.25 alone matches only A2, so item 0 is A2's check.
                   main.txtARPLowAmount.Text = "75.25"
                   Click(main, "btnARPSearch_Click")
                   CallPrivate(main, "ARPDisplaySelectedItem", 0)
                   ' PerformClick goes through the button's own click, not a handler called
                   ' directly.
                   main.btnARPCopy.PerformClick()
                   ' Single fails unless exactly one frmImage is open.
                   Dim win = Application.OpenForms.OfType(Of frmImage).Single()
                   Assert.Equal(main.imgARP2.FileName, win.img3.FileName)
                   ' The window's FileWith must equal ImageWidth(3).
                   Assert.Equal(ImageWidth(3), win.img3.FileWith)
               End Sub)
    End Sub
End Class
