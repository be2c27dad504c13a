<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnZoom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnZoom100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnZoom150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnZoom200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRotate = New System.Windows.Forms.ToolStripButton()
        Me.btnCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.btnClose = New System.Windows.Forms.ToolStripButton()
        Me.img3 = New Viscomsoft.Net.ImageViewer.ImageViewer()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnZoom, Me.btnRotate, Me.btnCopy, Me.btnPrint, Me.btnClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(537, 36)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnZoom
        '
        Me.btnZoom.AutoSize = False
        Me.btnZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnZoom100, Me.btnZoom150, Me.btnZoom200})
        Me.btnZoom.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnZoom.Image = My.Resources.Resources.Search24
        Me.btnZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnZoom.Name = "btnZoom"
        Me.btnZoom.Size = New System.Drawing.Size(85, 33)
        Me.btnZoom.Text = "Zoom"
        Me.btnZoom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnZoom100
        '
        Me.btnZoom100.Name = "btnZoom100"
        Me.btnZoom100.Size = New System.Drawing.Size(105, 22)
        Me.btnZoom100.Text = "100 %"
        '
        'btnZoom150
        '
        Me.btnZoom150.Name = "btnZoom150"
        Me.btnZoom150.Size = New System.Drawing.Size(105, 22)
        Me.btnZoom150.Text = "150 %"
        '
        'btnZoom200
        '
        Me.btnZoom200.Name = "btnZoom200"
        Me.btnZoom200.Size = New System.Drawing.Size(105, 22)
        Me.btnZoom200.Text = "200 %"
        '
        'btnRotate
        '
        Me.btnRotate.AutoSize = False
        Me.btnRotate.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnRotate.Image = My.Resources.Resources.Redo24
        Me.btnRotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRotate.Name = "btnRotate"
        Me.btnRotate.Size = New System.Drawing.Size(85, 33)
        Me.btnRotate.Text = "Rotate"
        Me.btnRotate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnCopy
        '
        Me.btnCopy.AutoSize = False
        Me.btnCopy.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnCopy.Image = My.Resources.Resources.Copy24
        Me.btnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(85, 33)
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCopy.Visible = False
        '
        'btnPrint
        '
        Me.btnPrint.AutoSize = False
        Me.btnPrint.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnPrint.Image = My.Resources.Resources.Print24
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(85, 33)
        Me.btnPrint.Text = "Print"
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnClose
        '
        Me.btnClose.AutoSize = False
        Me.btnClose.AutoToolTip = False
        Me.btnClose.Image = My.Resources.Resources.Stop24
        Me.btnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(85, 33)
        Me.btnClose.Text = "Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'img3
        '
        Me.img3.AutoScroll = True
        Me.img3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.img3.BackColor = System.Drawing.SystemColors.Control
        Me.img3.BgColor = Nothing
        Me.img3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.img3.FileHeight = 0
        Me.img3.FileName = Nothing
        Me.img3.FileWith = 0
        Me.img3.IsLoadImage = False
        Me.img3.JPEGQuality = 100
        Me.img3.LicenseKey = "Example Holdings single developer license"
        Me.img3.Location = New System.Drawing.Point(0, 36)
        Me.img3.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        Me.img3.Name = "img3"
        Me.img3.PrintColCount = 1
        Me.img3.PrintEndPage = -1
        Me.img3.PrinterFileName = "C:\1.xps"
        Me.img3.PrinterName = Nothing
        Me.img3.PrintHorzAlign = Viscomsoft.Net.ImageViewer.ImageViewer.HorAlignType.Left
        Me.img3.PrintMarginX = 10
        Me.img3.PrintMarginY = 10
        Me.img3.PrintOutline = False
        Me.img3.PrintRowCount = 2
        Me.img3.PrintShowDialog = True
        Me.img3.PrintSpaceX = 10
        Me.img3.PrintSpaceY = 10
        Me.img3.PrintStartPage = -1
        Me.img3.PrintStretch = False
        Me.img3.PrintVertAlign = Viscomsoft.Net.ImageViewer.ImageViewer.VerAlignType.Top
        Me.img3.ShowImage = False
        Me.img3.ShowText = False
        Me.img3.Size = New System.Drawing.Size(537, 616)
        Me.img3.TabIndex = 2
        Me.img3.TIFCompression = Viscomsoft.Net.ImageViewer.ImageViewer.TiffMode.LZW
        Me.img3.View = Viscomsoft.Net.ImageViewer.ImageViewer.ViewStyle.AutoZoom
        Me.img3.ViewSize = 100
        Me.img3.Xdpi = 0
        Me.img3.Ydpi = 0
        '
        'frmImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 652)
        Me.Controls.Add(Me.img3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmImage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnZoom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnZoom150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnZoom200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRotate As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents img3 As Viscomsoft.Net.ImageViewer.ImageViewer
End Class
