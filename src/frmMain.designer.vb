Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.imgLBX2 = New Viscomsoft.Net.ImageViewer.ImageViewer()
        Me.imgLBX1 = New Viscomsoft.Net.ImageViewer.ImageViewer()
        Me.tabLbx = New System.Windows.Forms.TabControl()
        Me.tabLbxSearch = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLbxLowAmount = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLbxHighAmount = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtpLbxLowSearch = New System.Windows.Forms.DateTimePicker()
        Me.dtpLbxHighSearch = New System.Windows.Forms.DateTimePicker()
        Me.txtLbxLowCheck = New System.Windows.Forms.TextBox()
        Me.txtLbxHighCheck = New System.Windows.Forms.TextBox()
        Me.cboLbxAccounts = New System.Windows.Forms.ComboBox()
        Me.chkLbxDateSearch = New System.Windows.Forms.CheckBox()
        Me.chkCO = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnLbxClearCriteria = New System.Windows.Forms.Button()
        Me.btnLbxSearch = New System.Windows.Forms.Button()
        Me.tabLbxAdvSearch = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnLbxAdvClearCriteria = New System.Windows.Forms.Button()
        Me.btnLbxAdvSearch = New System.Windows.Forms.Button()
        Me.dgvLbxSearch = New System.Windows.Forms.DataGridView()
        Me.colFields = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colOperand = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colDataType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colFilter0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFilter1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabLbxResults = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvLbxItems = New System.Windows.Forms.DataGridView()
        Me.colLbxTransID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheck = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDocs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnLbxPrevTran = New System.Windows.Forms.Button()
        Me.btnLbxNextTran = New System.Windows.Forms.Button()
        Me.tabLbxDetail = New System.Windows.Forms.TabPage()
        Me.dgvLbxDetail = New System.Windows.Forms.DataGridView()
        Me.colDocType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Image_Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btnLbxPrevImage = New System.Windows.Forms.ToolStripButton()
        Me.btnLbxNextImage = New System.Windows.Forms.ToolStripButton()
        Me.btnLbxZoom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnLbxZoom50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxZoom100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxZoom150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxZoom200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLBXFitWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxFlip = New System.Windows.Forms.ToolStripButton()
        Me.btnLbxRotate = New System.Windows.Forms.ToolStripButton()
        Me.btnLbxCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnLbxPrint = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnLbxPrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxPrintBatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnLbxRegisterCD = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRegisterLockboxFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxExportCD = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxAdmin = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnLbxAddUsers = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxChangeSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxChangePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxUserGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLbxExit = New System.Windows.Forms.ToolStripButton()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.imgARP2 = New Viscomsoft.Net.ImageViewer.ImageViewer()
        Me.imgARP1 = New Viscomsoft.Net.ImageViewer.ImageViewer()
        Me.tabARP = New System.Windows.Forms.TabControl()
        Me.tabARPSearch = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtARPLowAmount = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtARPHighAmount = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.dtpARPLowSearch = New System.Windows.Forms.DateTimePicker()
        Me.dtpARPHighSearch = New System.Windows.Forms.DateTimePicker()
        Me.txtARPLowCheck = New System.Windows.Forms.TextBox()
        Me.txtARPHighCheck = New System.Windows.Forms.TextBox()
        Me.chkARPDateSearch = New System.Windows.Forms.CheckBox()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.cboARPAccounts = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnARPClearCriteria = New System.Windows.Forms.Button()
        Me.btnARPSearch = New System.Windows.Forms.Button()
        Me.tabARPAdvSearch = New System.Windows.Forms.TabPage()
        Me.dgvARPSearch = New System.Windows.Forms.DataGridView()
        Me.colARPFields = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnARPAdvClearCriteria = New System.Windows.Forms.Button()
        Me.btnARPAdvSearch = New System.Windows.Forms.Button()
        Me.cboAdvType = New System.Windows.Forms.ComboBox()
        Me.tabARPResults = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvARPItems = New System.Windows.Forms.DataGridView()
        Me.image_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnARPPrevTran = New System.Windows.Forms.Button()
        Me.btnARPNextTran = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnARPPrevImage = New System.Windows.Forms.ToolStripButton()
        Me.btnARPNextImage = New System.Windows.Forms.ToolStripButton()
        Me.btnARPZoom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnARPZoom50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPZoom100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPZoom150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPZoom200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPFitWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPFlip = New System.Windows.Forms.ToolStripButton()
        Me.btnARPRotate = New System.Windows.Forms.ToolStripButton()
        Me.btnARPCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnARPPrint = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnARPPrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPPrintBatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDisc = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnRegisterARPCD = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRegisterARPFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnExportARPCD = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPAdmin = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnARPAddUsers = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPChangeSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPChangePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPUserGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnARPExit = New System.Windows.Forms.ToolStripButton()
        Me.ss = New System.Windows.Forms.StatusStrip()
        Me.ssInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.ssLoggedIn = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.bgw = New System.ComponentModel.BackgroundWorker()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.bs = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.tabLbx.SuspendLayout()
        Me.tabLbxSearch.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tabLbxAdvSearch.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLbxSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLbxResults.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        CType(Me.dgvLbxItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLbxDetail.SuspendLayout()
        CType(Me.dgvLbxDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.tabARP.SuspendLayout()
        Me.tabARPSearch.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.tabARPAdvSearch.SuspendLayout()
        CType(Me.dgvARPSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tabARPResults.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        CType(Me.dgvARPItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ss.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ItemSize = New System.Drawing.Size(150, 21)
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1044, 530)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage2.Controls.Add(Me.SplitContainer3)
        Me.TabPage2.Controls.Add(Me.ToolStrip2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1036, 501)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Lockbox"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 56)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer6)
        Me.SplitContainer3.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer3.Panel1MinSize = 0
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.tabLbx)
        Me.SplitContainer3.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer3.Panel2MinSize = 0
        Me.SplitContainer3.Size = New System.Drawing.Size(1026, 438)
        Me.SplitContainer3.SplitterDistance = 273
        Me.SplitContainer3.TabIndex = 11
        '
        'SplitContainer6
        '
        Me.SplitContainer6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer6.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer6.Panel1.Controls.Add(Me.imgLBX2)
        Me.SplitContainer6.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer6.Panel1MinSize = 0
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.imgLBX1)
        Me.SplitContainer6.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer6.Panel2MinSize = 0
        Me.SplitContainer6.Size = New System.Drawing.Size(1020, 267)
        Me.SplitContainer6.SplitterDistance = 987
        Me.SplitContainer6.TabIndex = 15
        '
        'imgLBX2
        '
        Me.imgLBX2.AutoScroll = True
        Me.imgLBX2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.imgLBX2.BackColor = System.Drawing.SystemColors.Control
        Me.imgLBX2.BackgroundImage = My.Resources.Resources.obverex_2019
        Me.imgLBX2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgLBX2.BgColor = Nothing
        Me.imgLBX2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgLBX2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgLBX2.FileHeight = 0
        Me.imgLBX2.FileName = Nothing
        Me.imgLBX2.FileWith = 0
        Me.imgLBX2.IsLoadImage = False
        Me.imgLBX2.JPEGQuality = 100
        Me.imgLBX2.LicenseKey = "YOUR_LICENSE_KEY"
        Me.imgLBX2.Location = New System.Drawing.Point(3, 3)
        Me.imgLBX2.MouseTrackMode = CType(0, Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType)
        Me.imgLBX2.Name = "imgLBX2"
        Me.imgLBX2.PrintColCount = 1
        Me.imgLBX2.PrintEndPage = -1
        Me.imgLBX2.PrinterFileName = "C:\1.xps"
        Me.imgLBX2.PrinterName = Nothing
        Me.imgLBX2.PrintHorzAlign = 1
        Me.imgLBX2.PrintMarginX = 10
        Me.imgLBX2.PrintMarginY = 10
        Me.imgLBX2.PrintOutline = False
        Me.imgLBX2.PrintRowCount = 2
        Me.imgLBX2.PrintShowDialog = True
        Me.imgLBX2.PrintSpaceX = 10
        Me.imgLBX2.PrintSpaceY = 10
        Me.imgLBX2.PrintStartPage = -1
        Me.imgLBX2.PrintStretch = False
        Me.imgLBX2.PrintVertAlign = 1
        Me.imgLBX2.ShowImage = False
        Me.imgLBX2.ShowText = False
        Me.imgLBX2.Size = New System.Drawing.Size(977, 257)
        Me.imgLBX2.TabIndex = 1
        Me.imgLBX2.TIFCompression = 0
        Me.imgLBX2.View = 0
        Me.imgLBX2.ViewSize = 100
        Me.imgLBX2.Xdpi = 0
        Me.imgLBX2.Ydpi = 0
        '
        'imgLBX1
        '
        Me.imgLBX1.AutoScroll = True
        Me.imgLBX1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.imgLBX1.BackColor = System.Drawing.SystemColors.Control
        Me.imgLBX1.BackgroundImage = My.Resources.Resources.obverex_2019
        Me.imgLBX1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgLBX1.BgColor = Nothing
        Me.imgLBX1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgLBX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgLBX1.FileHeight = 0
        Me.imgLBX1.FileName = Nothing
        Me.imgLBX1.FileWith = 0
        Me.imgLBX1.IsLoadImage = False
        Me.imgLBX1.JPEGQuality = 100
        Me.imgLBX1.LicenseKey = "YOUR_LICENSE_KEY"
        Me.imgLBX1.Location = New System.Drawing.Point(3, 3)
        Me.imgLBX1.MouseTrackMode = CType(0, Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType)
        Me.imgLBX1.Name = "imgLBX1"
        Me.imgLBX1.PrintColCount = 1
        Me.imgLBX1.PrintEndPage = -1
        Me.imgLBX1.PrinterFileName = "C:\1.xps"
        Me.imgLBX1.PrinterName = Nothing
        Me.imgLBX1.PrintHorzAlign = 1
        Me.imgLBX1.PrintMarginX = 10
        Me.imgLBX1.PrintMarginY = 10
        Me.imgLBX1.PrintOutline = False
        Me.imgLBX1.PrintRowCount = 2
        Me.imgLBX1.PrintShowDialog = True
        Me.imgLBX1.PrintSpaceX = 10
        Me.imgLBX1.PrintSpaceY = 10
        Me.imgLBX1.PrintStartPage = -1
        Me.imgLBX1.PrintStretch = False
        Me.imgLBX1.PrintVertAlign = 1
        Me.imgLBX1.ShowImage = False
        Me.imgLBX1.ShowText = False
        Me.imgLBX1.Size = New System.Drawing.Size(19, 257)
        Me.imgLBX1.TabIndex = 1
        Me.imgLBX1.TIFCompression = 0
        Me.imgLBX1.View = 0
        Me.imgLBX1.ViewSize = 100
        Me.imgLBX1.Xdpi = 0
        Me.imgLBX1.Ydpi = 0
        '
        'tabLbx
        '
        Me.tabLbx.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabLbx.Controls.Add(Me.tabLbxSearch)
        Me.tabLbx.Controls.Add(Me.tabLbxAdvSearch)
        Me.tabLbx.Controls.Add(Me.tabLbxResults)
        Me.tabLbx.Controls.Add(Me.tabLbxDetail)
        Me.tabLbx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabLbx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabLbx.HotTrack = True
        Me.tabLbx.ItemSize = New System.Drawing.Size(120, 21)
        Me.tabLbx.Location = New System.Drawing.Point(3, 3)
        Me.tabLbx.Multiline = True
        Me.tabLbx.Name = "tabLbx"
        Me.tabLbx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabLbx.SelectedIndex = 0
        Me.tabLbx.Size = New System.Drawing.Size(1016, 151)
        Me.tabLbx.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabLbx.TabIndex = 0
        '
        'tabLbxSearch
        '
        Me.tabLbxSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabLbxSearch.Controls.Add(Me.TableLayoutPanel4)
        Me.tabLbxSearch.Controls.Add(Me.TableLayoutPanel3)
        Me.tabLbxSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.tabLbxSearch.Location = New System.Drawing.Point(4, 25)
        Me.tabLbxSearch.Name = "tabLbxSearch"
        Me.tabLbxSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLbxSearch.Size = New System.Drawing.Size(1008, 122)
        Me.tabLbxSearch.TabIndex = 2
        Me.tabLbxSearch.Text = "Search"
        Me.tabLbxSearch.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label7, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.txtLbxLowAmount, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.txtLbxHighAmount, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label8, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.dtpLbxLowSearch, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.dtpLbxHighSearch, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.txtLbxLowCheck, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.txtLbxHighCheck, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.cboLbxAccounts, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.chkLbxDateSearch, 3, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.chkCO, 3, 2)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.01869!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.1028!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.23364!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.29906!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.476635!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(998, 85)
        Me.TableLayoutPanel4.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(152, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(143, 12)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Low"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(60, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Date Processed:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLbxLowAmount
        '
        Me.txtLbxLowAmount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtLbxLowAmount.Location = New System.Drawing.Point(152, 15)
        Me.txtLbxLowAmount.Name = "txtLbxLowAmount"
        Me.txtLbxLowAmount.Size = New System.Drawing.Size(120, 21)
        Me.txtLbxLowAmount.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(66, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Check Number:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(66, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Check Amount:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLbxHighAmount
        '
        Me.txtLbxHighAmount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtLbxHighAmount.Location = New System.Drawing.Point(301, 15)
        Me.txtLbxHighAmount.Name = "txtLbxHighAmount"
        Me.txtLbxHighAmount.Size = New System.Drawing.Size(120, 21)
        Me.txtLbxHighAmount.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(301, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(143, 12)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "High"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpLbxLowSearch
        '
        Me.dtpLbxLowSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpLbxLowSearch.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpLbxLowSearch.Location = New System.Drawing.Point(152, 59)
        Me.dtpLbxLowSearch.Name = "dtpLbxLowSearch"
        Me.dtpLbxLowSearch.Size = New System.Drawing.Size(120, 21)
        Me.dtpLbxLowSearch.TabIndex = 10
        '
        'dtpLbxHighSearch
        '
        Me.dtpLbxHighSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpLbxHighSearch.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpLbxHighSearch.Location = New System.Drawing.Point(301, 59)
        Me.dtpLbxHighSearch.Name = "dtpLbxHighSearch"
        Me.dtpLbxHighSearch.Size = New System.Drawing.Size(120, 21)
        Me.dtpLbxHighSearch.TabIndex = 11
        '
        'txtLbxLowCheck
        '
        Me.txtLbxLowCheck.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtLbxLowCheck.Location = New System.Drawing.Point(152, 38)
        Me.txtLbxLowCheck.Name = "txtLbxLowCheck"
        Me.txtLbxLowCheck.Size = New System.Drawing.Size(120, 21)
        Me.txtLbxLowCheck.TabIndex = 12
        '
        'txtLbxHighCheck
        '
        Me.txtLbxHighCheck.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtLbxHighCheck.Location = New System.Drawing.Point(301, 38)
        Me.txtLbxHighCheck.Name = "txtLbxHighCheck"
        Me.txtLbxHighCheck.Size = New System.Drawing.Size(120, 21)
        Me.txtLbxHighCheck.TabIndex = 13
        '
        'cboLbxAccounts
        '
        Me.cboLbxAccounts.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboLbxAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLbxAccounts.FormattingEnabled = True
        Me.cboLbxAccounts.Items.AddRange(New Object() {"All Items", "Paid Items", "Deposited Items", "Full Deposits"})
        Me.cboLbxAccounts.Location = New System.Drawing.Point(450, 15)
        Me.cboLbxAccounts.Name = "cboLbxAccounts"
        Me.cboLbxAccounts.Size = New System.Drawing.Size(220, 21)
        Me.cboLbxAccounts.TabIndex = 17
        '
        'chkLbxDateSearch
        '
        Me.chkLbxDateSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkLbxDateSearch.AutoSize = True
        Me.chkLbxDateSearch.Location = New System.Drawing.Point(450, 59)
        Me.chkLbxDateSearch.Name = "chkLbxDateSearch"
        Me.chkLbxDateSearch.Size = New System.Drawing.Size(151, 15)
        Me.chkLbxDateSearch.TabIndex = 14
        Me.chkLbxDateSearch.Text = "Use Date Range in Search"
        Me.chkLbxDateSearch.UseVisualStyleBackColor = True
        '
        'chkCO
        '
        Me.chkCO.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkCO.AutoSize = True
        Me.chkCO.Location = New System.Drawing.Point(450, 38)
        Me.chkCO.Name = "chkCO"
        Me.chkCO.Size = New System.Drawing.Size(174, 15)
        Me.chkCO.TabIndex = 18
        Me.chkCO.Text = "Retrieve Correspondence Only"
        Me.chkCO.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnLbxClearCriteria, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnLbxSearch, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 88)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(998, 27)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'btnLbxClearCriteria
        '
        Me.btnLbxClearCriteria.BackColor = System.Drawing.Color.LightSalmon
        Me.btnLbxClearCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLbxClearCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLbxClearCriteria.FlatAppearance.BorderSize = 0
        Me.btnLbxClearCriteria.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnLbxClearCriteria.Location = New System.Drawing.Point(502, 3)
        Me.btnLbxClearCriteria.Name = "btnLbxClearCriteria"
        Me.btnLbxClearCriteria.Size = New System.Drawing.Size(493, 21)
        Me.btnLbxClearCriteria.TabIndex = 1
        Me.btnLbxClearCriteria.Text = "Clear Search Criteria"
        Me.btnLbxClearCriteria.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnLbxClearCriteria, "Search")
        Me.btnLbxClearCriteria.UseVisualStyleBackColor = False
        '
        'btnLbxSearch
        '
        Me.btnLbxSearch.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnLbxSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLbxSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLbxSearch.FlatAppearance.BorderSize = 0
        Me.btnLbxSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnLbxSearch.Location = New System.Drawing.Point(3, 3)
        Me.btnLbxSearch.Name = "btnLbxSearch"
        Me.btnLbxSearch.Size = New System.Drawing.Size(493, 21)
        Me.btnLbxSearch.TabIndex = 0
        Me.btnLbxSearch.Text = "Find Items"
        Me.btnLbxSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnLbxSearch, "Search")
        Me.btnLbxSearch.UseVisualStyleBackColor = False
        '
        'tabLbxAdvSearch
        '
        Me.tabLbxAdvSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabLbxAdvSearch.Controls.Add(Me.TableLayoutPanel1)
        Me.tabLbxAdvSearch.Controls.Add(Me.dgvLbxSearch)
        Me.tabLbxAdvSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.tabLbxAdvSearch.Location = New System.Drawing.Point(4, 25)
        Me.tabLbxAdvSearch.Name = "tabLbxAdvSearch"
        Me.tabLbxAdvSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLbxAdvSearch.Size = New System.Drawing.Size(1008, 122)
        Me.tabLbxAdvSearch.TabIndex = 1
        Me.tabLbxAdvSearch.Text = "Advanced"
        Me.tabLbxAdvSearch.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnLbxAdvClearCriteria, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnLbxAdvSearch, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 88)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(998, 27)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'btnLbxAdvClearCriteria
        '
        Me.btnLbxAdvClearCriteria.BackColor = System.Drawing.Color.LightSalmon
        Me.btnLbxAdvClearCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLbxAdvClearCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLbxAdvClearCriteria.FlatAppearance.BorderSize = 0
        Me.btnLbxAdvClearCriteria.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnLbxAdvClearCriteria.Location = New System.Drawing.Point(502, 3)
        Me.btnLbxAdvClearCriteria.Name = "btnLbxAdvClearCriteria"
        Me.btnLbxAdvClearCriteria.Size = New System.Drawing.Size(493, 21)
        Me.btnLbxAdvClearCriteria.TabIndex = 1
        Me.btnLbxAdvClearCriteria.Text = "Clear Search Criteria"
        Me.btnLbxAdvClearCriteria.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnLbxAdvClearCriteria, "Search")
        Me.btnLbxAdvClearCriteria.UseVisualStyleBackColor = False
        '
        'btnLbxAdvSearch
        '
        Me.btnLbxAdvSearch.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnLbxAdvSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLbxAdvSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLbxAdvSearch.FlatAppearance.BorderSize = 0
        Me.btnLbxAdvSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnLbxAdvSearch.Location = New System.Drawing.Point(3, 3)
        Me.btnLbxAdvSearch.Name = "btnLbxAdvSearch"
        Me.btnLbxAdvSearch.Size = New System.Drawing.Size(493, 21)
        Me.btnLbxAdvSearch.TabIndex = 0
        Me.btnLbxAdvSearch.Text = "Find Items"
        Me.btnLbxAdvSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnLbxAdvSearch, "Search")
        Me.btnLbxAdvSearch.UseVisualStyleBackColor = False
        '
        'dgvLbxSearch
        '
        Me.dgvLbxSearch.AllowUserToAddRows = False
        Me.dgvLbxSearch.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.dgvLbxSearch.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLbxSearch.BackgroundColor = System.Drawing.SystemColors.Info
        Me.dgvLbxSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLbxSearch.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.dgvLbxSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLbxSearch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFields, Me.colOperand, Me.colDataType, Me.colFilter0, Me.colFilter1})
        Me.dgvLbxSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLbxSearch.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvLbxSearch.GridColor = System.Drawing.Color.Navy
        Me.dgvLbxSearch.Location = New System.Drawing.Point(3, 3)
        Me.dgvLbxSearch.Name = "dgvLbxSearch"
        Me.dgvLbxSearch.RowHeadersWidth = 20
        Me.dgvLbxSearch.Size = New System.Drawing.Size(998, 112)
        Me.dgvLbxSearch.TabIndex = 3
        '
        'colFields
        '
        Me.colFields.DisplayStyleForCurrentCellOnly = True
        Me.colFields.HeaderText = "Search Item"
        Me.colFields.Name = "colFields"
        Me.colFields.Width = 150
        '
        'colOperand
        '
        Me.colOperand.HeaderText = "Operand"
        Me.colOperand.Items.AddRange(New Object() {"=", "<>", ">", "<", "Like", "Between"})
        Me.colOperand.Name = "colOperand"
        '
        'colDataType
        '
        Me.colDataType.HeaderText = "Search Type"
        Me.colDataType.Items.AddRange(New Object() {"Text", "Numeric", "Date"})
        Me.colDataType.Name = "colDataType"
        Me.colDataType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colFilter0
        '
        Me.colFilter0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colFilter0.DefaultCellStyle = DataGridViewCellStyle2
        Me.colFilter0.HeaderText = "Filter"
        Me.colFilter0.Name = "colFilter0"
        Me.colFilter0.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colFilter0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colFilter1
        '
        Me.colFilter1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFilter1.HeaderText = "Or"
        Me.colFilter1.Name = "colFilter1"
        Me.colFilter1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colFilter1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tabLbxResults
        '
        Me.tabLbxResults.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabLbxResults.Controls.Add(Me.TableLayoutPanel9)
        Me.tabLbxResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.tabLbxResults.Location = New System.Drawing.Point(4, 25)
        Me.tabLbxResults.Name = "tabLbxResults"
        Me.tabLbxResults.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLbxResults.Size = New System.Drawing.Size(1008, 122)
        Me.tabLbxResults.TabIndex = 0
        Me.tabLbxResults.Text = "Results"
        Me.tabLbxResults.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 2
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 96.35156!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 3.648432!))
        Me.TableLayoutPanel9.Controls.Add(Me.dgvLbxItems, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.btnLbxPrevTran, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.btnLbxNextTran, 1, 1)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 2
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(998, 112)
        Me.TableLayoutPanel9.TabIndex = 0
        '
        'dgvLbxItems
        '
        Me.dgvLbxItems.AllowUserToAddRows = False
        Me.dgvLbxItems.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Beige
        Me.dgvLbxItems.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLbxItems.BackgroundColor = System.Drawing.SystemColors.Info
        Me.dgvLbxItems.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLbxItems.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLbxItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLbxItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLbxItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLbxTransID, Me.DataGridViewTextBoxColumn8, Me.colCheck, Me.colDocs})
        Me.dgvLbxItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgvLbxItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLbxItems.GridColor = System.Drawing.Color.Navy
        Me.dgvLbxItems.Location = New System.Drawing.Point(3, 3)
        Me.dgvLbxItems.MultiSelect = False
        Me.dgvLbxItems.Name = "dgvLbxItems"
        Me.dgvLbxItems.ReadOnly = True
        Me.dgvLbxItems.RowHeadersWidth = 20
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLbxItems.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.TableLayoutPanel9.SetRowSpan(Me.dgvLbxItems, 2)
        Me.dgvLbxItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLbxItems.ShowCellToolTips = False
        Me.dgvLbxItems.ShowEditingIcon = False
        Me.dgvLbxItems.Size = New System.Drawing.Size(955, 106)
        Me.dgvLbxItems.TabIndex = 2
        '
        'colLbxTransID
        '
        Me.colLbxTransID.HeaderText = "trans_id"
        Me.colLbxTransID.Name = "colLbxTransID"
        Me.colLbxTransID.ReadOnly = True
        Me.colLbxTransID.Visible = False
        Me.colLbxTransID.Width = 52
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn8.HeaderText = "CD"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 46
        '
        'colCheck
        '
        Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colCheck.HeaderText = "Checks"
        Me.colCheck.Name = "colCheck"
        Me.colCheck.ReadOnly = True
        Me.colCheck.Width = 66
        '
        'colDocs
        '
        Me.colDocs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colDocs.HeaderText = "Docs"
        Me.colDocs.Name = "colDocs"
        Me.colDocs.ReadOnly = True
        Me.colDocs.Width = 55
        '
        'btnLbxPrevTran
        '
        Me.btnLbxPrevTran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLbxPrevTran.FlatAppearance.BorderSize = 0
        Me.btnLbxPrevTran.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLbxPrevTran.Image = My.Resources.Resources.Up16
        Me.btnLbxPrevTran.Location = New System.Drawing.Point(964, 3)
        Me.btnLbxPrevTran.Name = "btnLbxPrevTran"
        Me.btnLbxPrevTran.Size = New System.Drawing.Size(31, 50)
        Me.btnLbxPrevTran.TabIndex = 3
        Me.btnLbxPrevTran.UseVisualStyleBackColor = True
        '
        'btnLbxNextTran
        '
        Me.btnLbxNextTran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLbxNextTran.FlatAppearance.BorderSize = 0
        Me.btnLbxNextTran.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLbxNextTran.Image = My.Resources.Resources.Down16
        Me.btnLbxNextTran.Location = New System.Drawing.Point(964, 59)
        Me.btnLbxNextTran.Name = "btnLbxNextTran"
        Me.btnLbxNextTran.Size = New System.Drawing.Size(31, 50)
        Me.btnLbxNextTran.TabIndex = 4
        Me.btnLbxNextTran.UseVisualStyleBackColor = True
        '
        'tabLbxDetail
        '
        Me.tabLbxDetail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabLbxDetail.Controls.Add(Me.dgvLbxDetail)
        Me.tabLbxDetail.Location = New System.Drawing.Point(4, 25)
        Me.tabLbxDetail.Name = "tabLbxDetail"
        Me.tabLbxDetail.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLbxDetail.Size = New System.Drawing.Size(1008, 122)
        Me.tabLbxDetail.TabIndex = 3
        Me.tabLbxDetail.Text = "Transaction Detail"
        Me.tabLbxDetail.UseVisualStyleBackColor = True
        '
        'dgvLbxDetail
        '
        Me.dgvLbxDetail.AllowUserToAddRows = False
        Me.dgvLbxDetail.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Beige
        Me.dgvLbxDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvLbxDetail.BackgroundColor = System.Drawing.SystemColors.Info
        Me.dgvLbxDetail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLbxDetail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLbxDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvLbxDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLbxDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDocType, Me.Image_Index})
        Me.dgvLbxDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgvLbxDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLbxDetail.GridColor = System.Drawing.Color.Navy
        Me.dgvLbxDetail.Location = New System.Drawing.Point(3, 3)
        Me.dgvLbxDetail.MultiSelect = False
        Me.dgvLbxDetail.Name = "dgvLbxDetail"
        Me.dgvLbxDetail.ReadOnly = True
        Me.dgvLbxDetail.RowHeadersWidth = 20
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLbxDetail.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvLbxDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLbxDetail.ShowCellToolTips = False
        Me.dgvLbxDetail.ShowEditingIcon = False
        Me.dgvLbxDetail.Size = New System.Drawing.Size(998, 112)
        Me.dgvLbxDetail.TabIndex = 2
        '
        'colDocType
        '
        Me.colDocType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colDocType.HeaderText = "Item Type"
        Me.colDocType.Name = "colDocType"
        Me.colDocType.ReadOnly = True
        Me.colDocType.Width = 81
        '
        'Image_Index
        '
        Me.Image_Index.HeaderText = "Doc Number"
        Me.Image_Index.Name = "Image_Index"
        Me.Image_Index.ReadOnly = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLbxPrevImage, Me.btnLbxNextImage, Me.btnLbxZoom, Me.btnLbxFlip, Me.btnLbxRotate, Me.btnLbxCopy, Me.btnLbxPrint, Me.ToolStripDropDownButton3, Me.btnLbxAdmin, Me.btnLbxExit})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1026, 53)
        Me.ToolStrip2.TabIndex = 10
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'btnLbxPrevImage
        '
        Me.btnLbxPrevImage.AutoSize = False
        Me.btnLbxPrevImage.Enabled = False
        Me.btnLbxPrevImage.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnLbxPrevImage.Image = My.Resources.Resources.Back24
        Me.btnLbxPrevImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxPrevImage.Name = "btnLbxPrevImage"
        Me.btnLbxPrevImage.Size = New System.Drawing.Size(100, 50)
        Me.btnLbxPrevImage.Text = "Previous Image"
        Me.btnLbxPrevImage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxNextImage
        '
        Me.btnLbxNextImage.AutoSize = False
        Me.btnLbxNextImage.Enabled = False
        Me.btnLbxNextImage.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnLbxNextImage.Image = My.Resources.Resources.Forward24
        Me.btnLbxNextImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxNextImage.Name = "btnLbxNextImage"
        Me.btnLbxNextImage.Size = New System.Drawing.Size(100, 50)
        Me.btnLbxNextImage.Text = "Next Image"
        Me.btnLbxNextImage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxZoom
        '
        Me.btnLbxZoom.AutoSize = False
        Me.btnLbxZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLbxZoom50, Me.btnLbxZoom100, Me.btnLbxZoom150, Me.btnLbxZoom200, Me.btnLBXFitWidth})
        Me.btnLbxZoom.Enabled = False
        Me.btnLbxZoom.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnLbxZoom.Image = My.Resources.Resources.Search24
        Me.btnLbxZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxZoom.Name = "btnLbxZoom"
        Me.btnLbxZoom.Size = New System.Drawing.Size(85, 50)
        Me.btnLbxZoom.Text = "Zoom"
        Me.btnLbxZoom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxZoom50
        '
        Me.btnLbxZoom50.Name = "btnLbxZoom50"
        Me.btnLbxZoom50.Size = New System.Drawing.Size(122, 22)
        Me.btnLbxZoom50.Text = "50 %"
        '
        'btnLbxZoom100
        '
        Me.btnLbxZoom100.Name = "btnLbxZoom100"
        Me.btnLbxZoom100.Size = New System.Drawing.Size(122, 22)
        Me.btnLbxZoom100.Text = "100 %"
        '
        'btnLbxZoom150
        '
        Me.btnLbxZoom150.Name = "btnLbxZoom150"
        Me.btnLbxZoom150.Size = New System.Drawing.Size(122, 22)
        Me.btnLbxZoom150.Text = "150 %"
        '
        'btnLbxZoom200
        '
        Me.btnLbxZoom200.Name = "btnLbxZoom200"
        Me.btnLbxZoom200.Size = New System.Drawing.Size(122, 22)
        Me.btnLbxZoom200.Text = "200 %"
        '
        'btnLBXFitWidth
        '
        Me.btnLBXFitWidth.Name = "btnLBXFitWidth"
        Me.btnLBXFitWidth.Size = New System.Drawing.Size(122, 22)
        Me.btnLBXFitWidth.Text = "Fit Width"
        '
        'btnLbxFlip
        '
        Me.btnLbxFlip.AutoSize = False
        Me.btnLbxFlip.Enabled = False
        Me.btnLbxFlip.Image = My.Resources.Resources.Refresh24
        Me.btnLbxFlip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxFlip.Name = "btnLbxFlip"
        Me.btnLbxFlip.Size = New System.Drawing.Size(85, 50)
        Me.btnLbxFlip.Text = "Flip Over"
        Me.btnLbxFlip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxRotate
        '
        Me.btnLbxRotate.AutoSize = False
        Me.btnLbxRotate.Enabled = False
        Me.btnLbxRotate.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnLbxRotate.Image = My.Resources.Resources.Redo24
        Me.btnLbxRotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxRotate.Name = "btnLbxRotate"
        Me.btnLbxRotate.Size = New System.Drawing.Size(85, 50)
        Me.btnLbxRotate.Text = "Rotate"
        Me.btnLbxRotate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxCopy
        '
        Me.btnLbxCopy.AutoSize = False
        Me.btnLbxCopy.Enabled = False
        Me.btnLbxCopy.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnLbxCopy.Image = My.Resources.Resources.Copy24
        Me.btnLbxCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxCopy.Name = "btnLbxCopy"
        Me.btnLbxCopy.Size = New System.Drawing.Size(85, 50)
        Me.btnLbxCopy.Text = "Copy"
        Me.btnLbxCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLbxCopy.Visible = False
        '
        'btnLbxPrint
        '
        Me.btnLbxPrint.AutoSize = False
        Me.btnLbxPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLbxPrintItem, Me.btnLbxPrintBatch})
        Me.btnLbxPrint.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnLbxPrint.Image = My.Resources.Resources.Print24
        Me.btnLbxPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxPrint.Name = "btnLbxPrint"
        Me.btnLbxPrint.Size = New System.Drawing.Size(85, 50)
        Me.btnLbxPrint.Text = "Print"
        Me.btnLbxPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxPrintItem
        '
        Me.btnLbxPrintItem.Enabled = False
        Me.btnLbxPrintItem.Name = "btnLbxPrintItem"
        Me.btnLbxPrintItem.Size = New System.Drawing.Size(178, 22)
        Me.btnLbxPrintItem.Text = "Print Selected Item"
        '
        'btnLbxPrintBatch
        '
        Me.btnLbxPrintBatch.Name = "btnLbxPrintBatch"
        Me.btnLbxPrintBatch.Size = New System.Drawing.Size(178, 22)
        Me.btnLbxPrintBatch.Text = "Print Multiple Items"
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.AutoSize = False
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLbxRegisterCD, Me.btnRegisterLockboxFile, Me.btnLbxExportCD})
        Me.ToolStripDropDownButton3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolStripDropDownButton3.Image = My.Resources.Resources.disc_24
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        Me.ToolStripDropDownButton3.Size = New System.Drawing.Size(85, 50)
        Me.ToolStripDropDownButton3.Text = "Media"
        Me.ToolStripDropDownButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxRegisterCD
        '
        Me.btnLbxRegisterCD.Name = "btnLbxRegisterCD"
        Me.btnLbxRegisterCD.Size = New System.Drawing.Size(241, 22)
        Me.btnLbxRegisterCD.Text = "Add Data To Database From CD"
        '
        'btnRegisterLockboxFile
        '
        Me.btnRegisterLockboxFile.Name = "btnRegisterLockboxFile"
        Me.btnRegisterLockboxFile.Size = New System.Drawing.Size(241, 22)
        Me.btnRegisterLockboxFile.Text = "Add Data To Database From File"
        '
        'btnLbxExportCD
        '
        Me.btnLbxExportCD.Name = "btnLbxExportCD"
        Me.btnLbxExportCD.Size = New System.Drawing.Size(241, 22)
        Me.btnLbxExportCD.Text = "Export Data"
        '
        'btnLbxAdmin
        '
        Me.btnLbxAdmin.AutoSize = False
        Me.btnLbxAdmin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLbxAddUsers, Me.btnLbxChangeSettings, Me.btnLbxChangePassword, Me.btnLbxUserGuide})
        Me.btnLbxAdmin.Image = My.Resources.Resources.users
        Me.btnLbxAdmin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxAdmin.Name = "btnLbxAdmin"
        Me.btnLbxAdmin.Size = New System.Drawing.Size(110, 50)
        Me.btnLbxAdmin.Text = "Administration"
        Me.btnLbxAdmin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLbxAddUsers
        '
        Me.btnLbxAddUsers.Name = "btnLbxAddUsers"
        Me.btnLbxAddUsers.Size = New System.Drawing.Size(168, 22)
        Me.btnLbxAddUsers.Text = "Add Users"
        '
        'btnLbxChangeSettings
        '
        Me.btnLbxChangeSettings.Name = "btnLbxChangeSettings"
        Me.btnLbxChangeSettings.Size = New System.Drawing.Size(168, 22)
        Me.btnLbxChangeSettings.Text = "Change Settings"
        '
        'btnLbxChangePassword
        '
        Me.btnLbxChangePassword.Name = "btnLbxChangePassword"
        Me.btnLbxChangePassword.Size = New System.Drawing.Size(168, 22)
        Me.btnLbxChangePassword.Text = "Change Password"
        '
        'btnLbxUserGuide
        '
        Me.btnLbxUserGuide.Name = "btnLbxUserGuide"
        Me.btnLbxUserGuide.Size = New System.Drawing.Size(168, 22)
        Me.btnLbxUserGuide.Text = "User Guide"
        '
        'btnLbxExit
        '
        Me.btnLbxExit.AutoSize = False
        Me.btnLbxExit.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnLbxExit.Image = My.Resources.Resources.Exit24
        Me.btnLbxExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLbxExit.Name = "btnLbxExit"
        Me.btnLbxExit.Size = New System.Drawing.Size(100, 50)
        Me.btnLbxExit.Text = "Exit"
        Me.btnLbxExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Controls.Add(Me.ToolStrip1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1036, 501)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Checking Account (DDA)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 56)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabARP)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(1026, 438)
        Me.SplitContainer1.SplitterDistance = 276
        Me.SplitContainer1.TabIndex = 10
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Panel1.Controls.Add(Me.imgARP2)
        Me.SplitContainer2.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer2.Panel1MinSize = 0
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.imgARP1)
        Me.SplitContainer2.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer2.Panel2MinSize = 0
        Me.SplitContainer2.Size = New System.Drawing.Size(1020, 270)
        Me.SplitContainer2.SplitterDistance = 991
        Me.SplitContainer2.TabIndex = 14
        '
        'imgARP2
        '
        Me.imgARP2.AutoScroll = True
        Me.imgARP2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.imgARP2.BackColor = System.Drawing.SystemColors.Control
        Me.imgARP2.BackgroundImage = My.Resources.Resources.obverex_2019
        Me.imgARP2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgARP2.BgColor = Nothing
        Me.imgARP2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgARP2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgARP2.FileHeight = 0
        Me.imgARP2.FileName = Nothing
        Me.imgARP2.FileWith = 0
        Me.imgARP2.IsLoadImage = False
        Me.imgARP2.JPEGQuality = 100
        Me.imgARP2.LicenseKey = "YOUR_LICENSE_KEY"
        Me.imgARP2.Location = New System.Drawing.Point(3, 3)
        Me.imgARP2.MouseTrackMode = CType(0, Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType)
        Me.imgARP2.Name = "imgARP2"
        Me.imgARP2.PrintColCount = 1
        Me.imgARP2.PrintEndPage = -1
        Me.imgARP2.PrinterFileName = "C:\1.xps"
        Me.imgARP2.PrinterName = Nothing
        Me.imgARP2.PrintHorzAlign = 1
        Me.imgARP2.PrintMarginX = 10
        Me.imgARP2.PrintMarginY = 10
        Me.imgARP2.PrintOutline = False
        Me.imgARP2.PrintRowCount = 2
        Me.imgARP2.PrintShowDialog = True
        Me.imgARP2.PrintSpaceX = 10
        Me.imgARP2.PrintSpaceY = 10
        Me.imgARP2.PrintStartPage = -1
        Me.imgARP2.PrintStretch = False
        Me.imgARP2.PrintVertAlign = 1
        Me.imgARP2.ShowImage = False
        Me.imgARP2.ShowText = False
        Me.imgARP2.Size = New System.Drawing.Size(981, 260)
        Me.imgARP2.TabIndex = 1
        Me.imgARP2.TIFCompression = 0
        Me.imgARP2.View = 0
        Me.imgARP2.ViewSize = 100
        Me.imgARP2.Xdpi = 0
        Me.imgARP2.Ydpi = 0
        '
        'imgARP1
        '
        Me.imgARP1.AutoScroll = True
        Me.imgARP1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.imgARP1.BackColor = System.Drawing.SystemColors.Control
        Me.imgARP1.BackgroundImage = My.Resources.Resources.obverex_2019
        Me.imgARP1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgARP1.BgColor = Nothing
        Me.imgARP1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgARP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgARP1.FileHeight = 0
        Me.imgARP1.FileName = Nothing
        Me.imgARP1.FileWith = 0
        Me.imgARP1.IsLoadImage = False
        Me.imgARP1.JPEGQuality = 100
        Me.imgARP1.LicenseKey = "YOUR_LICENSE_KEY"
        Me.imgARP1.Location = New System.Drawing.Point(3, 3)
        Me.imgARP1.MouseTrackMode = CType(0, Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType)
        Me.imgARP1.Name = "imgARP1"
        Me.imgARP1.PrintColCount = 1
        Me.imgARP1.PrintEndPage = -1
        Me.imgARP1.PrinterFileName = "C:\1.xps"
        Me.imgARP1.PrinterName = Nothing
        Me.imgARP1.PrintHorzAlign = 1
        Me.imgARP1.PrintMarginX = 10
        Me.imgARP1.PrintMarginY = 10
        Me.imgARP1.PrintOutline = False
        Me.imgARP1.PrintRowCount = 2
        Me.imgARP1.PrintShowDialog = True
        Me.imgARP1.PrintSpaceX = 10
        Me.imgARP1.PrintSpaceY = 10
        Me.imgARP1.PrintStartPage = -1
        Me.imgARP1.PrintStretch = False
        Me.imgARP1.PrintVertAlign = 1
        Me.imgARP1.ShowImage = False
        Me.imgARP1.ShowText = False
        Me.imgARP1.Size = New System.Drawing.Size(15, 260)
        Me.imgARP1.TabIndex = 1
        Me.imgARP1.TIFCompression = 0
        Me.imgARP1.View = 0
        Me.imgARP1.ViewSize = 100
        Me.imgARP1.Xdpi = 0
        Me.imgARP1.Ydpi = 0
        '
        'tabARP
        '
        Me.tabARP.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabARP.Controls.Add(Me.tabARPSearch)
        Me.tabARP.Controls.Add(Me.tabARPAdvSearch)
        Me.tabARP.Controls.Add(Me.tabARPResults)
        Me.tabARP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabARP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabARP.ItemSize = New System.Drawing.Size(120, 21)
        Me.tabARP.Location = New System.Drawing.Point(3, 3)
        Me.tabARP.Multiline = True
        Me.tabARP.Name = "tabARP"
        Me.tabARP.SelectedIndex = 0
        Me.tabARP.Size = New System.Drawing.Size(1016, 148)
        Me.tabARP.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabARP.TabIndex = 0
        '
        'tabARPSearch
        '
        Me.tabARPSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabARPSearch.Controls.Add(Me.TableLayoutPanel7)
        Me.tabARPSearch.Controls.Add(Me.TableLayoutPanel6)
        Me.tabARPSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.tabARPSearch.Location = New System.Drawing.Point(4, 25)
        Me.tabARPSearch.Name = "tabARPSearch"
        Me.tabARPSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.tabARPSearch.Size = New System.Drawing.Size(1008, 119)
        Me.tabARPSearch.TabIndex = 2
        Me.tabARPSearch.Text = "Search"
        Me.tabARPSearch.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 4
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.Label11, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label12, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.txtARPLowAmount, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label13, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label14, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.txtARPHighAmount, 2, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label15, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.dtpARPLowSearch, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.dtpARPHighSearch, 2, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.txtARPLowCheck, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.txtARPHighCheck, 2, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.chkARPDateSearch, 3, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.cboType, 3, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.cboARPAccounts, 3, 1)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 5
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.56311!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.24272!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 26.21359!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.27184!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(998, 82)
        Me.TableLayoutPanel7.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(152, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(143, 12)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Low"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(60, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Date Processed:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtARPLowAmount
        '
        Me.txtARPLowAmount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtARPLowAmount.Location = New System.Drawing.Point(152, 15)
        Me.txtARPLowAmount.Name = "txtARPLowAmount"
        Me.txtARPLowAmount.Size = New System.Drawing.Size(120, 21)
        Me.txtARPLowAmount.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(66, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Check Number:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(98, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Amount:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtARPHighAmount
        '
        Me.txtARPHighAmount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtARPHighAmount.Location = New System.Drawing.Point(301, 15)
        Me.txtARPHighAmount.Name = "txtARPHighAmount"
        Me.txtARPHighAmount.Size = New System.Drawing.Size(120, 21)
        Me.txtARPHighAmount.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(301, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(143, 12)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "High"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'dtpARPLowSearch
        '
        Me.dtpARPLowSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpARPLowSearch.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpARPLowSearch.Location = New System.Drawing.Point(152, 56)
        Me.dtpARPLowSearch.Name = "dtpARPLowSearch"
        Me.dtpARPLowSearch.Size = New System.Drawing.Size(120, 21)
        Me.dtpARPLowSearch.TabIndex = 10
        '
        'dtpARPHighSearch
        '
        Me.dtpARPHighSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpARPHighSearch.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpARPHighSearch.Location = New System.Drawing.Point(301, 56)
        Me.dtpARPHighSearch.Name = "dtpARPHighSearch"
        Me.dtpARPHighSearch.Size = New System.Drawing.Size(120, 21)
        Me.dtpARPHighSearch.TabIndex = 11
        '
        'txtARPLowCheck
        '
        Me.txtARPLowCheck.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtARPLowCheck.Location = New System.Drawing.Point(152, 35)
        Me.txtARPLowCheck.Name = "txtARPLowCheck"
        Me.txtARPLowCheck.Size = New System.Drawing.Size(120, 21)
        Me.txtARPLowCheck.TabIndex = 12
        '
        'txtARPHighCheck
        '
        Me.txtARPHighCheck.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtARPHighCheck.Location = New System.Drawing.Point(301, 35)
        Me.txtARPHighCheck.Name = "txtARPHighCheck"
        Me.txtARPHighCheck.Size = New System.Drawing.Size(120, 21)
        Me.txtARPHighCheck.TabIndex = 13
        '
        'chkARPDateSearch
        '
        Me.chkARPDateSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkARPDateSearch.AutoSize = True
        Me.chkARPDateSearch.Location = New System.Drawing.Point(450, 56)
        Me.chkARPDateSearch.Name = "chkARPDateSearch"
        Me.chkARPDateSearch.Size = New System.Drawing.Size(151, 14)
        Me.chkARPDateSearch.TabIndex = 14
        Me.chkARPDateSearch.Text = "Use Date Range in Search"
        Me.chkARPDateSearch.UseVisualStyleBackColor = True
        '
        'cboType
        '
        Me.cboType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Items.AddRange(New Object() {"All Items", "Paid Items", "Deposited Items", "Full Deposits"})
        Me.cboType.Location = New System.Drawing.Point(450, 35)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(220, 21)
        Me.cboType.TabIndex = 15
        '
        'cboARPAccounts
        '
        Me.cboARPAccounts.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboARPAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboARPAccounts.FormattingEnabled = True
        Me.cboARPAccounts.Items.AddRange(New Object() {"All Items", "Paid Items", "Deposited Items", "Full Deposits"})
        Me.cboARPAccounts.Location = New System.Drawing.Point(450, 15)
        Me.cboARPAccounts.Name = "cboARPAccounts"
        Me.cboARPAccounts.Size = New System.Drawing.Size(220, 21)
        Me.cboARPAccounts.TabIndex = 16
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.btnARPClearCriteria, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.btnARPSearch, 0, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 85)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(998, 27)
        Me.TableLayoutPanel6.TabIndex = 4
        '
        'btnARPClearCriteria
        '
        Me.btnARPClearCriteria.BackColor = System.Drawing.Color.LightSalmon
        Me.btnARPClearCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnARPClearCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnARPClearCriteria.FlatAppearance.BorderSize = 0
        Me.btnARPClearCriteria.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnARPClearCriteria.Location = New System.Drawing.Point(502, 3)
        Me.btnARPClearCriteria.Name = "btnARPClearCriteria"
        Me.btnARPClearCriteria.Size = New System.Drawing.Size(493, 21)
        Me.btnARPClearCriteria.TabIndex = 1
        Me.btnARPClearCriteria.Text = "Clear Search Criteria"
        Me.btnARPClearCriteria.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnARPClearCriteria, "Search")
        Me.btnARPClearCriteria.UseVisualStyleBackColor = False
        '
        'btnARPSearch
        '
        Me.btnARPSearch.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnARPSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnARPSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnARPSearch.FlatAppearance.BorderSize = 0
        Me.btnARPSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnARPSearch.Location = New System.Drawing.Point(3, 3)
        Me.btnARPSearch.Name = "btnARPSearch"
        Me.btnARPSearch.Size = New System.Drawing.Size(493, 21)
        Me.btnARPSearch.TabIndex = 0
        Me.btnARPSearch.Text = "Find Items"
        Me.btnARPSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnARPSearch, "Search")
        Me.btnARPSearch.UseVisualStyleBackColor = False
        '
        'tabARPAdvSearch
        '
        Me.tabARPAdvSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabARPAdvSearch.Controls.Add(Me.dgvARPSearch)
        Me.tabARPAdvSearch.Controls.Add(Me.TableLayoutPanel2)
        Me.tabARPAdvSearch.Location = New System.Drawing.Point(4, 25)
        Me.tabARPAdvSearch.Name = "tabARPAdvSearch"
        Me.tabARPAdvSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.tabARPAdvSearch.Size = New System.Drawing.Size(1008, 119)
        Me.tabARPAdvSearch.TabIndex = 1
        Me.tabARPAdvSearch.Text = "Advanced"
        Me.tabARPAdvSearch.UseVisualStyleBackColor = True
        '
        'dgvARPSearch
        '
        Me.dgvARPSearch.AllowUserToAddRows = False
        Me.dgvARPSearch.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Beige
        Me.dgvARPSearch.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvARPSearch.BackgroundColor = System.Drawing.SystemColors.Info
        Me.dgvARPSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvARPSearch.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.dgvARPSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvARPSearch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colARPFields, Me.DataGridViewComboBoxColumn2, Me.DataGridViewComboBoxColumn3, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.dgvARPSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvARPSearch.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvARPSearch.GridColor = System.Drawing.Color.Navy
        Me.dgvARPSearch.Location = New System.Drawing.Point(3, 3)
        Me.dgvARPSearch.Name = "dgvARPSearch"
        Me.dgvARPSearch.RowHeadersWidth = 20
        Me.dgvARPSearch.Size = New System.Drawing.Size(998, 53)
        Me.dgvARPSearch.TabIndex = 7
        '
        'colARPFields
        '
        Me.colARPFields.DisplayStyleForCurrentCellOnly = True
        Me.colARPFields.HeaderText = "Search Item"
        Me.colARPFields.Name = "colARPFields"
        Me.colARPFields.Width = 150
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.HeaderText = "Operand"
        Me.DataGridViewComboBoxColumn2.Items.AddRange(New Object() {"=", "<>", ">", "<", "Like", "Between"})
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        '
        'DataGridViewComboBoxColumn3
        '
        Me.DataGridViewComboBoxColumn3.HeaderText = "Search Type"
        Me.DataGridViewComboBoxColumn3.Items.AddRange(New Object() {"Text", "Numeric", "Date"})
        Me.DataGridViewComboBoxColumn3.Name = "DataGridViewComboBoxColumn3"
        Me.DataGridViewComboBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn1.HeaderText = "Filter"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Or"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnARPAdvClearCriteria, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnARPAdvSearch, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cboAdvType, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 56)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(998, 56)
        Me.TableLayoutPanel2.TabIndex = 6
        '
        'btnARPAdvClearCriteria
        '
        Me.btnARPAdvClearCriteria.BackColor = System.Drawing.Color.LightSalmon
        Me.btnARPAdvClearCriteria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnARPAdvClearCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnARPAdvClearCriteria.FlatAppearance.BorderSize = 0
        Me.btnARPAdvClearCriteria.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnARPAdvClearCriteria.Location = New System.Drawing.Point(502, 31)
        Me.btnARPAdvClearCriteria.Name = "btnARPAdvClearCriteria"
        Me.btnARPAdvClearCriteria.Size = New System.Drawing.Size(493, 22)
        Me.btnARPAdvClearCriteria.TabIndex = 3
        Me.btnARPAdvClearCriteria.Text = "Clear Search Criteria"
        Me.btnARPAdvClearCriteria.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnARPAdvClearCriteria, "Search")
        Me.btnARPAdvClearCriteria.UseVisualStyleBackColor = False
        '
        'btnARPAdvSearch
        '
        Me.btnARPAdvSearch.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnARPAdvSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnARPAdvSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnARPAdvSearch.FlatAppearance.BorderSize = 0
        Me.btnARPAdvSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray
        Me.btnARPAdvSearch.Location = New System.Drawing.Point(3, 31)
        Me.btnARPAdvSearch.Name = "btnARPAdvSearch"
        Me.btnARPAdvSearch.Size = New System.Drawing.Size(493, 22)
        Me.btnARPAdvSearch.TabIndex = 2
        Me.btnARPAdvSearch.Text = "Find Items"
        Me.btnARPAdvSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnARPAdvSearch, "Search")
        Me.btnARPAdvSearch.UseVisualStyleBackColor = False
        '
        'cboAdvType
        '
        Me.cboAdvType.FormattingEnabled = True
        Me.cboAdvType.Items.AddRange(New Object() {"All Items", "Paid Items", "Deposited Items", "Full Deposits"})
        Me.cboAdvType.Location = New System.Drawing.Point(3, 3)
        Me.cboAdvType.Name = "cboAdvType"
        Me.cboAdvType.Size = New System.Drawing.Size(220, 21)
        Me.cboAdvType.TabIndex = 4
        '
        'tabARPResults
        '
        Me.tabARPResults.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabARPResults.Controls.Add(Me.TableLayoutPanel8)
        Me.tabARPResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.tabARPResults.Location = New System.Drawing.Point(4, 25)
        Me.tabARPResults.Name = "tabARPResults"
        Me.tabARPResults.Padding = New System.Windows.Forms.Padding(3)
        Me.tabARPResults.Size = New System.Drawing.Size(1008, 119)
        Me.tabARPResults.TabIndex = 0
        Me.tabARPResults.Text = "Results"
        Me.tabARPResults.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 96.12531!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 3.874695!))
        Me.TableLayoutPanel8.Controls.Add(Me.dgvARPItems, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.btnARPPrevTran, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.btnARPNextTran, 1, 1)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(998, 109)
        Me.TableLayoutPanel8.TabIndex = 0
        '
        'dgvARPItems
        '
        Me.dgvARPItems.AllowUserToAddRows = False
        Me.dgvARPItems.AllowUserToDeleteRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Beige
        Me.dgvARPItems.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvARPItems.BackgroundColor = System.Drawing.SystemColors.Info
        Me.dgvARPItems.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvARPItems.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvARPItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvARPItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvARPItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.image_id, Me.cd, Me.colType})
        Me.dgvARPItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgvARPItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvARPItems.GridColor = System.Drawing.Color.Navy
        Me.dgvARPItems.Location = New System.Drawing.Point(3, 3)
        Me.dgvARPItems.MultiSelect = False
        Me.dgvARPItems.Name = "dgvARPItems"
        Me.dgvARPItems.ReadOnly = True
        Me.dgvARPItems.RowHeadersWidth = 20
        Me.TableLayoutPanel8.SetRowSpan(Me.dgvARPItems, 2)
        Me.dgvARPItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvARPItems.ShowCellToolTips = False
        Me.dgvARPItems.Size = New System.Drawing.Size(953, 103)
        Me.dgvARPItems.TabIndex = 3
        '
        'image_id
        '
        Me.image_id.HeaderText = "trans_id"
        Me.image_id.Name = "image_id"
        Me.image_id.ReadOnly = True
        Me.image_id.Visible = False
        Me.image_id.Width = 52
        '
        'cd
        '
        Me.cd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cd.HeaderText = "CD"
        Me.cd.Name = "cd"
        Me.cd.ReadOnly = True
        Me.cd.Width = 46
        '
        'colType
        '
        Me.colType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colType.HeaderText = "Item Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 81
        '
        'btnARPPrevTran
        '
        Me.btnARPPrevTran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnARPPrevTran.FlatAppearance.BorderSize = 0
        Me.btnARPPrevTran.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnARPPrevTran.Image = My.Resources.Resources.Up16
        Me.btnARPPrevTran.Location = New System.Drawing.Point(962, 3)
        Me.btnARPPrevTran.Name = "btnARPPrevTran"
        Me.btnARPPrevTran.Size = New System.Drawing.Size(33, 48)
        Me.btnARPPrevTran.TabIndex = 4
        Me.btnARPPrevTran.UseVisualStyleBackColor = True
        '
        'btnARPNextTran
        '
        Me.btnARPNextTran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnARPNextTran.FlatAppearance.BorderSize = 0
        Me.btnARPNextTran.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnARPNextTran.Image = My.Resources.Resources.Down16
        Me.btnARPNextTran.Location = New System.Drawing.Point(962, 57)
        Me.btnARPNextTran.Name = "btnARPNextTran"
        Me.btnARPNextTran.Size = New System.Drawing.Size(33, 49)
        Me.btnARPNextTran.TabIndex = 5
        Me.btnARPNextTran.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnARPPrevImage, Me.btnARPNextImage, Me.btnARPZoom, Me.btnARPFlip, Me.btnARPRotate, Me.btnARPCopy, Me.btnARPPrint, Me.btnDisc, Me.btnARPAdmin, Me.btnARPExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1026, 53)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnARPPrevImage
        '
        Me.btnARPPrevImage.AutoSize = False
        Me.btnARPPrevImage.Enabled = False
        Me.btnARPPrevImage.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnARPPrevImage.Image = My.Resources.Resources.Back24
        Me.btnARPPrevImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPPrevImage.Name = "btnARPPrevImage"
        Me.btnARPPrevImage.Size = New System.Drawing.Size(100, 50)
        Me.btnARPPrevImage.Text = "Previous Image"
        Me.btnARPPrevImage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnARPNextImage
        '
        Me.btnARPNextImage.AutoSize = False
        Me.btnARPNextImage.Enabled = False
        Me.btnARPNextImage.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnARPNextImage.Image = My.Resources.Resources.Forward24
        Me.btnARPNextImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPNextImage.Name = "btnARPNextImage"
        Me.btnARPNextImage.Size = New System.Drawing.Size(100, 50)
        Me.btnARPNextImage.Text = "Next Image"
        Me.btnARPNextImage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnARPZoom
        '
        Me.btnARPZoom.AutoSize = False
        Me.btnARPZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnARPZoom50, Me.btnARPZoom100, Me.btnARPZoom150, Me.btnARPZoom200, Me.btnARPFitWidth})
        Me.btnARPZoom.Enabled = False
        Me.btnARPZoom.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnARPZoom.Image = My.Resources.Resources.Search24
        Me.btnARPZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPZoom.Name = "btnARPZoom"
        Me.btnARPZoom.Size = New System.Drawing.Size(85, 50)
        Me.btnARPZoom.Text = "Zoom"
        Me.btnARPZoom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnARPZoom50
        '
        Me.btnARPZoom50.Name = "btnARPZoom50"
        Me.btnARPZoom50.Size = New System.Drawing.Size(122, 22)
        Me.btnARPZoom50.Text = "50 %"
        '
        'btnARPZoom100
        '
        Me.btnARPZoom100.Name = "btnARPZoom100"
        Me.btnARPZoom100.Size = New System.Drawing.Size(122, 22)
        Me.btnARPZoom100.Text = "100 %"
        '
        'btnARPZoom150
        '
        Me.btnARPZoom150.Name = "btnARPZoom150"
        Me.btnARPZoom150.Size = New System.Drawing.Size(122, 22)
        Me.btnARPZoom150.Text = "150 %"
        '
        'btnARPZoom200
        '
        Me.btnARPZoom200.Name = "btnARPZoom200"
        Me.btnARPZoom200.Size = New System.Drawing.Size(122, 22)
        Me.btnARPZoom200.Text = "200 %"
        '
        'btnARPFitWidth
        '
        Me.btnARPFitWidth.Name = "btnARPFitWidth"
        Me.btnARPFitWidth.Size = New System.Drawing.Size(122, 22)
        Me.btnARPFitWidth.Text = "Fit Width"
        '
        'btnARPFlip
        '
        Me.btnARPFlip.AutoSize = False
        Me.btnARPFlip.Enabled = False
        Me.btnARPFlip.Image = My.Resources.Resources.Refresh24
        Me.btnARPFlip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPFlip.Name = "btnARPFlip"
        Me.btnARPFlip.Size = New System.Drawing.Size(85, 50)
        Me.btnARPFlip.Text = "Flip Over"
        Me.btnARPFlip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnARPRotate
        '
        Me.btnARPRotate.AutoSize = False
        Me.btnARPRotate.Enabled = False
        Me.btnARPRotate.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnARPRotate.Image = My.Resources.Resources.Redo24
        Me.btnARPRotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPRotate.Name = "btnARPRotate"
        Me.btnARPRotate.Size = New System.Drawing.Size(85, 50)
        Me.btnARPRotate.Text = "Rotate"
        Me.btnARPRotate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnARPCopy
        '
        Me.btnARPCopy.AutoSize = False
        Me.btnARPCopy.Enabled = False
        Me.btnARPCopy.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnARPCopy.Image = My.Resources.Resources.Copy24
        Me.btnARPCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPCopy.Name = "btnARPCopy"
        Me.btnARPCopy.Size = New System.Drawing.Size(85, 50)
        Me.btnARPCopy.Text = "Copy"
        Me.btnARPCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnARPCopy.Visible = False
        '
        'btnARPPrint
        '
        Me.btnARPPrint.AutoSize = False
        Me.btnARPPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnARPPrintItem, Me.btnARPPrintBatch})
        Me.btnARPPrint.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnARPPrint.Image = My.Resources.Resources.Print24
        Me.btnARPPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPPrint.Name = "btnARPPrint"
        Me.btnARPPrint.Size = New System.Drawing.Size(85, 50)
        Me.btnARPPrint.Text = "Print"
        Me.btnARPPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnARPPrintItem
        '
        Me.btnARPPrintItem.Name = "btnARPPrintItem"
        Me.btnARPPrintItem.Size = New System.Drawing.Size(178, 22)
        Me.btnARPPrintItem.Text = "Print Selected Item"
        '
        'btnARPPrintBatch
        '
        Me.btnARPPrintBatch.Name = "btnARPPrintBatch"
        Me.btnARPPrintBatch.Size = New System.Drawing.Size(178, 22)
        Me.btnARPPrintBatch.Text = "Print Multiple Items"
        '
        'btnDisc
        '
        Me.btnDisc.AutoSize = False
        Me.btnDisc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRegisterARPCD, Me.btnRegisterARPFile, Me.btnExportARPCD})
        Me.btnDisc.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnDisc.Image = My.Resources.Resources.disc_24
        Me.btnDisc.Name = "btnDisc"
        Me.btnDisc.Size = New System.Drawing.Size(85, 50)
        Me.btnDisc.Text = "Media"
        Me.btnDisc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnRegisterARPCD
        '
        Me.btnRegisterARPCD.Name = "btnRegisterARPCD"
        Me.btnRegisterARPCD.Size = New System.Drawing.Size(241, 22)
        Me.btnRegisterARPCD.Text = "Add Data To Database From CD"
        '
        'btnRegisterARPFile
        '
        Me.btnRegisterARPFile.Name = "btnRegisterARPFile"
        Me.btnRegisterARPFile.Size = New System.Drawing.Size(241, 22)
        Me.btnRegisterARPFile.Text = "Add Data To Database From File"
        '
        'btnExportARPCD
        '
        Me.btnExportARPCD.Name = "btnExportARPCD"
        Me.btnExportARPCD.Size = New System.Drawing.Size(241, 22)
        Me.btnExportARPCD.Text = "Export Data"
        '
        'btnARPAdmin
        '
        Me.btnARPAdmin.AutoSize = False
        Me.btnARPAdmin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnARPAddUsers, Me.btnARPChangeSettings, Me.btnARPChangePassword, Me.btnARPUserGuide})
        Me.btnARPAdmin.Image = My.Resources.Resources.users
        Me.btnARPAdmin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPAdmin.Name = "btnARPAdmin"
        Me.btnARPAdmin.Size = New System.Drawing.Size(110, 50)
        Me.btnARPAdmin.Text = "Administration"
        Me.btnARPAdmin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnARPAddUsers
        '
        Me.btnARPAddUsers.Name = "btnARPAddUsers"
        Me.btnARPAddUsers.Size = New System.Drawing.Size(168, 22)
        Me.btnARPAddUsers.Text = "Add Users"
        '
        'btnARPChangeSettings
        '
        Me.btnARPChangeSettings.Name = "btnARPChangeSettings"
        Me.btnARPChangeSettings.Size = New System.Drawing.Size(168, 22)
        Me.btnARPChangeSettings.Text = "Change Settings"
        '
        'btnARPChangePassword
        '
        Me.btnARPChangePassword.Name = "btnARPChangePassword"
        Me.btnARPChangePassword.Size = New System.Drawing.Size(168, 22)
        Me.btnARPChangePassword.Text = "Change Password"
        '
        'btnARPUserGuide
        '
        Me.btnARPUserGuide.Name = "btnARPUserGuide"
        Me.btnARPUserGuide.Size = New System.Drawing.Size(168, 22)
        Me.btnARPUserGuide.Text = "User Guide"
        '
        'btnARPExit
        '
        Me.btnARPExit.AutoSize = False
        Me.btnARPExit.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnARPExit.Image = My.Resources.Resources.Exit24
        Me.btnARPExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnARPExit.Name = "btnARPExit"
        Me.btnARPExit.Size = New System.Drawing.Size(100, 50)
        Me.btnARPExit.Text = "Exit"
        Me.btnARPExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ss
        '
        Me.ss.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.ss.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssInfo, Me.ssProgress, Me.ssLoggedIn})
        Me.ss.Location = New System.Drawing.Point(3, 533)
        Me.ss.Name = "ss"
        Me.ss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss.Size = New System.Drawing.Size(1044, 22)
        Me.ss.SizingGrip = False
        Me.ss.Stretch = False
        Me.ss.TabIndex = 1
        '
        'ssInfo
        '
        Me.ssInfo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ssInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssInfo.Name = "ssInfo"
        Me.ssInfo.Padding = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.ssInfo.Size = New System.Drawing.Size(9, 17)
        Me.ssInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssProgress
        '
        Me.ssProgress.Name = "ssProgress"
        Me.ssProgress.Size = New System.Drawing.Size(300, 16)
        Me.ssProgress.Step = 1
        Me.ssProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ssProgress.Visible = False
        '
        'ssLoggedIn
        '
        Me.ssLoggedIn.AutoSize = False
        Me.ssLoggedIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ssLoggedIn.Name = "ssLoggedIn"
        Me.ssLoggedIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ssLoggedIn.Size = New System.Drawing.Size(1020, 17)
        Me.ssLoggedIn.Spring = True
        Me.ssLoggedIn.Text = "ToolStripStatusLabel1"
        Me.ssLoggedIn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 4
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Label9, 1, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(33, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 100)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Low"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label10.Location = New System.Drawing.Point(3, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 78)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Date Processed:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ofd
        '
        Me.ofd.Filter = "Zip Files|*.zip"
        Me.ofd.Title = "Select File To Import"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1050, 558)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ss)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Imaging"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        Me.tabLbx.ResumeLayout(False)
        Me.tabLbxSearch.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.tabLbxAdvSearch.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLbxSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLbxResults.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        CType(Me.dgvLbxItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLbxDetail.ResumeLayout(False)
        CType(Me.dgvLbxDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.tabARP.ResumeLayout(False)
        Me.tabARPSearch.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.tabARPAdvSearch.ResumeLayout(False)
        CType(Me.dgvARPSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.tabARPResults.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        CType(Me.dgvARPItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ss.ResumeLayout(False)
        Me.ss.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
