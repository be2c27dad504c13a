<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLbxPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLbxPrint))
        Me.rbCD = New System.Windows.Forms.RadioButton()
        Me.rbSearch = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpTo = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker()
        Me.chkDate = New System.Windows.Forms.CheckBox()
        Me.txtBatch = New System.Windows.Forms.TextBox()
        Me.chkBatch = New System.Windows.Forms.CheckBox()
        Me.cboLockbox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCreateTIF = New System.Windows.Forms.Button()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbBack = New System.Windows.Forms.RadioButton()
        Me.rbFront = New System.Windows.Forms.RadioButton()
        Me.rbFile = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbCD
        '
        Me.rbCD.AutoSize = True
        Me.rbCD.Checked = True
        Me.rbCD.Location = New System.Drawing.Point(10, 37)
        Me.rbCD.Name = "rbCD"
        Me.rbCD.Size = New System.Drawing.Size(121, 17)
        Me.rbCD.TabIndex = 2
        Me.rbCD.Text = "Print Items From CD."
        Me.rbCD.UseVisualStyleBackColor = True
        '
        'rbSearch
        '
        Me.rbSearch.AutoSize = True
        Me.rbSearch.Location = New System.Drawing.Point(10, 136)
        Me.rbSearch.Name = "rbSearch"
        Me.rbSearch.Size = New System.Drawing.Size(178, 17)
        Me.rbSearch.TabIndex = 3
        Me.rbSearch.Text = "Print Items From Search Results."
        Me.rbSearch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbFile)
        Me.GroupBox1.Controls.Add(Me.dtpTo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpFrom)
        Me.GroupBox1.Controls.Add(Me.chkDate)
        Me.GroupBox1.Controls.Add(Me.txtBatch)
        Me.GroupBox1.Controls.Add(Me.chkBatch)
        Me.GroupBox1.Controls.Add(Me.cboLockbox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rbSearch)
        Me.GroupBox1.Controls.Add(Me.rbCD)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 180)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'dtpTo
        '
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo.Location = New System.Drawing.Point(164, 109)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(100, 20)
        Me.dtpTo.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(138, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "To"
        '
        'dtpFrom
        '
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom.Location = New System.Drawing.Point(31, 110)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(100, 20)
        Me.dtpFrom.TabIndex = 9
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.Location = New System.Drawing.Point(10, 87)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(87, 17)
        Me.chkDate.TabIndex = 8
        Me.chkDate.Text = "Date Range:"
        Me.chkDate.UseVisualStyleBackColor = True
        '
        'txtBatch
        '
        Me.txtBatch.Location = New System.Drawing.Point(98, 61)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(100, 20)
        Me.txtBatch.TabIndex = 7
        '
        'chkBatch
        '
        Me.chkBatch.AutoSize = True
        Me.chkBatch.Location = New System.Drawing.Point(10, 61)
        Me.chkBatch.Name = "chkBatch"
        Me.chkBatch.Size = New System.Drawing.Size(67, 17)
        Me.chkBatch.TabIndex = 6
        Me.chkBatch.Text = "Batch #:"
        Me.chkBatch.UseVisualStyleBackColor = True
        '
        'cboLockbox
        '
        Me.cboLockbox.FormattingEnabled = True
        Me.cboLockbox.Location = New System.Drawing.Point(77, 15)
        Me.cboLockbox.Name = "cboLockbox"
        Me.cboLockbox.Size = New System.Drawing.Size(121, 21)
        Me.cboLockbox.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lockbox #:"
        '
        'btnCreateTIF
        '
        Me.btnCreateTIF.Location = New System.Drawing.Point(111, 265)
        Me.btnCreateTIF.Name = "btnCreateTIF"
        Me.btnCreateTIF.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateTIF.TabIndex = 5
        Me.btnCreateTIF.Text = "Print"
        Me.btnCreateTIF.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbBack)
        Me.GroupBox2.Controls.Add(Me.rbFront)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 190)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(271, 69)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'rbBack
        '
        Me.rbBack.AutoSize = True
        Me.rbBack.Location = New System.Drawing.Point(11, 39)
        Me.rbBack.Name = "rbBack"
        Me.rbBack.Size = New System.Drawing.Size(98, 17)
        Me.rbBack.TabIndex = 3
        Me.rbBack.Text = "Front and Back"
        Me.rbBack.UseVisualStyleBackColor = True
        '
        'rbFront
        '
        Me.rbFront.AutoSize = True
        Me.rbFront.Checked = True
        Me.rbFront.Location = New System.Drawing.Point(10, 16)
        Me.rbFront.Name = "rbFront"
        Me.rbFront.Size = New System.Drawing.Size(73, 17)
        Me.rbFront.TabIndex = 2
        Me.rbFront.TabStop = True
        Me.rbFront.Text = "Front Only"
        Me.rbFront.UseVisualStyleBackColor = True
        '
        'rbFile
        '
        Me.rbFile.AutoSize = True
        Me.rbFile.Location = New System.Drawing.Point(10, 157)
        Me.rbFile.Name = "rbFile"
        Me.rbFile.Size = New System.Drawing.Size(119, 17)
        Me.rbFile.TabIndex = 12
        Me.rbFile.Text = "Print Items From File"
        Me.rbFile.UseVisualStyleBackColor = True
        '
        'frmLbxPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(295, 290)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCreateTIF)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLbxPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rbCD As System.Windows.Forms.RadioButton
    Friend WithEvents rbSearch As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreateTIF As System.Windows.Forms.Button
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbBack As System.Windows.Forms.RadioButton
    Friend WithEvents rbFront As System.Windows.Forms.RadioButton
    Friend WithEvents cboLockbox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDate As System.Windows.Forms.CheckBox
    Friend WithEvents txtBatch As System.Windows.Forms.TextBox
    Friend WithEvents chkBatch As System.Windows.Forms.CheckBox
    Friend WithEvents rbFile As System.Windows.Forms.RadioButton
End Class
