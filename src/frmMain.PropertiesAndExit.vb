' Exposes the form's session, database and image-selection state as public properties, and handles
' leaving the application. Both exit paths ask for a Yes/No confirmation, then write the selected
' tab index into user settings. When SQLLocation is "Demo", they also write the two company codes,
' then save. The exit buttons stop the process directly. Closing the window instead runs
' FormClosing and then FormClosed, which disposes the form.
Imports System.IO.Compression
Imports System.Data.SqlServerCe
Imports System.Data.Sql
Imports Viscomsoft.Net.ImageViewer
Imports System.Security.Permissions
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to stop a search result that is still loading into a grid.
    ''' </summary>
    Public Property InteruptLoading As Boolean

    ''' <summary>
    ''' Each property from here through ActiveImage reads and writes its underscored backing field
    ''' with no checks or conversion, so assigning the property or the field has the same effect.
    ''' </summary>
    Public Property UserPass As String
        Get
            Return User_Pass
        End Get
        Set(ByVal Value As String)
            User_Pass = Value
        End Set
    End Property

    Public Property ARPAccountsSQL As String
        Get
            Return ARP_Accounts_SQL
        End Get
        Set(ByVal Value As String)
            ARP_Accounts_SQL = Value
        End Set
    End Property

    Public Property LockboxAccountsSQL As String
        Get
            Return Lockbox_Accounts_SQL
        End Get
        Set(ByVal Value As String)
            Lockbox_Accounts_SQL = Value
        End Set
    End Property

    Public Property CurrentApp As Integer
        Get
            Return Current_App
        End Get
        Set(ByVal Value As Integer)
            Current_App = Value
        End Set
    End Property

    Public Property SQLXML As String
        Get
            Return SQL_XML
        End Get
        Set(ByVal Value As String)
            SQL_XML = Value
        End Set
    End Property

    Public Property SQLConnectionString As String
        Get
            Return SQL_Connection
        End Get
        Set(ByVal Value As String)
            SQL_Connection = Value
        End Set
    End Property

    Public Property SQLLocation As String
        Get
            Return SQL_Location
        End Get
        Set(ByVal Value As String)
            SQL_Location = Value
        End Set
    End Property

    Public Property CouponIndex As Short
        Get
            Return Coupon_Index
        End Get
        Set(ByVal Value As Short)
            Coupon_Index = Value
        End Set
    End Property

    Public Property CheckIndex As Short
        Get
            Return Check_Index
        End Get
        Set(ByVal Value As Short)
            Check_Index = Value
        End Set
    End Property

    Public Property CouponSide As Short
        Get
            Return Coupon_Side
        End Get
        Set(ByVal Value As Short)
            Coupon_Side = Value
        End Set
    End Property

    Public Property CheckSide As Short
        Get
            Return Check_Side
        End Get
        Set(ByVal Value As Short)
            Check_Side = Value
        End Set
    End Property

    Public Property UserName As String
        Get
            Return User_Name
        End Get
        Set(ByVal Value As String)
            User_Name = Value
        End Set
    End Property

    Public Property UserType As String
        Get
            Return User_Type
        End Get
        Set(ByVal Value As String)
            User_Type = Value
        End Set
    End Property

    Public Property ActiveImage As Short
        Get
            Return Active_Image
        End Get
        Set(ByVal Value As Short)
            Active_Image = Value
        End Set
    End Property

    ''' <summary>
    ''' CurrentCD and CDDrive are auto-implemented and keep their own values, unlike the wrapped
    ''' properties above.
    ''' </summary>
    Public Property CurrentCD As Integer

    Public Property CDDrive As String

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form's resources after it has closed, so the form must not be reused
        ' afterwards.
        Me.Dispose()
    End Sub


    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close the user starts, such as the title-bar button or Alt+F4, prompts and saves.
        ' Other close reasons, such as Windows shutdown or Application.Exit, skip this block
        ' entirely.
        Select Case e.CloseReason
            Case Windows.Forms.CloseReason.UserClosing
                Dim output As DialogResult = MessageBox.Show("Want to Exit?", "Exit Application", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If output = Windows.Forms.DialogResult.No Then
                    ' Cancelling keeps the form open. The settings below are still written and
                    ' saved on this path whichever answer is given.
                    e.Cancel = True
                End If
                My.Settings.LastUsedApp = TabControl1.SelectedIndex
                ' Company codes are stored only when the location equals "Demo". For any other
                ' location, the previously saved codes stay unchanged.
                If SQLLocation = "Demo" Then
                    My.Settings.ARPCompanyCode = ARPCode
                    My.Settings.LbxCompanyCode = LbxCode
                End If
                My.Settings.Save()
        End Select
    End Sub

    ''' <summary>
    ''' Handles the exit buttons on both tabs. Answering No does nothing.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnARPExit.Click, btnLbxExit.Click
        Dim output As DialogResult = MessageBox.Show("Want to Exit?", "Exit Application", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If output = Windows.Forms.DialogResult.Yes Then
            ' Saving must happen here because the End statement that follows stops the process at
            ' once. FormClosing and FormClosed are not raised, so the close handler's prompt, save
            ' and Dispose do not run on this path.
            My.Settings.LastUsedApp = TabControl1.SelectedIndex
            If SQLLocation = "Demo" Then
                My.Settings.ARPCompanyCode = ARPCode
                My.Settings.LbxCompanyCode = LbxCode
            End If
            My.Settings.Save()
            End
        End If
    End Sub


End Class
