' Declares the main form's controls and private state. There are two parallel sets of controls,
' one prefixed Lbx and one ARP. Each set has grids, an accounts combo box, previous and next
' buttons, menu items and image viewers. Alongside them are string and numeric fields that the
' form's other code reads and writes. Because the controls are Friend, other code in the same
' assembly can reach them, and the Imports lets SqlClient types be named without their namespace
' in this part of the class.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents keeps any Handles clause on this class attached to whatever control is assigned
    ''' to the field, so assigning a new control moves those handlers and assigning Nothing detaches
    ''' them.
    ''' </summary>
    Friend WithEvents ssLoggedIn As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Combo box columns accept only cell values found in their items list; a value outside that
    ''' list makes the grid raise its DataError event when the cell is shown.
    ''' </summary>
    Friend WithEvents colFields As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colOperand As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colDataType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colFilter0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFilter1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This field starts a second set of grid columns that mirrors the five declared just above.
    ''' </summary>
    Friend WithEvents colARPFields As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tabLbxDetail As System.Windows.Forms.TabPage
    Friend WithEvents dgvLbxDetail As System.Windows.Forms.DataGridView
    Friend WithEvents cboARPAccounts As System.Windows.Forms.ComboBox
    Friend WithEvents btnLbxUserGuide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnARPUserGuide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboLbxAccounts As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvARPItems As System.Windows.Forms.DataGridView
    Friend WithEvents image_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnARPPrevTran As System.Windows.Forms.Button
    Friend WithEvents btnARPNextTran As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvLbxItems As System.Windows.Forms.DataGridView
    Friend WithEvents colLbxTransID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDocs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnLbxPrevTran As System.Windows.Forms.Button
    Friend WithEvents btnLbxNextTran As System.Windows.Forms.Button
    Friend WithEvents colDocType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Image_Index As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkCO As System.Windows.Forms.CheckBox
    Friend WithEvents btnRegisterLockboxFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRegisterARPFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' This viewer is paired with imgLBX1, and the ARP side mirrors the pair with imgARP1 and
    ''' imgARP2.
    ''' </summary>
    Friend WithEvents imgLBX2 As Viscomsoft.Net.ImageViewer.ImageViewer
    Friend WithEvents imgARP2 As Viscomsoft.Net.ImageViewer.ImageViewer
    Friend WithEvents btnLBXFitWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnARPFitWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLbxZoom50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnARPZoom50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgLBX1 As Viscomsoft.Net.ImageViewer.ImageViewer
    Friend WithEvents imgARP1 As Viscomsoft.Net.ImageViewer.ImageViewer

#Region "Variables"
    ''' <summary>
    ''' Like every String field in this region, this starts as Nothing until some code assigns it.
    ''' </summary>
    Private ARPCode As String
    Private LbxCode As String
    ''' <summary>
    ''' Short fields hold whole numbers from -32768 to 32767 and start at 0, so 0 is their value
    ''' until first assigned.
    ''' </summary>
    Private Active_Image As Short
    Private User_Type As String
    Private User_Name As String
    Private Check_Side As Short
    Private Coupon_Side As Short
    Private Check_Index As Short
    Private Coupon_Index As Short
    Private SQL_Location As String
    Private SQL_Connection As String
    Private SQL_XML As String
    ''' <summary>
    ''' This field starts at 0 until assigned.
    ''' </summary>
    Private Current_App As Integer
    Private Lockbox_Accounts_SQL As String
    ''' <summary>
    ''' Declared as Object, unlike Lockbox_Accounts_SQL, so any value can be stored here and using
    ''' it as a string relies on conversion at run time.
    ''' </summary>
    Private ARP_Accounts_SQL As Object
    Private User_Pass As String
    'Add a collection of both the check and coupon filenames to toggle hiding the extensions.
    ''' <summary>
    ''' A Boolean field that starts as False.
    ''' </summary>
    Private LoadingGrid As Boolean
    ' True while LbxDisplaySelectedItem fills the detail grid and the image lists.
    Private LoadingItem As Boolean
#End Region

End Class
