Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Public Class frmAccounts
    Inherits System.Windows.Forms.Form

    Private Sub frmAccounts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim gobjectRs As DataSet
        Dim cmdString As String
        Dim i As Integer
        Dim connString As String
        Dim rst As DataTableReader
        Dim DBconn As clsDBconn

        i = 0
        dgvAccounts.Rows.Clear()
        ' Apostrophes are doubled so a name like O'Neil becomes O''Neil and stays inside the
        ' quoted literal.
        cmdString = "SELECT accounts FROM User_Accounts WHERE user_id = '" & Replace(frmAdmin.UserName, "'", "''") & "' ORDER BY id"

        DBconn = New clsDBconn
        If frmAdmin.DataBase = "Local" Then
            ' Max Database Size is in megabytes, so the compact database file can grow to 4091 MB.
            connString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=" & "YOUR_DB_PASSWORD" & ";SSCE:Max Database Size=4091"
            gobjectRs = DBconn.SQL_CE_Data_Reader(cmdString, connString)
        Else
            connString = frmMain.SQLConnectionString
            gobjectRs = DBconn.SQL_Data_Reader(cmdString, connString)
        End If

        rst = gobjectRs.CreateDataReader() ' fills from the start of the dataset

        ' This will move through the dataset row by row until all rows have been read.
        Do While rst.Read()
            ' Rows.Add appends at the end, so i always matches the index of the row just added.
            dgvAccounts.Rows.Add()
            dgvAccounts.Rows.Item(i).Cells(0).Value = rst.GetString(0)
            i = i + 1
        Loop
        rst.Close()

    End Sub

    Private Sub dgvAccounts_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvAccounts.CellEndEdit
        ' With Option Strict Off, an empty cell (Nothing) compares equal to "", so clearing or
        ' leaving a cell blank does not rewrite the list.
        If dgvAccounts.Rows(e.RowIndex).Cells(0).Value <> "" Then
            Call UpdateAccounts()
            Dim userAccess As New UserAccess
            ' This reloads after UpdateAccounts so it reads the rewritten rows, for the user logged in.
            If frmAdmin.UserName = frmMain.UserName Then frmMain.ARPAccountsSQL = userAccess.ARPAccounts(frmAdmin.UserName)
        End If
    End Sub

    Private Sub dgvAccounts_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvAccounts.UserDeletedRow
        If e.Row.IsNewRow Then Exit Sub
        Call UpdateAccounts()
        Dim userAccess As New UserAccess
        If frmAdmin.UserName = frmMain.UserName Then frmMain.ARPAccountsSQL = userAccess.ARPAccounts(frmAdmin.UserName)
    End Sub
    ''' <summary>
    ''' Every row for the user is deleted and then re-inserted from the grid, so the delete has to
    ''' come first or the rows would be duplicated. Deleting every grid row leaves the user with no
    ''' rows.
    ''' </summary>
    Private Sub UpdateAccounts()
        ' **************************************************************************
        ' This function will update the user accounts table in the database
        ' to reflect all the changes that has been made
        ' I assume the number of counts is not going to be too large here
        ' this update will simply override all existing accounts for the user
        ' using the accounts info currently displayed on the form
        '***************************************************************************
        Dim cmdString As String
        Dim connString As String
        Dim DBconn As clsDBconn
        Dim r As DataGridViewRow
        Dim account As String

        ' Remove everything first
        cmdString = "DELETE FROM User_Accounts WHERE user_id = '" & Replace(frmAdmin.UserName, "'", "''") & "'"
        DBconn = New clsDBconn
        If frmAdmin.DataBase = "Local" Then
            connString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=" & "YOUR_DB_PASSWORD" & ";SSCE:Max Database Size=4091"
            DBconn.SQL_CE_Execute(cmdString, connString)
        Else
            connString = frmMain.SQLConnectionString
            DBconn.SQL_Execute(cmdString, connString)
        End If

        ' Update with the current accounts 
        If frmAdmin.DataBase = "Local" Then
            connString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=" & "YOUR_DB_PASSWORD" & ";SSCE:Max Database Size=4091"
            For Each r In dgvAccounts.Rows
                ' Skips the blank row the grid keeps for new entries.
                If ((Not r.IsNewRow)) Then
                    account = r.Cells(0).Value
                    cmdString = "INSERT INTO User_Accounts (user_id,accounts) VALUES ('" & Replace(frmAdmin.UserName, "'", "''") & "','" & Replace(account, "'", "''") & "')"
                    DBconn.SQL_CE_Execute(cmdString, connString)
                End If
            Next
        Else
            connString = frmMain.SQLConnectionString
            For Each r In dgvAccounts.Rows
                If ((Not r.IsNewRow)) Then
                    account = r.Cells(0).Value
                    cmdString = "INSERT INTO User_Accounts (user_id,accounts) VALUES ('" & Replace(frmAdmin.UserName, "'", "''") & "','" & Replace(account, "'", "''") & "')"
                    DBconn.SQL_Execute(cmdString, connString)
                End If
            Next
        End If

        ' Runs only after all inserts, so the account filter is refreshed from the final list.
        If frmAdmin.UserName = frmMain.UserName Then Call frmMain.GetDDAFromDB()
    End Sub
End Class
