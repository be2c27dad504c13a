<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLockbox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLockbox))
        Me.dgvLockboxes = New System.Windows.Forms.DataGridView()
        Me.colLockboxes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgvLockboxes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvLockboxes
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.dgvLockboxes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLockboxes.BackgroundColor = System.Drawing.SystemColors.Info
        Me.dgvLockboxes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLockboxes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLockboxes})
        Me.dgvLockboxes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvLockboxes.Location = New System.Drawing.Point(0, 32)
        Me.dgvLockboxes.Name = "dgvLockboxes"
        Me.dgvLockboxes.Size = New System.Drawing.Size(200, 149)
        Me.dgvLockboxes.TabIndex = 0
        '
        'colLockboxes
        '
        Me.colLockboxes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colLockboxes.HeaderText = "Accessible Lockboxes"
        Me.colLockboxes.Name = "colLockboxes"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 29)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Leave these fields blank if you want to access all lockboxes."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmLockbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(200, 181)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvLockboxes)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLockbox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lockboxes"
        CType(Me.dgvLockboxes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvLockboxes As System.Windows.Forms.DataGridView
    Friend WithEvents colLockboxes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
