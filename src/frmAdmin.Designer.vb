<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdmin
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdmin))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPass2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPass1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvUsers = New System.Windows.Forms.DataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUser = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUserType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colDatabase = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colPass = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtLbxCompanyCode = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtARPCompanyCode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtCDTo = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCDFrom = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnRepairDB = New System.Windows.Forms.LinkLabel()
        Me.rbLockboxRemote = New System.Windows.Forms.RadioButton()
        Me.rbARPLocal = New System.Windows.Forms.RadioButton()
        Me.rbLockboxLocal = New System.Windows.Forms.RadioButton()
        Me.rbARPRemote = New System.Windows.Forms.RadioButton()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn3 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.btnPurge = New System.Windows.Forms.Button()
        Me.colAccounts = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colLbx = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colPassword = New System.Windows.Forms.DataGridViewImageColumn()
        Me.btnAddUser = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.txtCDTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCDFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAddUser)
        Me.GroupBox1.Controls.Add(Me.txtPass2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtPass1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtUserName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(271, 112)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Add Users"
        '
        'txtPass2
        '
        Me.txtPass2.Location = New System.Drawing.Point(71, 81)
        Me.txtPass2.Name = "txtPass2"
        Me.txtPass2.Size = New System.Drawing.Size(159, 21)
        Me.txtPass2.TabIndex = 17
        Me.txtPass2.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 30)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Confirm Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPass1
        '
        Me.txtPass1.Location = New System.Drawing.Point(71, 48)
        Me.txtPass1.Name = "txtPass1"
        Me.txtPass1.Size = New System.Drawing.Size(159, 21)
        Me.txtPass1.TabIndex = 15
        Me.txtPass1.UseSystemPasswordChar = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Password:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(71, 19)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(159, 21)
        Me.txtUserName.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "User Name:"
        '
        'dgvUsers
        '
        Me.dgvUsers.AllowUserToAddRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.dgvUsers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvUsers.BackgroundColor = System.Drawing.SystemColors.Info
        Me.dgvUsers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvUsers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colUser, Me.colUserType, Me.colDatabase, Me.colPass, Me.colAccounts, Me.colLbx, Me.colPassword})
        Me.dgvUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvUsers.Location = New System.Drawing.Point(3, 17)
        Me.dgvUsers.Name = "dgvUsers"
        Me.dgvUsers.RowHeadersWidth = 20
        Me.dgvUsers.Size = New System.Drawing.Size(655, 110)
        Me.dgvUsers.TabIndex = 11
        '
        'colID
        '
        Me.colID.HeaderText = "id"
        Me.colID.Name = "colID"
        Me.colID.Visible = False
        '
        'colUser
        '
        Me.colUser.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colUser.DefaultCellStyle = DataGridViewCellStyle3
        Me.colUser.HeaderText = "User Name"
        Me.colUser.Name = "colUser"
        Me.colUser.ReadOnly = True
        '
        'colUserType
        '
        Me.colUserType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colUserType.DefaultCellStyle = DataGridViewCellStyle4
        Me.colUserType.HeaderText = "User Access Level"
        Me.colUserType.Items.AddRange(New Object() {"User", "Administrator"})
        Me.colUserType.Name = "colUserType"
        Me.colUserType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUserType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colDatabase
        '
        Me.colDatabase.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDatabase.HeaderText = "Database"
        Me.colDatabase.Items.AddRange(New Object() {"Local", "Remote"})
        Me.colDatabase.Name = "colDatabase"
        Me.colDatabase.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDatabase.ToolTipText = "Click here to modify database connection properties."
        '
        'colPass
        '
        Me.colPass.HeaderText = "password"
        Me.colPass.Name = "colPass"
        Me.colPass.Visible = False
        '
        'txtLbxCompanyCode
        '
        Me.txtLbxCompanyCode.Location = New System.Drawing.Point(139, 16)
        Me.txtLbxCompanyCode.MaxLength = 8
        Me.txtLbxCompanyCode.Name = "txtLbxCompanyCode"
        Me.txtLbxCompanyCode.Size = New System.Drawing.Size(115, 21)
        Me.txtLbxCompanyCode.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(11, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(126, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Lockbox Company Code:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtARPCompanyCode)
        Me.GroupBox5.Controls.Add(Me.txtLbxCompanyCode)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 256)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(272, 77)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Code Keys"
        '
        'txtARPCompanyCode
        '
        Me.txtARPCompanyCode.Location = New System.Drawing.Point(139, 43)
        Me.txtARPCompanyCode.MaxLength = 8
        Me.txtARPCompanyCode.Name = "txtARPCompanyCode"
        Me.txtARPCompanyCode.Size = New System.Drawing.Size(115, 21)
        Me.txtARPCompanyCode.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "DDA Company Code:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(380, 320)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(202, 13)
        Me.LinkLabel1.TabIndex = 24
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Remote Database Connection Properties"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvUsers)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(661, 130)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Users"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnPurge)
        Me.GroupBox3.Controls.Add(Me.GroupBox6)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(351, 137)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(253, 179)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Database Purge"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtCDTo)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.txtCDFrom)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Location = New System.Drawing.Point(7, 119)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(196, 52)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "CD Range"
        '
        'txtCDTo
        '
        Me.txtCDTo.Location = New System.Drawing.Point(139, 19)
        Me.txtCDTo.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.txtCDTo.Name = "txtCDTo"
        Me.txtCDTo.Size = New System.Drawing.Size(51, 21)
        Me.txtCDTo.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(110, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(23, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "To:"
        '
        'txtCDFrom
        '
        Me.txtCDFrom.Location = New System.Drawing.Point(48, 19)
        Me.txtCDFrom.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.txtCDFrom.Name = "txtCDFrom"
        Me.txtCDFrom.Size = New System.Drawing.Size(55, 21)
        Me.txtCDFrom.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "From:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnRepairDB)
        Me.GroupBox4.Controls.Add(Me.rbLockboxRemote)
        Me.GroupBox4.Controls.Add(Me.rbARPLocal)
        Me.GroupBox4.Controls.Add(Me.rbLockboxLocal)
        Me.GroupBox4.Controls.Add(Me.rbARPRemote)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 20)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(238, 93)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Select the type of items to purge:"
        '
        'btnRepairDB
        '
        Me.btnRepairDB.AutoSize = True
        Me.btnRepairDB.Location = New System.Drawing.Point(45, 74)
        Me.btnRepairDB.Name = "btnRepairDB"
        Me.btnRepairDB.Size = New System.Drawing.Size(169, 13)
        Me.btnRepairDB.TabIndex = 4
        Me.btnRepairDB.TabStop = True
        Me.btnRepairDB.Text = "Compact && Repair Local Database"
        '
        'rbLockboxRemote
        '
        Me.rbLockboxRemote.AutoSize = True
        Me.rbLockboxRemote.Location = New System.Drawing.Point(112, 25)
        Me.rbLockboxRemote.Name = "rbLockboxRemote"
        Me.rbLockboxRemote.Size = New System.Drawing.Size(112, 17)
        Me.rbLockboxRemote.TabIndex = 3
        Me.rbLockboxRemote.TabStop = True
        Me.rbLockboxRemote.Text = "Lockbox (Remote)"
        Me.rbLockboxRemote.UseVisualStyleBackColor = True
        '
        'rbARPLocal
        '
        Me.rbARPLocal.AutoSize = True
        Me.rbARPLocal.Location = New System.Drawing.Point(6, 50)
        Me.rbARPLocal.Name = "rbARPLocal"
        Me.rbARPLocal.Size = New System.Drawing.Size(80, 17)
        Me.rbARPLocal.TabIndex = 2
        Me.rbARPLocal.TabStop = True
        Me.rbARPLocal.Text = "ARP (Local)"
        Me.rbARPLocal.UseVisualStyleBackColor = True
        '
        'rbLockboxLocal
        '
        Me.rbLockboxLocal.AutoSize = True
        Me.rbLockboxLocal.Location = New System.Drawing.Point(113, 50)
        Me.rbLockboxLocal.Name = "rbLockboxLocal"
        Me.rbLockboxLocal.Size = New System.Drawing.Size(99, 17)
        Me.rbLockboxLocal.TabIndex = 1
        Me.rbLockboxLocal.TabStop = True
        Me.rbLockboxLocal.Text = "Lockbox (Local)"
        Me.rbLockboxLocal.UseVisualStyleBackColor = True
        '
        'rbARPRemote
        '
        Me.rbARPRemote.AutoSize = True
        Me.rbARPRemote.Location = New System.Drawing.Point(6, 25)
        Me.rbARPRemote.Name = "rbARPRemote"
        Me.rbARPRemote.Size = New System.Drawing.Size(93, 17)
        Me.rbARPRemote.TabIndex = 0
        Me.rbARPRemote.TabStop = True
        Me.rbARPRemote.Text = "ARP (Remote)"
        Me.rbARPRemote.UseVisualStyleBackColor = True
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewImageColumn1.HeaderText = "Accounts"
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.Messages
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.ToolTipText = "Click here to set up accounts users can access.  This is for ARP."
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewImageColumn2.HeaderText = "Accounts"
        Me.DataGridViewImageColumn2.Image = My.Resources.Resources.Messages
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        '
        'DataGridViewImageColumn3
        '
        Me.DataGridViewImageColumn3.HeaderText = "Change Password"
        Me.DataGridViewImageColumn3.Image = My.Resources.Resources.ProtectFormHS
        Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
        '
        'btnPurge
        '
        Me.btnPurge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPurge.FlatAppearance.BorderSize = 0
        Me.btnPurge.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPurge.Image = My.Resources.Resources.trash_24
        Me.btnPurge.Location = New System.Drawing.Point(209, 138)
        Me.btnPurge.Name = "btnPurge"
        Me.btnPurge.Size = New System.Drawing.Size(36, 33)
        Me.btnPurge.TabIndex = 2
        Me.btnPurge.UseVisualStyleBackColor = True
        '
        'colAccounts
        '
        Me.colAccounts.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAccounts.HeaderText = "Accounts (DDA)"
        Me.colAccounts.Image = My.Resources.Resources.Messages
        Me.colAccounts.Name = "colAccounts"
        Me.colAccounts.ToolTipText = "Click here to set up accounts users can access.  This is for ARP."
        '
        'colLbx
        '
        Me.colLbx.HeaderText = "Lockbox #'s"
        Me.colLbx.Image = My.Resources.Resources.Messages
        Me.colLbx.Name = "colLbx"
        '
        'colPassword
        '
        Me.colPassword.HeaderText = "Change Password"
        Me.colPassword.Image = My.Resources.Resources.ProtectFormHS
        Me.colPassword.Name = "colPassword"
        '
        'btnAddUser
        '
        Me.btnAddUser.AutoSize = True
        Me.btnAddUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddUser.FlatAppearance.BorderSize = 0
        Me.btnAddUser.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnAddUser.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnAddUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddUser.Image = My.Resources.Resources.Forward24
        Me.btnAddUser.Location = New System.Drawing.Point(233, 76)
        Me.btnAddUser.Name = "btnAddUser"
        Me.btnAddUser.Size = New System.Drawing.Size(35, 32)
        Me.btnAddUser.TabIndex = 19
        Me.btnAddUser.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAddUser.UseVisualStyleBackColor = True
        '
        'frmAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(667, 337)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdmin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administration"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.txtCDTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCDFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddUser As System.Windows.Forms.Button
    Friend WithEvents txtPass2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPass1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvUsers As System.Windows.Forms.DataGridView
    Friend WithEvents txtLbxCompanyCode As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtARPCompanyCode As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUserType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colDatabase As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colPass As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAccounts As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colLbx As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colPassword As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPurge As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCDTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCDFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbARPLocal As System.Windows.Forms.RadioButton
    Friend WithEvents rbLockboxLocal As System.Windows.Forms.RadioButton
    Friend WithEvents rbARPRemote As System.Windows.Forms.RadioButton
    Friend WithEvents rbLockboxRemote As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridViewImageColumn3 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents btnRepairDB As System.Windows.Forms.LinkLabel
End Class
