Imports System.Data.SqlServerCe
Imports System.Drawing
Imports ARP_Viewer

' Showing an item and the image tools of frmMain (frmMain.StartAndToolbars.vb, LockboxRegisterAndImages,
' LockboxItems, ArpDisplayAndRegister). Each image of a test CD is 300 + n pixels wide
' (CdMaker.ImageWidth), so a viewer's FileWith tells which it shows.
Public Class ImageTests
    Private Shared Function Fields(amount As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"Check Amount", amount}, {"Check Number", "1001"}, {"Lockbox Number", "7001"}, {"Batch Number", "1"}}
    End Function

    ' A local user logged in, as frmLogin reads Users from ARP.sdf.
    Friend Shared Function LoginClerk() As frmMain
        FreshDatabases()
        Using cn As New SqlCeConnection("DataSource=" & DataDir & "\ARP.sdf")
            cn.Open()
            Call New SqlCeCommand("INSERT INTO Users (user_name,password,user_type) VALUES ('clerk','Passw0rd','User')", cn).ExecuteNonQuery()
        End Using
        ARP_Viewer.My.MySettings.Default.LbxCompanyCode = "ACME"
        ARP_Viewer.My.MySettings.Default.ARPCompanyCode = "ACME"
        Return Login("clerk", "Passw0rd")
    End Function

    ' Registers a Lockbox CD, searches and double-clicks the first transaction (the click makes
    ' its row current). T0001: two checks (images 1-2, 3-4), two coupons (5-6, 7-8); T0002: a
    ' check (9-10).
    Friend Shared Function ShowLockboxItem() As frmMain
        Dim main = LoginClerk()
        Dim coupon = New Dictionary(Of String, String) From {{"Coupon Amount", "75.00"}}
        RegisterZip(main, "lockbox", MakeCd("lockbox", 41, "ACME",
            New TestDoc With {.Trans = "T0001", .DocType = "Check", .Fields = Fields("100.00")},
            New TestDoc With {.Trans = "T0001", .DocType = "Check", .Sequence = 2, .Fields = Fields("50.00")},
            New TestDoc With {.Trans = "T0001", .DocType = "Coupon", .Sequence = 3, .Fields = coupon},
            New TestDoc With {.Trans = "T0001", .DocType = "Coupon", .Sequence = 4, .Fields = coupon},
            New TestDoc With {.Trans = "T0002", .DocType = "Check", .Fields = Fields("75.00")}))
        main.txtLbxLowAmount.Text = "0"
        main.txtLbxHighAmount.Text = "1000"
        Click(main, "btnLbxSearch_Click")
        main.dgvLbxItems.CurrentCell = main.dgvLbxItems.Rows(0).Cells(3)
        CallPrivate(main, "dgvLbxItems_CellDoubleClick", main.dgvLbxItems, New DataGridViewCellEventArgs(3, 0))
        Return main
    End Function

    Private Shared Sub Activate(main As frmMain, viewer As Viscomsoft.Net.ImageViewer.ImageViewer)
        CallPrivate(main, "Image_ClickEvent", viewer, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DoubleClickShowsCheckBesideCoupon()
        RunSta(Sub()
                   Dim main = ShowLockboxItem()
                   Assert.Equal(2, main.dgvLbxItems.RowCount)
                   Assert.Equal(ImageWidth(1), main.imgLBX2.FileWith)
                   Assert.Equal(ImageWidth(5), main.imgLBX1.FileWith)
                   Assert.Equal(3, main.ActiveImage)
               End Sub)
    End Sub

    ' Next/Previous step through the active viewer's images and stop at either end.
    <Fact>
    Public Sub NextAndPreviousImageStepThroughTheActiveViewer()
        RunSta(Sub()
                   Dim main = ShowLockboxItem()
                   Dim widths = Function() {main.imgLBX2.FileWith, main.imgLBX1.FileWith}
                   Click(main, "NextImage_Click")
                   Assert.Equal({ImageWidth(3), ImageWidth(5)}, widths())
                   Click(main, "NextImage_Click")
                   Assert.Equal({ImageWidth(3), ImageWidth(5)}, widths())
                   Click(main, "PrevImage_Click")
                   Click(main, "PrevImage_Click")
                   Assert.Equal({ImageWidth(1), ImageWidth(5)}, widths())
                   Activate(main, main.imgLBX1)
                   Click(main, "NextImage_Click")
                   Assert.Equal({ImageWidth(1), ImageWidth(7)}, widths())
                   Click(main, "PrevImage_Click")
                   Assert.Equal({ImageWidth(1), ImageWidth(5)}, widths())
               End Sub)
    End Sub

    ' Next/Previous transaction show the neighbouring grid row and stop at either end.
    <Fact>
    Public Sub NextAndPreviousTransactionShowTheNeighbouringRow()
        RunSta(Sub()
                   Dim main = ShowLockboxItem()
                   Click(main, "btnLbxNextTran_Click")
                   Assert.Equal(ImageWidth(9), main.imgLBX2.FileWith)
                   Click(main, "btnLbxNextTran_Click")
                   Assert.Equal(1, main.dgvLbxItems.CurrentRow.Index)
                   Click(main, "btnLbxPrevTran_Click")
                   Click(main, "btnLbxPrevTran_Click")
                   Assert.Equal(0, main.dgvLbxItems.CurrentRow.Index)
                   Assert.Equal({ImageWidth(1), ImageWidth(5)}, {main.imgLBX2.FileWith, main.imgLBX1.FileWith})
               End Sub)
    End Sub

    ' Each zoom item sets its View on the active viewer only; the other tab's items do nothing.
    <Fact>
    Public Sub ZoomSetsTheViewOfTheActiveViewer()
        RunSta(Sub()
                   Dim main = ShowLockboxItem()
                   Dim views As New List(Of Integer)
                   For Each item In {main.btnLbxZoom50, main.btnLbxZoom100, main.btnLbxZoom150, main.btnLbxZoom200, main.btnLBXFitWidth}
                       CallPrivate(main, "Zoom", item, EventArgs.Empty)
                       views.Add(main.imgLBX2.View)
                   Next
                   Assert.Equal({3, 9, 6, 7, 10}, views)
                   CallPrivate(main, "Zoom", main.btnARPZoom50, EventArgs.Empty)
                   Activate(main, main.imgLBX1)
                   CallPrivate(main, "Zoom", main.btnLbxZoom200, EventArgs.Empty)
                   Assert.Equal({10, 7}, {CInt(main.imgLBX2.View), CInt(main.imgLBX1.View)})
               End Sub)
    End Sub

    ' Flip turns the active image over and back; Next opens the next item on its front.
    <Fact>
    Public Sub FlipShowsTheOtherSideOfTheActiveImage()
        RunSta(Sub()
                   Dim main = ShowLockboxItem()
                   Click(main, "btnLbxFlip_Click")
                   Assert.Equal(ImageWidth(2), main.imgLBX2.FileWith)
                   Click(main, "NextImage_Click")
                   Assert.Equal(ImageWidth(3), main.imgLBX2.FileWith)
                   Click(main, "btnLbxFlip_Click")
                   Click(main, "btnLbxFlip_Click")
                   Assert.Equal(ImageWidth(3), main.imgLBX2.FileWith)
                   Activate(main, main.imgLBX1)
                   Click(main, "btnLbxFlip_Click")
                   Assert.Equal({ImageWidth(3), ImageWidth(6)}, {main.imgLBX2.FileWith, main.imgLBX1.FileWith})
               End Sub)
    End Sub

    ' The Checking Account tab's twins: its transaction buttons step the grid and stop at either
    ' end, and Flip acts on its check viewer.
    <Fact>
    Public Sub CheckingAccountToolsActOnItsCheckViewer()
        RunSta(Sub()
                   Dim main = LoginClerk()
                   Dim check = Function(amount As String) New TestDoc With {.Trans = "A000" & amount, .DocType = "Check", .Fields = New Dictionary(Of String, String) From {{"Check Amount", amount}, {"DDA Account", "12345678"}}}
                   RegisterZip(main, "arp", MakeCd("arp", 42, "ACME", check("1"), check("2")))
                   main.TabControl1.SelectedIndex = 1
                   main.txtARPLowAmount.Text = "0"
                   main.txtARPHighAmount.Text = "1000"
                   Click(main, "btnARPSearch_Click")
                   main.dgvARPItems.CurrentCell = main.dgvARPItems.Rows(0).Cells(3)
                   CallPrivate(main, "dgvARPItems_CellDoubleClick", main.dgvARPItems, New DataGridViewCellEventArgs(3, 0))
                   Assert.Equal(ImageWidth(1), main.imgARP2.FileWith)
                   Click(main, "btnLbxFlip_Click")
                   Assert.Equal(ImageWidth(2), main.imgARP2.FileWith)
                   Click(main, "btnARPNextTran_Click")
                   Click(main, "btnARPNextTran_Click")
                   Assert.Equal(ImageWidth(3), main.imgARP2.FileWith)
                   Click(main, "btnARPPrevTran_Click")
                   Click(main, "btnARPPrevTran_Click")
                   Assert.Equal(ImageWidth(1), main.imgARP2.FileWith)
               End Sub)
    End Sub

    ' Rotate turns the active image a quarter turn; the other viewer keeps its image as it was.
    <Fact>
    Public Sub RotateTurnsTheActiveImage()
        RunSta(Sub()
                   Dim main = ShowLockboxItem()
                   Activate(main, main.imgLBX1)
                   Click(main, "btnRotate_Click")
                   Assert.Equal({150, ImageWidth(5)}, {main.imgLBX1.FileWith, main.imgLBX1.FileHeight})
                   Assert.Equal(ImageWidth(1), main.imgLBX2.FileWith)
               End Sub)
    End Sub

    ' Print Item writes the active image as a PNG into Prints; the Checking Account tab's Print
    ' Item ignores a Lockbox viewer.
    <Fact>
    Public Sub PrintItemWritesTheActiveImage()
        RunSta(Sub()
                   Dim main = ShowLockboxItem()
                   Dim prints = Path.Combine(DataDir, "Prints")
                   Directory.CreateDirectory(prints)
                   Dim before = Directory.GetFiles(prints)
                   Activate(main, main.imgLBX1)
                   Click(main, "btnARPPrintItem_Click")
                   Click(main, "btnLbxPrintItem_Click")
                   Dim written = Directory.GetFiles(prints).Except(before).ToList()
                   Assert.Single(written)
                   Using png = Image.FromFile(written(0))
                       Assert.Equal(ImageWidth(5), png.Width)
                   End Using
               End Sub)
    End Sub
End Class
