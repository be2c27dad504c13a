Imports System.Data.SqlServerCe

Public Class frmNewPassword

    ''' <summary>
    ''' Runs the checks in a fixed order: the stored old password first, then the new-password
    ''' rules, and only then the update. Each failed check shows a warning and leaves the sub before
    ''' anything is written.
    ''' </summary>
    Private Sub btnAddUser_Click(sender As Object, e As EventArgs) Handles btnAddUser.Click
        'check old password
        Dim SQLstring As String
        Dim ConnString As String
        ' Doubling single quotes lets the user name sit inside the SQL string literal without
        ' ending it early.
        SQLstring = "SELECT password FROM Users WHERE user_name = '" & Replace(frmAdmin.UserName, "'", "''") & "'"
        Dim DB As New clsDBconn
        Dim DS As DataSet
        ' "Local" and "Demo" open SQL Server CE files in the data directory. Any other value uses
        ' the main form's connection string with the full SQL Server methods.
        If frmAdmin.DataBase = "Local" Then
            ConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DS = DB.SQL_CE_Data_Reader(SQLstring, ConnString)
        ElseIf frmAdmin.DataBase = "Demo" Then
            ConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DS = DB.SQL_CE_Data_Reader(SQLstring, ConnString)
        Else
            ConnString = frmMain.SQLConnectionString
            DS = DB.SQL_Data_Reader(SQLstring, ConnString)
        End If
        Dim reader As DataTableReader
        reader = DS.CreateDataReader()
        ' Every returned row is compared. If the user name matches no row, the loop body never
        ' runs and control goes on to the new-password checks.
        While reader.Read
            If txtOldPassword.Text <> reader.GetString(0) Then
                MessageBox.Show("The old password you entered is incorrect.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Only the old-password box is cleared here. The new-password boxes keep their
                ' text.
                txtOldPassword.Text = ""
                Exit Sub
            End If
        End While
        reader.Close()

        'check passwords
        If txtPass1.Text <> txtPass2.Text Then
            MessageBox.Show("The new passwords do not match.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ClearTextBox()
            Exit Sub
        End If

        'check password length
        If txtPass1.Text.Length < 8 Then
            MessageBox.Show("The password must be at least 8 characters long.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ClearTextBox()
            Exit Sub
        End If

        'check password content
        If IsNumeric(txtPass1.Text) Then
            MessageBox.Show("The password must contain at least one letter and one number.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ClearTextBox()
            Exit Sub
        End If
        Dim HasNumber As Boolean = False
        Dim HasLetter As Boolean = False
        ' Each character is tested once and the two flags only ever turn True, so a single digit
        ' and a single letter anywhere are enough.
        For i As Integer = 0 To txtPass1.Text.Length - 1
            If Char.IsDigit(txtPass1.Text, i) = True Then HasNumber = True
            If Char.IsLetter(txtPass1.Text, i) = True Then HasLetter = True
        Next
        ' For example, "abcdefgh" leaves HasNumber False and is rejected, while "abc12345" sets
        ' both flags and passes.
        If HasNumber = False Or HasLetter = False Then
            MessageBox.Show("The password must contain at least one letter and one number.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ClearTextBox()
            Exit Sub
        End If


        ' The new password is written exactly as typed, with only its quotes doubled for the
        ' literal.
        SQLstring = "UPDATE Users SET password = '" & Replace(txtPass1.Text, "'", "''") & "' WHERE user_name = '" & Replace(frmAdmin.UserName, "'", "''") & "'"
        If frmAdmin.DataBase = "Local" Then
            ConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DB.SQL_CE_Execute(SQLstring, ConnString)
        ElseIf frmAdmin.DataBase = "Demo" Then
            ConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DS = DB.SQL_CE_Data_Reader(SQLstring, ConnString)
        Else
            ConnString = frmMain.SQLConnectionString
            DB.SQL_Execute(SQLstring, ConnString)
        End If
        MessageBox.Show("The password has been updated.", "Password Updated", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.Close()
    End Sub

    ''' <summary>
    ''' For an administrator, the stored password is loaded into the old-password box and the box is
    ''' disabled. The comparison in btnAddUser_Click then sees the same value and passes, so an
    ''' administrator can change the password without knowing it.
    ''' </summary>
    Private Sub frmNewPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If frmMain.UserType = "Administrator" Then
            Dim SQLstring As String
            Dim ConnString As String
            SQLstring = "SELECT password FROM Users WHERE user_name = '" & Replace(frmAdmin.UserName, "'", "''") & "'"
            Dim DB As New clsDBconn
            Dim DS As DataSet
            If frmAdmin.DataBase = "Local" Then
                ConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
                DS = DB.SQL_CE_Data_Reader(SQLstring, ConnString)
            ElseIf frmAdmin.DataBase = "Demo" Then
                ConnString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
                DS = DB.SQL_CE_Data_Reader(SQLstring, ConnString)
            Else
                ConnString = frmMain.SQLConnectionString
                DS = DB.SQL_Data_Reader(SQLstring, ConnString)
            End If
            Dim reader As DataTableReader
            reader = DS.CreateDataReader()
            While reader.Read
                ' If more than one row matches, the last row read is the one left in the box.
                txtOldPassword.Text = reader.GetString(0)
            End While
            reader.Close()
            txtOldPassword.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Used after each new-password rule fails, so the user re-enters both copies while the old
    ''' password stays filled in.
    ''' </summary>
    Private Sub ClearTextBox()
        txtPass1.Text = ""
        txtPass2.Text = ""
    End Sub
End Class
