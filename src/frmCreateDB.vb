' Creates a new SQL Server database and fills it from a script file. When the dialog is shown it
' lists the SQL Server instances found on the network, and the two authentication radio buttons
' decide whether the user name and password boxes can be used. Create connects to master, issues
' CREATE DATABASE, then opens a second connection to the new database and runs the script
' statement by statement, building every connection string through frmDB.ConnectionString. A
' failing step shows a message and re-enables the Create button so the user can retry.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.Sql
Imports Microsoft.SqlServer.Management.Common
Imports System.IO

Public Class frmCreateDB
    Private Sub rbWindowsAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWindowsAuthentication.CheckedChanged

        If rbWindowsAuthentication.Checked Then
            lblUser.ForeColor = Color.DimGray
            lblPassword.ForeColor = Color.DimGray

            ' The boxes are cleared rather than kept, so switching back to SQL authentication
            ' starts with empty credentials.
            txtUserName.Text = ""
            txtPassword.Text = ""
            txtUserName.ReadOnly = True
            txtPassword.ReadOnly = True

            txtUserName.Enabled = False
            txtPassword.Enabled = False


        End If

    End Sub

    Private Sub rbSQLAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSQLAuthentication.CheckedChanged

        If rbSQLAuthentication.Checked Then
            lblUser.ForeColor = Color.Black
            lblPassword.ForeColor = Color.Black

            txtUserName.ReadOnly = False
            txtPassword.ReadOnly = False

            txtUserName.Enabled = True
            txtPassword.Enabled = True

        End If

    End Sub

    Private Sub frmCreateDB_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Text = "Loading SQL Server List..."
        ' Lets the new caption paint before the server enumeration below blocks the UI thread.
        My.Application.DoEvents()

        cboServer.Items.Clear()
        ' btnCreate_Click compares against this exact placeholder text, so the two strings must
        ' stay the same.
        cboServer.Items.Add("(none)")

        ' False asks for instances across the network, not just local ones; each row's Name column
        ' becomes a choice.
        Dim table As DataTable = SmoApplication.EnumAvailableSqlServers(False)
        If table.Rows.Count > 0 Then
            For Each row As DataRow In table.Rows
                cboServer.Items.Add(row.Item("Name"))
            Next
        End If

        grpRemote.Enabled = True
        Me.Text = "Create Database"
        txtDBName.Text = ""
        btnCreate.Enabled = True
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Dim connection As SqlConnection

        ' cboServer.Text is used, so a server name typed into the box works even if it was not
        ' listed.
        If cboServer.Text = "(none)" Or txtDBName.Text = "" Then Exit Sub
        ' Written back to the box so the later connection string and messages use the same name,
        ' e.g. "My Data" becomes "My_Data".
        txtDBName.Text = txtDBName.Text.Replace(" ", "_")
        btnCreate.Enabled = False

        'Check Connection
        Try
            If rbSQLAuthentication.Checked = True Then
                connection = New SqlConnection(frmDB.ConnectionString(cboServer.Text, "master", txtUserName.Text, txtPassword.Text))

            Else

                connection = New SqlConnection(frmDB.ConnectionString(cboServer.Text, "master", Nothing, Nothing))
            End If
            ' Opening against master first shows whether the server is reachable before anything
            ' is created.
            connection.Open()
        Catch ex As Exception
            MessageBox.Show("There was a problem connecting to the specified SQL Server.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnCreate.Enabled = True
            Exit Sub
        End Try

        'Create
        Try

            ' Doubling ']' keeps the name one bracketed identifier, e.g. a]b becomes [a]]b].
            Dim cmdCreate As New SqlCommand("CREATE DATABASE [" & txtDBName.Text.Replace("]", "]]") & "]", connection)
            cmdCreate.ExecuteNonQuery()
            connection.Close()
        Catch ex As Exception
            connection.Close()
            MessageBox.Show("There was a problem creating database " & txtDBName.Text & " on the SQL Server.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnCreate.Enabled = True
            Exit Sub
        End Try

        'Create Tables
        If rbSQLAuthentication.Checked = True Then
            connection = New SqlConnection(frmDB.ConnectionString(cboServer.Text, txtDBName.Text, txtUserName.Text, txtPassword.Text))

        Else

            connection = New SqlConnection(frmDB.ConnectionString(cboServer.Text, txtDBName.Text, Nothing, Nothing))
        End If
        ' The script ships beside the program, in the data directory. A statement that fails, or a
        ' script that can't be read, is reported like the steps above.
        Try
            connection.Open()

            ' Statements are separated by '#', and the loop stops at Length - 2, so text after the
            ' last '#' never runs: "A#B#" splits into "A", "B", "" and runs A and B.
            Dim scriptStatements As String() = File.ReadAllText(My.Utils.GetDataDirectory() & "\Create Database.sql").Split(New Char() {"#"c})
            For i As Integer = 0 To scriptStatements.Length - 2
                Dim cmd As New SqlCommand(scriptStatements(i).Trim, connection)
                cmd.ExecuteNonQuery()

                ' Keeps the form responsive between statements of a long script.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            MessageBox.Show("There was a problem creating the tables of database " & txtDBName.Text & " on the SQL Server.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The Finally block still runs after this exit, closing the connection and re-enabling
            ' Create.
            Exit Sub
        Finally
            connection.Close()
            btnCreate.Enabled = True
        End Try

        MessageBox.Show("The database " & txtDBName.Text & " has been created.", "Database Created", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The dialog closes only after every step has succeeded.
        Me.Close()

    End Sub

End Class
