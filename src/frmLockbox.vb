Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' The lockbox counterpart of frmAccounts: lists the selected user's lockboxes (User_Lockbox) and
''' rewrites them when a row is edited or deleted.
''' </summary>
Public Class frmLockbox
    Inherits System.Windows.Forms.Form

    Private Sub frmLockbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim gobjectRs As DataSet
        Dim cmdString As String
        Dim connString As String
        Dim rst As DataTableReader
        Dim DBconn As New clsDBconn

        dgvLockboxes.Rows.Clear()
        cmdString = "SELECT lockboxes FROM User_Lockbox WHERE user_id = '" & Replace(frmAdmin.UserName, "'", "''") & "' ORDER BY id"

        If frmAdmin.DataBase = "Local" Then
            connString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=" & "YOUR_DB_PASSWORD" & ";SSCE:Max Database Size=4091"
            gobjectRs = DBconn.SQL_CE_Data_Reader(cmdString, connString)
        Else
            connString = frmMain.SQLConnectionString
            gobjectRs = DBconn.SQL_Data_Reader(cmdString, connString)
        End If

        rst = gobjectRs.CreateDataReader()
        Do While rst.Read()
            dgvLockboxes.Rows.Add(rst.GetString(0))
        Loop
        rst.Close()
    End Sub

    Private Sub dgvLockboxes_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvLockboxes.CellEndEdit
        If dgvLockboxes.Rows(e.RowIndex).Cells(0).Value <> "" Then
            Call UpdateLockboxes()
        End If
    End Sub

    Private Sub dgvLockboxes_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvLockboxes.UserDeletedRow
        If e.Row.IsNewRow Then Exit Sub
        Call UpdateLockboxes()
    End Sub

    ''' <summary>
    ''' Every row for the user is deleted and then re-inserted from the grid; then the lockbox
    ''' filter and the main form's lockbox list are read again when the user is the one logged in.
    ''' </summary>
    Private Sub UpdateLockboxes()
        Dim connString As String
        Dim DBconn As New clsDBconn
        Dim statements As New List(Of String)

        statements.Add("DELETE FROM User_Lockbox WHERE user_id = '" & Replace(frmAdmin.UserName, "'", "''") & "'")
        For Each r As DataGridViewRow In dgvLockboxes.Rows
            ' Skips the blank row the grid keeps for new entries.
            If Not r.IsNewRow Then
                statements.Add("INSERT INTO User_Lockbox (user_id,lockboxes) VALUES ('" & Replace(frmAdmin.UserName, "'", "''") & "','" & Replace(r.Cells(0).Value, "'", "''") & "')")
            End If
        Next

        For Each cmdString As String In statements
            If frmAdmin.DataBase = "Local" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=" & "YOUR_DB_PASSWORD" & ";SSCE:Max Database Size=4091"
                DBconn.SQL_CE_Execute(cmdString, connString)
            Else
                DBconn.SQL_Execute(cmdString, frmMain.SQLConnectionString)
            End If
        Next

        If frmAdmin.UserName <> frmMain.UserName Then Exit Sub
        Dim userAccess As New UserAccess
        frmMain.LockboxAccountsSQL = userAccess.LockboxAccounts(frmAdmin.UserName)
        Call frmMain.GetLbxFromDB()
    End Sub
End Class
