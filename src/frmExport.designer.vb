<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExport))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbXML = New System.Windows.Forms.RadioButton()
        Me.rbTab = New System.Windows.Forms.RadioButton()
        Me.rbComma = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtCD = New System.Windows.Forms.NumericUpDown()
        Me.rbCD = New System.Windows.Forms.RadioButton()
        Me.rbSearch = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtCD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbXML)
        Me.GroupBox1.Controls.Add(Me.rbTab)
        Me.GroupBox1.Controls.Add(Me.rbComma)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(265, 44)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Export Format"
        '
        'rbXML
        '
        Me.rbXML.AutoSize = True
        Me.rbXML.Location = New System.Drawing.Point(216, 20)
        Me.rbXML.Name = "rbXML"
        Me.rbXML.Size = New System.Drawing.Size(44, 17)
        Me.rbXML.TabIndex = 2
        Me.rbXML.Text = "XML"
        Me.rbXML.UseVisualStyleBackColor = True
        '
        'rbTab
        '
        Me.rbTab.AutoSize = True
        Me.rbTab.Location = New System.Drawing.Point(120, 20)
        Me.rbTab.Name = "rbTab"
        Me.rbTab.Size = New System.Drawing.Size(89, 17)
        Me.rbTab.TabIndex = 1
        Me.rbTab.Text = "Tab Delimited"
        Me.rbTab.UseVisualStyleBackColor = True
        '
        'rbComma
        '
        Me.rbComma.AutoSize = True
        Me.rbComma.Checked = True
        Me.rbComma.Location = New System.Drawing.Point(7, 20)
        Me.rbComma.Name = "rbComma"
        Me.rbComma.Size = New System.Drawing.Size(106, 17)
        Me.rbComma.TabIndex = 0
        Me.rbComma.TabStop = True
        Me.rbComma.Text = "Comma Delimited"
        Me.rbComma.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(102, 112)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Export"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtCD)
        Me.GroupBox3.Controls.Add(Me.rbCD)
        Me.GroupBox3.Controls.Add(Me.rbSearch)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 53)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(265, 44)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Data Source"
        '
        'txtCD
        '
        Me.txtCD.Location = New System.Drawing.Point(165, 17)
        Me.txtCD.Maximum = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.txtCD.Name = "txtCD"
        Me.txtCD.Size = New System.Drawing.Size(94, 21)
        Me.txtCD.TabIndex = 2
        '
        'rbCD
        '
        Me.rbCD.AutoSize = True
        Me.rbCD.Location = New System.Drawing.Point(120, 20)
        Me.rbCD.Name = "rbCD"
        Me.rbCD.Size = New System.Drawing.Size(43, 17)
        Me.rbCD.TabIndex = 1
        Me.rbCD.Text = "CD:"
        Me.rbCD.UseVisualStyleBackColor = True
        '
        'rbSearch
        '
        Me.rbSearch.AutoSize = True
        Me.rbSearch.Checked = True
        Me.rbSearch.Location = New System.Drawing.Point(7, 20)
        Me.rbSearch.Name = "rbSearch"
        Me.rbSearch.Size = New System.Drawing.Size(96, 17)
        Me.rbSearch.TabIndex = 0
        Me.rbSearch.TabStop = True
        Me.rbSearch.Text = "Search Results"
        Me.rbSearch.UseVisualStyleBackColor = True
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(280, 145)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.txtCD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbXML As System.Windows.Forms.RadioButton
    Friend WithEvents rbTab As System.Windows.Forms.RadioButton
    Friend WithEvents rbComma As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCD As System.Windows.Forms.RadioButton
    Friend WithEvents rbSearch As System.Windows.Forms.RadioButton
    Friend WithEvents txtCD As System.Windows.Forms.NumericUpDown
End Class
