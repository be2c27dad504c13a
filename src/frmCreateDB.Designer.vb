<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateDB
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateDB))
        Me.grpRemote = New System.Windows.Forms.GroupBox()
        Me.txtDBName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.rbSQLAuthentication = New System.Windows.Forms.RadioButton()
        Me.rbWindowsAuthentication = New System.Windows.Forms.RadioButton()
        Me.cboServer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpRemote.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRemote
        '
        Me.grpRemote.Controls.Add(Me.txtDBName)
        Me.grpRemote.Controls.Add(Me.Label2)
        Me.grpRemote.Controls.Add(Me.btnCreate)
        Me.grpRemote.Controls.Add(Me.GroupBox1)
        Me.grpRemote.Controls.Add(Me.cboServer)
        Me.grpRemote.Controls.Add(Me.Label1)
        Me.grpRemote.Enabled = False
        Me.grpRemote.Location = New System.Drawing.Point(12, 12)
        Me.grpRemote.Name = "grpRemote"
        Me.grpRemote.Size = New System.Drawing.Size(284, 265)
        Me.grpRemote.TabIndex = 9
        Me.grpRemote.TabStop = False
        Me.grpRemote.Text = "Create a Database on a SQL Server"
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(93, 203)
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(183, 20)
        Me.txtDBName.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 210)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Database Name:"
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(77, 229)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(116, 26)
        Me.btnCreate.TabIndex = 5
        Me.btnCreate.Text = "Create Database"
        Me.btnCreate.UseVisualStyleBackColor = True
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
        Me.GroupBox1.Text = "Login"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(92, 105)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(164, 20)
        Me.txtPassword.TabIndex = 9
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(92, 78)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(164, 20)
        Me.txtUserName.TabIndex = 8
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.ForeColor = System.Drawing.Color.DimGray
        Me.lblPassword.Location = New System.Drawing.Point(34, 110)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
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
        'cboServer
        '
        Me.cboServer.FormattingEnabled = True
        Me.cboServer.Location = New System.Drawing.Point(51, 18)
        Me.cboServer.Name = "cboServer"
        Me.cboServer.Size = New System.Drawing.Size(227, 21)
        Me.cboServer.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server:"
        '
        'frmCreateDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(304, 286)
        Me.Controls.Add(Me.grpRemote)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateDB"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Database"
        Me.grpRemote.ResumeLayout(False)
        Me.grpRemote.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpRemote As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents rbSQLAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents rbWindowsAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents cboServer As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
