Imports System.Drawing
Imports ARP_Viewer

' Print Batch (FrmLbxPrint.vb, frmARPPrint.vb). The report stand-in prints each page as
' Prints\report_<time>_pageNNN.png, 8.5 x 11 inches at 100 pixels an inch.
Public Class PrintTests
    ' Answers the file dialog that "Print Items From File" opens: types the zip's name, presses Open.
    Private Shared Sub ChooseFile(file As String)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible)
                               If dlg Is Nothing Then Return
                               t.Dispose()
                               dlg.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = file
                               dlg.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                           End Sub
        t.Start()
    End Sub

    ' Shows the print options (Print Batch shows them modally), lets the test choose, presses
    ' Print and returns the pages written.
    Private Shared Function PrintPages(Of T As Form)(dlg As T, choose As Action(Of T)) As List(Of String)
        Dim dir = Path.Combine(DataDir, "Prints")
        Directory.CreateDirectory(dir)
        Dim before = Directory.GetFiles(dir)
        dlg.Show()
        choose(dlg)
        Click(dlg, "btnCreateTIF_Click")
        Return Directory.GetFiles(dir, "report_*").Except(before).OrderBy(Function(f) f).ToList()
    End Function

    ' Per image slot (6.5 x 3 inches at x 1, its top given in inches): "I" when something is drawn
    ' there, then "c" when its caption line (captionGap below the image) has text; "." for an empty slot.
    Private Shared Function Slots(page As String, captionGap As Single, ParamArray tops() As Single) As String
        Using bmp As New Bitmap(page)
            Return String.Concat(tops.Select(Function(top) If(Inked(bmp, 1, top, 6.5, 3), "I", ".") & If(Inked(bmp, 2, top + 3 + captionGap, 6, 0.15), "c", "")))
        End Using
    End Function

    Private Shared Function Inked(bmp As Bitmap, x As Single, y As Single, w As Single, h As Single) As Boolean
        For px = CInt(x * 100) To CInt((x + w) * 100) - 1
            For py = CInt(y * 100) To CInt((y + h) * 100) - 1
                If bmp.GetPixel(px, py).GetBrightness() < 0.6 Then Return True
            Next
        Next
        Return False
    End Function

    Private Shared Function Doc(trans As String, type As String, account As String, day As String, amount As String, Optional batch As String = Nothing) As TestDoc
        Dim d As New TestDoc With {.Trans = trans, .DocType = type, .ProcessDate = day}
        d.Fields.Add(If(type = "Check", "Check Amount", type & " Amount"), amount)
        d.Fields.Add(If(trans.StartsWith("T"), "Lockbox Number", "DDA Account"), account)
        d.Fields.Add("Process Date", day)
        If batch IsNot Nothing Then d.Fields.Add("Batch Number", batch) : d.Batch = batch
        Return d
    End Function

    ' T0001's coupon carries no batch, so the batch filter lets it pass.
    Private Shared Function LockboxBatch(company As String) As String
        Return MakeCd("lockbox", 51, company,
                      Doc("T0001", "Check", "7001", "01/15/2024", "10", "1"), Doc("T0001", "Coupon", "7001", "01/15/2024", "10"),
                      Doc("T0002", "Check", "7001", "02/20/2024", "20", "2"), Doc("T0003", "Check", "7002", "01/15/2024", "30", "1"),
                      Doc("T0004", "Check", "7001", "01/16/2024", "75", "1"))
    End Function

    Private Shared Function ArpBatch(company As String) As String
        Return MakeCd("arp", 61, company,
                      Doc("A0001", "Check", "111", "01/15/2024", "10"), Doc("A0002", "Check", "222", "01/15/2024", "20"),
                      Doc("A0003", "Check", "111", "02/20/2024", "30"), Doc("A0004", "Deposit", "111", "01/16/2024", "40"))
    End Function

    ' Lockbox tab: from a CD (none here: it asks for one) and from a registered zip; front only
    ' puts three fronts on a page, front and back one item a page; the lockbox chosen is the filter.
    <Fact>
    Public Sub LockboxPrintFromFile()
        RunSta(Sub()
                   Dim main = ImageTests.LoginClerk()
                   Dim zip = LockboxBatch("ACME")
                   RegisterZip(main, "lockbox", zip)
                   Dim asked = Answered.Count
                   Assert.Empty(PrintPages(Forms.frmLbxPrint, Sub(d) d.rbCD.Checked = True))
                   Assert.Contains("No CD", String.Join("|", Answered.Skip(asked)))
                   ChooseFile(zip)
                   Dim pages = PrintPages(Forms.frmLbxPrint, Sub(d)
                                                                 d.rbFile.Checked = True
                                                                 d.cboLockbox.SelectedIndex = d.cboLockbox.Items.IndexOf("7001")
                                                             End Sub)
                   Assert.Equal({"IcIcIc", "Ic.."}, pages.Select(Function(p) Slots(p, 0.25, 0.5, 4, 7.5)))
                   ChooseFile(zip)
                   pages = PrintPages(Forms.frmLbxPrint, Sub(d) d.rbBack.Checked = True)
                   Assert.Equal(Enumerable.Repeat("IcIc", 4), pages.Select(Function(p) Slots(p, 0.25, 1, 5)))
               End Sub)
    End Sub

    ' Batch and date filters leave out the items outside them (T0001's coupon, without a batch,
    ' passes any batch); when none is left nothing prints.
    <Fact>
    Public Sub LockboxPrintFiltersByBatchAndDate()
        RunSta(Sub()
                   Dim main = ImageTests.LoginClerk()
                   Dim zip = LockboxBatch("ACME")
                   RegisterZip(main, "lockbox", zip)
                   ChooseFile(zip)
                   Dim pages = PrintPages(Forms.frmLbxPrint, Sub(d)
                                                                 d.rbFile.Checked = True
                                                                 d.cboLockbox.SelectedIndex = d.cboLockbox.Items.IndexOf("7001")
                                                                 d.chkBatch.Checked = True
                                                                 d.txtBatch.Text = "1"
                                                                 d.chkDate.Checked = True
                                                                 d.dtpFrom.Value = New Date(2024, 1, 1)
                                                                 d.dtpTo.Value = New Date(2024, 1, 31)
                                                             End Sub)
                   Assert.Equal({"IcIcIc"}, pages.Select(Function(p) Slots(p, 0.25, 0.5, 4, 7.5)))
                   ChooseFile(zip)
                   pages = PrintPages(Forms.frmLbxPrint, Sub(d) d.txtBatch.Text = "2")
                   Assert.Equal({"Ic.."}, pages.Select(Function(p) Slots(p, 0.25, 0.5, 4, 7.5)))
                   ChooseFile(zip)
                   Assert.Empty(PrintPages(Forms.frmLbxPrint, Sub(d) d.dtpTo.Value = New Date(2024, 1, 14)))
               End Sub)
    End Sub

    ' From the current search results (offered for Demo and Remote): every image of each found
    ' transaction, here three transactions of the four.
    <Fact>
    Public Sub LockboxPrintFromSearch()
        RunSta(Sub()
                   FreshDatabases()
                   Dim main = Login("demo", "DEMO")
                   RegisterZip(main, "lockbox", LockboxBatch("DEMO"))
                   main.txtLbxLowAmount.Text = "0"
                   main.txtLbxHighAmount.Text = "50"
                   Click(main, "btnLbxSearch_Click")
                   Dim pages = PrintPages(Forms.frmLbxPrint, Sub(d) d.rbSearch.Checked = True)
                   Assert.Equal({"IcIcIc", "Ic.."}, pages.Select(Function(p) Slots(p, 0.05, 0.5, 4, 7.5)))
               End Sub)
    End Sub

    ' Checking Account tab: from a CD (none here) and from a registered zip, all items, then only
    ' one DDA account, then that account within a date range.
    <Fact>
    Public Sub CheckingAccountPrintFromFileFiltersByAccountAndDate()
        RunSta(Sub()
                   Dim main = ImageTests.LoginClerk()
                   Dim zip = ArpBatch("ACME")
                   RegisterZip(main, "arp", zip)
                   Dim asked = Answered.Count
                   Assert.Empty(PrintPages(Forms.frmARPPrint, Sub(d) d.rbCD.Checked = True))
                   Assert.Contains("No CD", String.Join("|", Answered.Skip(asked)))
                   Dim counts As New List(Of String)
                   Dim choices As Action(Of frmARPPrint)() = {Sub(d) d.rbFile.Checked = True,
                                                              Sub(d)
                                                                  d.chkDDA.Checked = True
                                                                  d.cboDDA.SelectedIndex = d.cboDDA.Items.IndexOf("111")
                                                              End Sub,
                                                              Sub(d)
                                                                  d.chkDate.Checked = True
                                                                  d.dtpFrom.Value = New Date(2024, 1, 1)
                                                                  d.dtpTo.Value = New Date(2024, 1, 31)
                                                              End Sub}
                   For Each options In choices
                       ChooseFile(zip)
                       counts.Add(String.Join(" ", PrintPages(Forms.frmARPPrint, options).Select(Function(p) Slots(p, 0.05, 0.5, 4, 7.5))))
                   Next
                   Assert.Equal({"IcIcIc Ic..", "IcIcIc", "IcIc."}, counts)
               End Sub)
    End Sub

    ' From the current search results, front and back: a page for each found item.
    <Fact>
    Public Sub CheckingAccountPrintFromSearchFrontAndBack()
        RunSta(Sub()
                   FreshDatabases()
                   Dim main = Login("demo", "DEMO")
                   RegisterZip(main, "arp", ArpBatch("DEMO"))
                   main.txtARPLowAmount.Text = "0"
                   main.txtARPHighAmount.Text = "25"
                   Click(main, "btnARPSearch_Click")
                   Dim pages = PrintPages(Forms.frmARPPrint, Sub(d)
                                                                 d.rbSearch.Checked = True
                                                                 d.rbBack.Checked = True
                                                             End Sub)
                   Assert.Equal({"IcIc", "IcIc"}, pages.Select(Function(p) Slots(p, 0.25, 1, 5)))
               End Sub)
    End Sub
End Class
