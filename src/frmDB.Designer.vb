<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDB))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboServer = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.rbSQLAuthentication = New System.Windows.Forms.RadioButton
        Me.rbWindowsAuthentication = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblDBWait = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboDatabase = New System.Windows.Forms.ComboBox
        Me.btnTest = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.grpRemote = New System.Windows.Forms.GroupBox
        Me.btnCreate = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpRemote.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server:"
        '
        'cboServer
        '
        Me.cboServer.FormattingEnabled = True
        Me.cboServer.Location = New System.Drawing.Point(51, 18)
        Me.cboServer.Name = "cboServer"
        Me.cboServer.Size = New System.Drawing.Size(227, 21)
        Me.cboServer.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.txtUserName)
        Me.GroupBox1.Controls.Add(Me.lblPassword)
        Me.GroupBox1.Controls.Add(Me.lblUser)
        Me.GroupBox1.Controls.Add(Me.rbSQLAuthentication)
        Me.GroupBox1.Controls.Add(Me.rbWindowsAuthentication)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(268, 143)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Log on to the server"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(92, 105)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(164, 21)
        Me.txtPassword.TabIndex = 9
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(92, 78)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(164, 21)
        Me.txtUserName.TabIndex = 8
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.ForeColor = System.Drawing.Color.DimGray
        Me.lblPassword.Location = New System.Drawing.Point(34, 110)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(57, 13)
        Me.lblPassword.TabIndex = 7
        Me.lblPassword.Text = "Password:"
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.ForeColor = System.Drawing.Color.DimGray
        Me.lblUser.Location = New System.Drawing.Point(28, 81)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(63, 13)
        Me.lblUser.TabIndex = 5
        Me.lblUser.Text = "User Name:"
        '
        'rbSQLAuthentication
        '
        Me.rbSQLAuthentication.AutoSize = True
        Me.rbSQLAuthentication.Location = New System.Drawing.Point(12, 52)
        Me.rbSQLAuthentication.Name = "rbSQLAuthentication"
        Me.rbSQLAuthentication.Size = New System.Drawing.Size(173, 17)
        Me.rbSQLAuthentication.TabIndex = 1
        Me.rbSQLAuthentication.Text = "Use SQL Server Authentication"
        Me.rbSQLAuthentication.UseVisualStyleBackColor = True
        '
        'rbWindowsAuthentication
        '
        Me.rbWindowsAuthentication.AutoSize = True
        Me.rbWindowsAuthentication.Checked = True
        Me.rbWindowsAuthentication.Location = New System.Drawing.Point(12, 27)
        Me.rbWindowsAuthentication.Name = "rbWindowsAuthentication"
        Me.rbWindowsAuthentication.Size = New System.Drawing.Size(162, 17)
        Me.rbWindowsAuthentication.TabIndex = 0
        Me.rbWindowsAuthentication.TabStop = True
        Me.rbWindowsAuthentication.Text = "Use Windows Authentication"
        Me.rbWindowsAuthentication.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblDBWait)
        Me.GroupBox2.Controls.Add(Me.btnRefresh)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cboDatabase)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 206)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(266, 64)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Connect to a database"
        '
        'lblDBWait
        '
        Me.lblDBWait.AutoSize = True
        Me.lblDBWait.ForeColor = System.Drawing.Color.Firebrick
        Me.lblDBWait.Location = New System.Drawing.Point(193, 16)
        Me.lblDBWait.Name = "lblDBWait"
        Me.lblDBWait.Size = New System.Drawing.Size(56, 13)
        Me.lblDBWait.TabIndex = 3
        Me.lblDBWait.Text = "Loading..."
        Me.lblDBWait.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(185, 33)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Select or enter a database name:"
        '
        'cboDatabase
        '
        Me.cboDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabase.FormattingEnabled = True
        Me.cboDatabase.Location = New System.Drawing.Point(16, 34)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(160, 21)
        Me.cboDatabase.TabIndex = 0
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(10, 274)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(121, 26)
        Me.btnTest.TabIndex = 4
        Me.btnTest.Text = "&Test Connection"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(217, 321)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(69, 23)
        Me.Cancel.TabIndex = 7
        Me.Cancel.Text = "&Cancel"
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(142, 321)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(69, 23)
        Me.OK.TabIndex = 6
        Me.OK.Text = "&Ok"
        '
        'grpRemote
        '
        Me.grpRemote.Controls.Add(Me.btnCreate)
        Me.grpRemote.Controls.Add(Me.btnTest)
        Me.grpRemote.Controls.Add(Me.GroupBox2)
        Me.grpRemote.Controls.Add(Me.GroupBox1)
        Me.grpRemote.Controls.Add(Me.cboServer)
        Me.grpRemote.Controls.Add(Me.Label1)
        Me.grpRemote.Enabled = False
        Me.grpRemote.Location = New System.Drawing.Point(4, 5)
        Me.grpRemote.Name = "grpRemote"
        Me.grpRemote.Size = New System.Drawing.Size(284, 308)
        Me.grpRemote.TabIndex = 8
        Me.grpRemote.TabStop = False
        Me.grpRemote.Text = "Remote Connection"
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(160, 274)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(116, 26)
        Me.btnCreate.TabIndex = 5
        Me.btnCreate.Text = "Create Database"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'frmDB
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(292, 349)
        Me.Controls.Add(Me.grpRemote)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDB"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database Connection"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpRemote.ResumeLayout(False)
        Me.grpRemote.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboServer As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbSQLAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents rbWindowsAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboDatabase As System.Windows.Forms.ComboBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents grpRemote As System.Windows.Forms.GroupBox
    Friend WithEvents lblDBWait As System.Windows.Forms.Label
    Friend WithEvents btnCreate As System.Windows.Forms.Button
End Class
