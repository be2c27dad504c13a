Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
''' <summary>
''' Gives administrators a window to manage sign-in users, two company codes kept in application
''' settings, purges of items by CD number range, and repair of the local database files. Users live
''' either in a local SQL Server Compact file or in a remote SQL Server reached through
''' frmMain.SQLConnectionString, and the grid marks each row "Local" or "Remote" in column 3. The
''' DataBase property is the shared state between grid events: begin-edit and click copy the row's
''' location into it, and end-edit compares that old value with the cell's new one to decide whether
''' a user is moving between stores. LoadUsers rebuilds the grid from both stores and runs after
''' every add, delete and connection change. The Shown handler fills the company-code boxes, loads
''' users and only then sets _shown, which stops the text handlers from saving the values they were
''' just given.
''' </summary>
Public Class frmAdmin

    ''' <summary>
    ''' Backing field for UserName, taken from the name column of the last clicked row before any of
    ''' the three row dialogs opens, so it names that row while the dialog is up.
    ''' </summary>
    Private user_name As String
    ''' <summary>
    ''' Backing field for DataBase, holding "Demo", "Local" or "Remote"; once it holds "Demo" the
    ''' grid handlers never overwrite it, so demo mode survives every click and edit.
    ''' </summary>
    Private data_base As String
    ''' <summary>
    ''' Stays False until the Shown handler has loaded the company codes, so loading them does not
    ''' count as a user edit and trigger a save.
    ''' </summary>
    Private _shown As Boolean

#Region "Properties"
    Public Property DataBase() As String
        Get
            Return data_base
        End Get
        Set(ByVal value As String)
            data_base = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return user_name
        End Get
        Set(ByVal value As String)
            user_name = value
        End Set
    End Property
#End Region

