' Shows one image picked on frmMain and lets the toolbar zoom, rotate, print or close it. The file
' name comes one way only: frmMain.ActiveImage picks which of frmMain's four viewers supplies it.
Imports System.Windows.Forms

Public Class frmImage

    Private Sub Zoom(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZoom100.Click, btnZoom150.Click, btnZoom200.Click
        Dim btn As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' The button is told apart by its Name, so a renamed menu item matches no Case and leaves
        ' the view unchanged.
        Select Case btn.Name
            Case "btnZoom100"
                img3.View = Viscomsoft.Net.ImageViewer.ImageViewer.ViewStyle.Percent
            Case "btnZoom150"
                img3.View = Viscomsoft.Net.ImageViewer.ImageViewer.ViewStyle.Height
            Case "btnZoom200"
                img3.View = Viscomsoft.Net.ImageViewer.ImageViewer.ViewStyle.Width
        End Select
    End Sub

    Private Sub btnRotate_Click(sender As Object, e As System.EventArgs) Handles btnRotate.Click
        img3.Rotate90()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        img3.PrintImage()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ActiveImage values 1 to 4 map to imgARP2, imgARP1, imgLBX2 and imgLBX1 in turn; any
        ' other value loads nothing, yet the settings below still apply.
        If frmMain.ActiveImage = 1 Then
            img3.LoadImage(frmMain.imgARP2.FileName)
        ElseIf frmMain.ActiveImage = 2 Then
            img3.LoadImage(frmMain.imgARP1.FileName)
        ElseIf frmMain.ActiveImage = 3 Then
            img3.LoadImage(frmMain.imgLBX2.FileName)
        ElseIf frmMain.ActiveImage = 4 Then
            img3.LoadImage(frmMain.imgLBX1.FileName)
        End If
        ' The view mode and drag mouse tracking are set after loading, for whatever image, if any,
        ' was loaded.
        img3.View = Viscomsoft.Net.ImageViewer.ImageViewer.ViewStyle.Percent
        img3.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.Drag
    End Sub

End Class
