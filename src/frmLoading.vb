' The small "loading" window that frmMain shows at the cursor while an item loads.
Public Class frmLoading
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblLoading As System.Windows.Forms.Label

    Public Sub New()
        lblLoading = New System.Windows.Forms.Label()
        lblLoading.Dock = System.Windows.Forms.DockStyle.Fill
        lblLoading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lblLoading.Text = "Loading..."
        Controls.Add(lblLoading)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        ControlBox = False
        ShowInTaskbar = False
        TopMost = True
        ClientSize = New System.Drawing.Size(160, 50)
    End Sub
End Class