#Region "Grid Events"
    Private Sub dgvUsers_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvUsers.CellBeginEdit
        ' Blocks editing the name column (column 1) of the signed-in user's own row, so that user
        ' cannot be renamed while logged in.
        If dgvUsers.Rows(e.RowIndex).Cells(1).Value = frmMain.UserName And e.ColumnIndex = 1 Then
            e.Cancel = True
        End If
        ' Records the location the row had before editing, which CellEndEdit reads as the starting
        ' side of a Local/Remote move.
        If DataBase <> "Demo" Then DataBase = dgvUsers.Rows(e.RowIndex).Cells(3).Value
    End Sub

    Private Sub dgvUsers_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUsers.CellClick
        ' Header clicks report row index -1 and have no cells to read.
        If e.RowIndex < 0 Then Exit Sub
        UserName = dgvUsers.Rows(e.RowIndex).Cells(1).Value
        If DataBase <> "Demo" Then DataBase = dgvUsers.Rows(e.RowIndex).Cells(3).Value
        ' Columns 5, 6 and 7 each open a modal dialog; ShowDialog blocks, so UserName and DataBase
        ' keep naming this row until the dialog closes.
        If e.ColumnIndex = 5 Then
            frmAccounts.ShowDialog()
        ElseIf e.ColumnIndex = 6 Then
            frmLockbox.ShowDialog()
        ElseIf e.ColumnIndex = 7 Then
            frmNewPassword.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Saves an edited row. When the location column changed, it first checks that the destination
    ''' store does not already hold the name and puts the old location back in the cell on any
    ''' conflict or connection failure. Then the cell's final location picks the store that receives
    ''' an update or insert, and the user is removed from the other store so it lives in one place
    ''' only.
    ''' </summary>
    Private Sub dgvUsers_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUsers.CellEndEdit
        ' disallow a SQL Remote user to be created as a local user or vice versa
        If e.ColumnIndex = 3 Then
            ' In demo mode the location cannot change; the cell is reset and nothing is written.
            If DataBase = "Demo" Then
                dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Local"
                Exit Sub
            End If
            ' Local to Remote: the remote Users table is asked for the name, passed in upper case,
            ' before the move goes ahead.
            If DataBase = "Local" And dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Remote" Then
                ' Without remote connection settings a move can't happen, so the row stays Local.
                If frmMain.SQLConnectionString = "" Then
                    dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Local"
                    MessageBox.Show("The remote database connection properties have not been set up.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' A server that can't be reached leaves the user Local, as the move below does.
                Try
                    Dim SQLSecurityCon As New SqlConnection(frmMain.SQLConnectionString)
                    SQLSecurityCon.Open()
                    Dim SQLUserQuery As String = "SELECT UPPER(user_name) FROM Users " & _
                        "WHERE user_name = @user_name"
                    Dim SQLSecurityCMD As New SqlCommand(SQLUserQuery, SQLSecurityCon)
                    SQLSecurityCMD.Parameters.AddWithValue("@user_name", dgvUsers.Rows(e.RowIndex).Cells(1).Value.ToString.ToUpper)
                    Dim SQLSecurityDR As SqlDataReader
                    SQLSecurityDR = SQLSecurityCMD.ExecuteReader
                    ' Any returned row means the remote store already has this name; the cell goes
                    ' back to Local and the edit stops before anything is written.
                    If SQLSecurityDR.HasRows = True Then
                        MessageBox.Show("This user is already in use remotely.", "User In Use", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        SQLSecurityDR.Close()
                        SQLSecurityCon.Close()
                        dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Local"
                        Exit Sub
                    End If
                    SQLSecurityDR.Close()
                    SQLSecurityCon.Close()
                Catch ex As Exception
                    dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Local"
                    MessageBox.Show("Could not connect to remote database.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            ElseIf DataBase = "Remote" And dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Local" Then
                Dim SecurityConStr As String = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
                Dim SecurityCon As New SqlCeConnection(SecurityConStr)
                SecurityCon.Open()
                Dim UserQuery As String = "SELECT UPPER(user_name) FROM Users " & _
                    "WHERE user_name = @user_name"
                Dim SecurityCMD As New SqlCeCommand(UserQuery, SecurityCon)
                SecurityCMD.Parameters.AddWithValue("@user_name", dgvUsers.Rows(e.RowIndex).Cells(1).Value.ToString.ToUpper)
                Dim SecurityDR As SqlCeDataReader
                SecurityDR = SecurityCMD.ExecuteReader
                ' The body exits on the first row, so the loop only tests whether any row came
                ' back; when one does, the cell is set back to Remote.
                While SecurityDR.Read
                    MessageBox.Show("This user is already in use locally.", "User In Use", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SecurityDR.Close()
                    SecurityCon.Close()
                    dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Remote"
                    Exit Sub
                End While
                SecurityDR.Close()
                SecurityCon.Close()
            End If
        End If
        ' For edits to columns other than location this is the row's existing location, so a type
        ' change is saved where the user already lives.
        If dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Local" Then
            ' In demo mode the users listed are Demo.sdf's, so the change goes there.
            Dim SecurityConStr As String = "DataSource=" & My.Utils.GetDataDirectory & If(DataBase = "Demo", "\Demo.sdf", "\ARP.sdf") & ";pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            Dim SecurityCon As New SqlCeConnection(SecurityConStr)
            SecurityCon.Open()
            ' Upsert in two steps: count matches on the exact name, then update or insert. An
            ' existing row gets only its user_type changed; name and password are written only on
            ' insert.
            Dim SecurityCMD As New SqlCeCommand("SELECT COUNT(user_name) FROM Users WHERE user_name = @user_name", SecurityCon)
            SecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(1).Value))
            ' ExecuteScalar returns Object; the COUNT result is converted to Integer implicitly.
            Dim UserCount As Integer = SecurityCMD.ExecuteScalar
            If UserCount > 0 Then
                SecurityCMD = New SqlCeCommand("UPDATE Users SET user_type = @user_type WHERE user_name = @user_name", SecurityCon)
                SecurityCMD.Parameters.AddWithValue("@user_type", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(2).Value))
                SecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(1).Value))
                SecurityCMD.ExecuteNonQuery()
            Else
                SecurityCMD = New SqlCeCommand("INSERT INTO Users (user_name,password,user_type) VALUES (@user_name,@password,@user_type)", _
                    SecurityCon)
                SecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(1).Value))
                SecurityCMD.Parameters.AddWithValue("@password", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(4).Value))
                SecurityCMD.Parameters.AddWithValue("@user_type", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(2).Value))
                SecurityCMD.ExecuteNonQuery()
            End If
            SecurityCon.Close()
            ' After the local write, the same name is deleted from the remote store; demo mode and
            ' an empty connection string skip this. A remote failure only warns, and the local
            ' write already done stays.
            If frmMain.SQLConnectionString <> "" And DataBase <> "Demo" Then
                Try
                    DeleteRemoteUser(dgvUsers.Rows(e.RowIndex).Cells(1).Value)
                Catch ex As Exception
                    MessageBox.Show("Could not connect to remote database.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            ' When the saved row is the signed-in user (name and password both match),
            ' frmMain.SQLLocation follows the move so the main form uses the new store.
            If frmMain.UserName = dgvUsers.Rows(e.RowIndex).Cells(1).Value And frmMain.UserPass = dgvUsers.Rows(e.RowIndex).Cells(4).Value Then
                frmMain.SQLLocation = "Local"
            End If
        Else
            ' A row whose location is Remote needs the remote settings; with none, the cell is
            ' reset to Local and nothing is saved.
            If frmMain.SQLConnectionString = "" Then
                dgvUsers.Rows(e.RowIndex).Cells(3).Value = "Local"
                MessageBox.Show("The remote database connection properties have not been set up.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Same count-then-update-or-insert as the local path, against the remote Users table.
            Try
                Dim SQLSecurityCon As New SqlConnection(frmMain.SQLConnectionString)
                SQLSecurityCon.Open()
                Dim SQLSecurityCMD As New SqlCommand("SELECT COUNT(user_name) FROM Users WHERE user_name = @user_name", SQLSecurityCon)
                SQLSecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(1).Value))
                Dim UserCount As Integer = SQLSecurityCMD.ExecuteScalar
                If UserCount > 0 Then
                    SQLSecurityCMD = New SqlCommand("UPDATE Users SET user_type = @user_type WHERE user_name = @user_name", SQLSecurityCon)
                    SQLSecurityCMD.Parameters.AddWithValue("@user_type", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(2).Value))
                    SQLSecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(1).Value))
                    SQLSecurityCMD.ExecuteNonQuery()
                Else
                    SQLSecurityCMD = New SqlCommand("INSERT INTO Users (user_name,password,user_type) VALUES (@user_name,@password,@user_type)", _
                       SQLSecurityCon)
                    SQLSecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(1).Value))
                    SQLSecurityCMD.Parameters.AddWithValue("@password", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(4).Value))
                    SQLSecurityCMD.Parameters.AddWithValue("@user_type", Convert.ToString(dgvUsers.Rows(e.RowIndex).Cells(2).Value))
                    SQLSecurityCMD.ExecuteNonQuery()
                End If
                SQLSecurityCon.Close()
                ' The local copy is removed only after the remote write has gone through, since
                ' any earlier exception jumps straight to the Catch.
                DeleteLocalUser(dgvUsers.Rows(e.RowIndex).Cells(1).Value)
                If frmMain.UserName = dgvUsers.Rows(e.RowIndex).Cells(1).Value And frmMain.UserPass = dgvUsers.Rows(e.RowIndex).Cells(4).Value Then
                    frmMain.SQLLocation = "Remote"
                End If
                MessageBox.Show("User information updated!", "User Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' Back to where the user was when the edit began: Local for a move, Remote for a remote user's type.
                dgvUsers.Rows(e.RowIndex).Cells(3).Value = DataBase
                MessageBox.Show("Could not connect to remote database.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the exact name from the remote Users table on a connection of its own; exceptions
    ''' reach the caller, which catches them.
    ''' </summary>
    Private Sub DeleteRemoteUser(ByVal UserName As String)
        Dim SQLSecurityCon As New SqlConnection(frmMain.SQLConnectionString)
        SQLSecurityCon.Open()
        Dim SQLSecurityCMD As New SqlCommand("DELETE FROM Users WHERE user_name = @user_name", SQLSecurityCon)
        SQLSecurityCMD.Parameters.AddWithValue("@user_name", UserName)
        SQLSecurityCMD.ExecuteNonQuery()
        SQLSecurityCon.Close()
    End Sub

    ''' <summary>
    ''' Deletes the exact name from ARP.sdf, never from Demo.sdf; an exception here reaches the
    ''' caller's Try.
    ''' </summary>
    Private Sub DeleteLocalUser(ByVal UserName As String)
        Dim SecurityConStr As String = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
        Dim SecurityCon As New SqlCeConnection(SecurityConStr)
        SecurityCon.Open()
        Dim SecurityCMD As New SqlCeCommand("DELETE FROM Users WHERE user_name = @user_name", SecurityCon)
        SecurityCMD.Parameters.AddWithValue("@user_name", UserName)
        SecurityCMD.ExecuteNonQuery()
        SecurityCon.Close()
    End Sub

    ''' <summary>
    ''' Runs after the grid has dropped the row; e.Row still carries its cell values. The name is
    ''' deleted from the store named in column 3. The reload afterwards shows what the stores really
    ''' hold, so a row whose remote delete failed comes back.
    ''' </summary>
    Private Sub dgvUsers_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dgvUsers.UserDeletedRow
        ' Local deletes always target ARP.sdf; demo-mode deletes were already cancelled in
        ' UserDeletingRow.
        If e.Row.Cells(3).Value = "Local" Then
            Dim SecurityConStr As String = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            Dim SecurityCon As New SqlCeConnection(SecurityConStr)
            SecurityCon.Open()
            Dim SecurityCMD As New SqlCeCommand("DELETE FROM Users WHERE user_name = @user_name", SecurityCon)
            SecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(e.Row.Cells(1).Value))
            SecurityCMD.ExecuteNonQuery()
            SecurityCon.Close()
        Else
            Try
                Dim SQLSecurityCon As New SqlConnection(frmMain.SQLConnectionString)
                SQLSecurityCon.Open()
                Dim SQLSecurityCMD As New SqlCommand("DELETE FROM Users WHERE user_name = @user_name", SQLSecurityCon)
                SQLSecurityCMD.Parameters.AddWithValue("@user_name", Convert.ToString(e.Row.Cells(1).Value))
                SQLSecurityCMD.ExecuteNonQuery()
                SQLSecurityCon.Close()
            Catch ex As Exception
                MessageBox.Show("Could not connect to remote database.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        LoadUsers()
        MessageBox.Show("User information updated!", "User Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Runs before the row leaves the grid; setting e.Cancel keeps it. Deletion is refused when the
    ''' grid has only one row, for the signed-in user's own row, and in demo mode; otherwise the
    ''' administrator must confirm.
    ''' </summary>
    Private Sub dgvUsers_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvUsers.UserDeletingRow
        ' don't let the user delete their own record, or when in demo mode.
        If dgvUsers.Rows.Count = 1 Or e.Row.Cells(1).Value = frmMain.UserName Or DataBase = "Demo" Then
            e.Cancel = True
        Else
            If MessageBox.Show("Are you sure you want to delete this user?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub
#End Region

#Region "User Add"
    ''' <summary>
    ''' Adds a user to the local ARP.sdf file only, always with type 'User'. Input checks run in
    ''' order (fields present, passwords equal, length, letter and digit), and each failure clears
    ''' the password boxes but keeps the name. The name must then be free in both the local and the
    ''' remote store.
    ''' </summary>
    Private Sub btnAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUser.Click
        If DataBase = "Demo" Then
            MessageBox.Show("Users cannot be added in demo mode.", "Demo Mode", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Make sure necessary information has been entered.
        If txtUserName.Text = "" Or txtPass1.Text = "" Or txtPass2.Text = "" Then
            MessageBox.Show("Please enter a user name and password.", "Invalid Information", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Do the passwords match?
        If txtPass1.Text <> txtPass2.Text Then
            MessageBox.Show("The passwords do not match.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ClearTextBox()
            Exit Sub
        End If
        ' Check the length of the password
        If txtPass1.Text.Length < 8 Then
            MessageBox.Show("The password must be at least 8 characters long.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ClearTextBox()
            Exit Sub
        End If
        ' Rejects a password made only of digits, such as "12345678", before the character scan
        ' below.
        If IsNumeric(txtPass1.Text) Then
            MessageBox.Show("The password must contain at least one letter and one number.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ClearTextBox()
            Exit Sub
        End If
        ' Scans each character; "abc12345" sets both flags, while "password1" and "abcdefgh!"
        ' differ: the first passes, the second has no digit and is refused.
        Dim HasNumber As Boolean = False
        Dim HasLetter As Boolean = False
        For i As Integer = 0 To txtPass1.Text.Length - 1
            If Char.IsDigit(txtPass1.Text, i) = True Then HasNumber = True
            If Char.IsLetter(txtPass1.Text, i) = True Then HasLetter = True
        Next
        If HasNumber = False Or HasLetter = False Then
            MessageBox.Show("The password must contain at least one letter and one number.", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ClearTextBox()
            Exit Sub
        End If
        ' check for existing user name
        Dim SecurityConStr As String = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
        Dim SecurityCon As New SqlCeConnection(SecurityConStr)
        SecurityCon.Open()
        Dim SecurityQuery As String = "SELECT UPPER(user_name) FROM Users " & _
            "WHERE user_name = @user_name"
        Dim SecurityCMD As New SqlCeCommand(SecurityQuery, SecurityCon)
        ' The name is passed in upper case.
        SecurityCMD.Parameters.AddWithValue("@user_name", txtUserName.Text.ToUpper)
        Dim SecurityDR As SqlCeDataReader
        SecurityDR = SecurityCMD.ExecuteReader
        ' The loop exits on its first row, so it acts as an existence check; on the normal path
        ' SecurityCon stays open for the insert further down.
        While SecurityDR.Read
            MessageBox.Show("This user is already in use.  Please choose a different one.", "User In Use", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SecurityDR.Close()
            SecurityCon.Close()
            Exit Sub
        End While
        SecurityDR.Close()
        ' check SQL Remote users
        If frmMain.SQLConnectionString <> "" Then
            Try
                ' Using disposes the remote connection, but the local SecurityCon is still open
                ' and must be closed by hand before any early exit.
                Using SQLSecurityCon As New SqlConnection(frmMain.SQLConnectionString)
                    SQLSecurityCon.Open()
                    Dim SQLSecurityCMD As New SqlCommand("SELECT UPPER(user_name) FROM Users WHERE user_name = @user_name", SQLSecurityCon)
                    SQLSecurityCMD.Parameters.AddWithValue("@user_name", txtUserName.Text.ToUpper)
                    Dim SQLSecurityDR As SqlDataReader
                    SQLSecurityDR = SQLSecurityCMD.ExecuteReader
                    While SQLSecurityDR.Read
                        MessageBox.Show("This user is already in use.  Please choose a different one.", "User In Use", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        SQLSecurityDR.Close()
                        SQLSecurityCon.Close()
                        SecurityCon.Close()
                        Exit Sub
                    End While
                    SQLSecurityDR.Close()
                    SQLSecurityCon.Close()
                End Using
            Catch ex As Exception
                MessageBox.Show("Could not connect to remote database.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Reuses the local connection opened for the name check; the type is fixed to 'User', and
        ' an administrator can change it later in the grid.
        SecurityCMD = New SqlCeCommand("INSERT INTO Users (user_name,password,user_type) VALUES (@user_name,@password,'User')", SecurityCon)
        SecurityCMD.Parameters.AddWithValue("@user_name", txtUserName.Text)
        SecurityCMD.Parameters.AddWithValue("@password", txtPass1.Text)
        SecurityCMD.ExecuteNonQuery()
        SecurityCon.Close()
        txtPass1.Text = ""
        txtPass2.Text = ""
        txtUserName.Text = ""
        LoadUsers()
    End Sub

    ''' <summary>
    ''' Clears the grid and refills it: first from Demo.sdf in demo mode, or ARP.sdf otherwise,
    ''' marked Local; then, outside demo mode and when a connection string is set, from the remote
    ''' store, marked Remote. The signed-in user's row (name and password match) gets a DarkSeaGreen
    ''' background.
    ''' </summary>
    Private Sub LoadUsers()
        Dim Constring As String = ""
        If frmMain.SQLLocation = "Demo" Then
            Constring = "DataSource=" & My.Utils.GetDataDirectory & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
        Else
            Constring = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
        End If
        Dim SecurityCon As New SqlCeConnection(Constring)
        SecurityCon.Open()
        ' One query text serves both stores. GetString below needs all three columns to be
        ' non-null strings in the order selected.
        Dim SecurityQuery As String = "SELECT user_name, user_type, password FROM Users " & _
            "ORDER BY user_name"
        Dim SecurityCMD As New SqlCeCommand(SecurityQuery, SecurityCon)
        Dim SecurityDR As SqlCeDataReader
        ' Counts rows added since the grid was cleared, so it is the index of the row Rows.Add
        ' just created; remote rows continue from the last local index.
        Dim c As Integer = 0
        SecurityDR = SecurityCMD.ExecuteReader
        ' Cleared after the reader is open, so a failed query leaves the old rows in place.
        dgvUsers.Rows.Clear()
        While SecurityDR.Read
            dgvUsers.Rows.Add()
            dgvUsers.Rows(c).Cells(1).Value = SecurityDR.GetString(0)
            dgvUsers.Rows(c).Cells(2).Value = SecurityDR.GetString(1)
            dgvUsers.Rows(c).Cells(3).Value = "Local"
            dgvUsers.Rows(c).Cells(4).Value = SecurityDR.GetString(2)
            If SecurityDR.GetString(0) = frmMain.UserName And SecurityDR.GetString(2) = frmMain.UserPass Then
                Dim Style As New DataGridViewCellStyle
                Style.BackColor = Color.DarkSeaGreen
                dgvUsers.Rows(c).DefaultCellStyle = Style
            End If
            c = c + 1
            ' Lets the window repaint and respond while a long user list loads.
            My.Application.DoEvents()
        End While
        SecurityDR.Close()
        SecurityCon.Close()
        ' A remote failure keeps the local rows already loaded and only shows a message.
        If frmMain.SQLConnectionString <> "" And frmMain.SQLLocation <> "Demo" Then
            Try
                Dim SQLSecurityCon As New SqlConnection(frmMain.SQLConnectionString)
                SQLSecurityCon.Open()
                Dim SQLSecurityCMD As New SqlCommand(SecurityQuery, SQLSecurityCon)
                Dim SQLSecurityDR As SqlDataReader
                SQLSecurityDR = SQLSecurityCMD.ExecuteReader
                While SQLSecurityDR.Read
                    dgvUsers.Rows.Add()
                    dgvUsers.Rows(c).Cells(1).Value = SQLSecurityDR.GetString(0)
                    dgvUsers.Rows(c).Cells(2).Value = SQLSecurityDR.GetString(1)
                    dgvUsers.Rows(c).Cells(3).Value = "Remote"
                    dgvUsers.Rows(c).Cells(4).Value = SQLSecurityDR.GetString(2)
                    If SQLSecurityDR.GetString(0) = frmMain.UserName And SQLSecurityDR.GetString(2) = frmMain.UserPass Then
                        Dim Style As New DataGridViewCellStyle
                        Style.BackColor = Color.DarkSeaGreen
                        dgvUsers.Rows(c).DefaultCellStyle = Style
                    End If
                    c = c + 1
                    My.Application.DoEvents()
                End While
                SQLSecurityDR.Close()
                SQLSecurityCon.Close()
            Catch ex As Exception
                MessageBox.Show("Could not connect to remote database.", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
#End Region

#Region "Codekey and Configuration Updates"
    ''' <summary>
    ''' Assigning upper-case text raises TextChanged again, so the first pass exits and the second,
    ''' with text already in upper case, does the check. Typing "abcd1234" becomes "ABCD1234" and is
    ''' saved at exactly 8 characters once the form has been shown. The caret is moved to the end
    ''' because assigning Text resets it.
    ''' </summary>
    Private Sub txtLbxCompanyCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLbxCompanyCode.TextChanged
        If txtLbxCompanyCode.Text <> txtLbxCompanyCode.Text.ToUpper Then
            txtLbxCompanyCode.Text = txtLbxCompanyCode.Text.ToUpper
            txtLbxCompanyCode.SelectionStart = txtLbxCompanyCode.TextLength
            Exit Sub
        End If
        If txtLbxCompanyCode.Text.Length = 8 Then
            If _shown Then
                My.Settings.LbxCompanyCode = txtLbxCompanyCode.Text
                My.Settings.Save()
                MessageBox.Show("Company code updated!", "Code Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same handling as the lockbox company code, stored in ARPCompanyCode.
    ''' </summary>
    Private Sub txtARPCompanyCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtARPCompanyCode.TextChanged
        If txtARPCompanyCode.Text <> txtARPCompanyCode.Text.ToUpper Then
            txtARPCompanyCode.Text = txtARPCompanyCode.Text.ToUpper
            txtARPCompanyCode.SelectionStart = txtARPCompanyCode.TextLength
            Exit Sub
        End If
        If txtARPCompanyCode.Text.Length = 8 Then
            If _shown Then
                txtARPCompanyCode.Text = txtARPCompanyCode.Text.ToUpper
                My.Settings.ARPCompanyCode = txtARPCompanyCode.Text
                My.Settings.Save()
                MessageBox.Show("Company code updated!", "Code Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the connection settings dialog only for local or demo sessions, then reloads the users
    ''' and both main-form grids so they reflect any changed settings. Remote sessions are refused;
    ''' any other SQLLocation value does nothing.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If frmMain.SQLLocation = "Local" Or frmMain.SQLLocation = "Demo" Then
            Dim frmDB As New frmDB
            frmDB.ShowDialog()
            LoadUsers()
            frmMain.LoadARPGrid()
            frmMain.LoadLockboxGrid()
        ElseIf frmMain.SQLLocation = "Remote" Then
            MessageBox.Show("You cannot make changes to the remote connection properties while logged in as a remote user.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' DoEvents lets the form paint first. Filling the code boxes raises their TextChanged handlers
    ''' while _shown is still False, so nothing is saved. Remote purge targets are disabled without
    ''' a connection string. The purge default follows the main form's tab: tab 0 selects local
    ''' lockbox, any other tab local ARP.
    ''' </summary>
    Private Sub frmAdmin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        My.Application.DoEvents()
        txtLbxCompanyCode.Text = My.Settings.LbxCompanyCode
        txtARPCompanyCode.Text = My.Settings.ARPCompanyCode
        LoadUsers()
        If frmMain.SQLConnectionString = "" Then
            rbARPRemote.Enabled = False
            rbLockboxRemote.Enabled = False
        End If
        If frmMain.TabControl1.SelectedIndex = 0 Then
            rbLockboxLocal.Checked = True
        Else
            rbARPLocal.Checked = True
        End If
        _shown = True
    End Sub

    ''' <summary>
    ''' Clears only the password boxes, leaving the typed user name in place.
    ''' </summary>
    Private Sub ClearTextBox()
        txtPass1.Text = ""
        txtPass2.Text = ""
    End Sub

#Region "Database Purge"
    ''' <summary>
    ''' Purges lockbox items in an inclusive CD range in two phases: first the distinct trans_ids of
    ''' matching Item rows are collected and their Data rows deleted one by one, then the Item rows
    ''' themselves are deleted. Item has to go last because it supplies the trans_id list. The store
    ''' is Lockbox.sdf, Demo.sdf in demo mode, or the remote server when the remote option is
    ''' chosen.
    ''' </summary>
    Private Sub RemoveLockboxItems()
        Dim DBconn As New clsDBconn
        Dim sql As String
        Dim dataset As DataSet
        Dim connString As String
        Dim scon As SqlCeConnection
        Dim scmd As SqlCeCommand
        frmMain.InteruptLoading = True
        ' Preliminary SQL Statement
        sql = "SELECT DISTINCT trans_id FROM Item WHERE cd_no BETWEEN " & txtCDFrom.Value & " AND " & txtCDTo.Value
        Dim SQLcon As SqlConnection
        Dim SQLcmd As SqlCommand
        If rbLockboxLocal.Checked = True And frmMain.SQLLocation <> "Demo" Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\Lockbox.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            dataset = DBconn.SQL_CE_Data_Reader(sql, connString)
            scon = New SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory & "\Lockbox.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091")
            scon.Open()
        ElseIf frmMain.SQLLocation = "Demo" And rbLockboxLocal.Checked = True Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            dataset = DBconn.SQL_CE_Data_Reader(sql, connString)
            scon = New SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091")
            scon.Open()
        Else
            connString = frmMain.SQLConnectionString
            dataset = DBconn.SQL_Data_Reader(sql, connString)
            SQLcon = New SqlConnection(frmMain.SQLConnectionString)
            SQLcon.Open()
        End If
        ' One row per distinct trans_id; GetString(0) needs trans_id to be a string column.
        Dim dreader As DataTableReader = dataset.CreateDataReader
        While dreader.Read
            sql = "DELETE FROM Data WHERE trans_id = @trans_id"
            ' The command type follows the radio button alone; with the local option in demo mode,
            ' scon points at Demo.sdf.
            If rbLockboxLocal.Checked = True Then
                scmd = New SqlCeCommand(sql, scon)
                scmd.Parameters.AddWithValue("@trans_id", dreader.GetString(0))
                scmd.ExecuteNonQuery()
            Else
                SQLcmd = New SqlCommand(sql, SQLcon)
                SQLcmd.Parameters.AddWithValue("@trans_id", dreader.GetString(0))
                SQLcmd.ExecuteNonQuery()
            End If
            My.Application.DoEvents()
        End While
        dreader.Close()
        ' scon is assigned only in the two local branches, so a non-Nothing value means the local
        ' path was taken.
        If scon IsNot Nothing Then scon.Close() Else SQLcon.Close()
        ' Second phase: the Item rows whose trans_ids were just used.
        sql = "DELETE FROM Item WHERE cd_no BETWEEN " & txtCDFrom.Value & " AND " & txtCDTo.Value
        If rbLockboxLocal.Checked = True And frmMain.SQLLocation <> "Demo" Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\Lockbox.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DBconn.SQL_CE_Execute(sql, connString)
        ElseIf frmMain.SQLLocation = "Demo" And rbLockboxLocal.Checked = True Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DBconn.SQL_CE_Execute(sql, connString)
        Else
            connString = frmMain.SQLConnectionString
            DBconn.SQL_Execute(sql, connString)
        End If
        ' Updates the main form's status strip, then clears and reloads its lockbox grid so the
        ' purged items disappear.
        frmMain.ssProgress.Visible = False
        frmMain.ssInfo.Text = "Done"
        My.Application.DoEvents()
        frmMain.dgvLbxItems.Rows.Clear()
        frmMain.LoadLockboxGrid()
    End Sub

    ''' <summary>
    ''' Same two-phase purge as the lockbox version, on ARP_Item and ARP_Data in ARP.sdf, Demo.sdf
    ''' or the remote store.
    ''' </summary>
    Private Sub RemoveARPItems()
        Dim DBconn As New clsDBconn
        Dim sql As String
        Dim dataset As DataSet
        Dim connString As String
        Dim scon As SqlCeConnection
        Dim scmd As SqlCeCommand
        frmMain.InteruptLoading = True
        ' Preliminary SQL Statement
        sql = "SELECT DISTINCT trans_id FROM ARP_Item WHERE cd_no BETWEEN " & txtCDFrom.Value & " AND " & txtCDTo.Value
        Dim SQLcon As SqlConnection
        Dim SQLcmd As SqlCommand
        If rbARPLocal.Checked = True And frmMain.SQLLocation <> "Demo" Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            dataset = DBconn.SQL_CE_Data_Reader(sql, connString)
            scon = New SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091")
            scon.Open()
        ElseIf frmMain.SQLLocation = "Demo" And rbARPLocal.Checked = True Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            dataset = DBconn.SQL_CE_Data_Reader(sql, connString)
            scon = New SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091")
            scon.Open()
        Else
            connString = frmMain.SQLConnectionString
            dataset = DBconn.SQL_Data_Reader(sql, connString)
            SQLcon = New SqlConnection(frmMain.SQLConnectionString)
            SQLcon.Open()
        End If
        Dim dreader As DataTableReader = dataset.CreateDataReader
        While dreader.Read
            sql = "DELETE FROM ARP_Data WHERE trans_id = @trans_id"
            If rbARPLocal.Checked = True Then
                scmd = New SqlCeCommand(sql, scon)
                scmd.Parameters.AddWithValue("@trans_id", dreader.GetString(0))
                scmd.ExecuteNonQuery()
            Else
                SQLcmd = New SqlCommand(sql, SQLcon)
                SQLcmd.Parameters.AddWithValue("@trans_id", dreader.GetString(0))
                ' Gives each remote delete up to 600 seconds before it times out.
                SQLcmd.CommandTimeout = 600
                SQLcmd.ExecuteNonQuery()
            End If
            My.Application.DoEvents()
        End While
        dreader.Close()
        If scon IsNot Nothing Then scon.Close() Else SQLcon.Close()
        sql = "DELETE FROM ARP_Item WHERE cd_no BETWEEN " & txtCDFrom.Value & " AND " & txtCDTo.Value
        If rbARPLocal.Checked = True And frmMain.SQLLocation <> "Demo" Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DBconn.SQL_CE_Execute(sql, connString)
        ElseIf frmMain.SQLLocation = "Demo" And rbARPLocal.Checked = True Then
            connString = "DataSource=" & My.Utils.GetDataDirectory & "\Demo.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
            DBconn.SQL_CE_Execute(sql, connString)
        Else
            connString = frmMain.SQLConnectionString
            DBconn.SQL_Execute(sql, connString)
        End If
        frmMain.ssProgress.Visible = False
        frmMain.ssInfo.Text = "Done"
        My.Application.DoEvents()
        frmMain.dgvARPItems.Rows.Clear()
        frmMain.LoadARPGrid()
    End Sub

    Private Sub btnPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurge.Click
        ' After confirmation, the status line shows the range, e.g. "Removing CD's 3 to 5...".
        ' Either lockbox option routes to the lockbox purge, and any other selection goes to ARP.
        Dim ans As DialogResult = MessageBox.Show("Are you sure you want to remove the designated CD's from the database?", "Remove Data", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ans = Windows.Forms.DialogResult.Yes Then
            frmMain.ssInfo.Text = "Removing CD's " & txtCDFrom.Value & " to " & txtCDTo.Value & "..."
            My.Application.DoEvents()
            If rbLockboxLocal.Checked = True Or rbLockboxRemote.Checked = True Then
                RemoveLockboxItems()
            Else
                RemoveARPItems()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps From no greater than To: raising From to 7 while To is 5 moves To to 7. Setting To
    ''' raises its own handler, which then finds nothing to change.
    ''' </summary>
    Private Sub txtCDFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCDFrom.ValueChanged
        If txtCDTo.Value < txtCDFrom.Value Then
            txtCDTo.Value = txtCDFrom.Value
        End If
    End Sub

    ''' <summary>
    ''' Mirror rule: lowering To below From pulls From down to the same value.
    ''' </summary>
    Private Sub txtCDTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCDTo.ValueChanged
        If txtCDFrom.Value > txtCDTo.Value Then
            txtCDFrom.Value = txtCDTo.Value
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs SqlCeEngine.Repair with RecoverCorruptedRows on Lockbox.sdf and then on ARP.sdf;
    ''' Demo.sdf is not touched. Each engine gets the connection string both as
    ''' LocalConnectionString and as the argument to Repair.
    ''' </summary>
    Private Sub btnRepairDB_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnRepairDB.LinkClicked
        ' Repair/compact the local lockbox database
        Dim LbxEngine As New SqlCeEngine
        LbxEngine.LocalConnectionString = "DataSource=" & My.Utils.GetDataDirectory & "\Lockbox.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
        LbxEngine.Repair("DataSource=" & My.Utils.GetDataDirectory & "\Lockbox.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091", RepairOption.RecoverCorruptedRows)
        ' Repair/compact the local ARP database
        Dim ARPEngine As New SqlCeEngine
        ARPEngine.LocalConnectionString = "DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091"
        ARPEngine.Repair("DataSource=" & My.Utils.GetDataDirectory & "\ARP.sdf;pwd=YOUR_DB_PASSWORD;SSCE:Max Database Size=4091", RepairOption.RecoverCorruptedRows)
        MessageBox.Show("The databases have been repaired.", "Database Repair", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
