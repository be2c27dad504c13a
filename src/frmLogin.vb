Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Signs a user in by trying, in order, a local SQL Server CE user table, a remote SQL Server user
''' table, a daily admin unlock and a built-in demo login, stopping at the first that matches. Each
''' successful path stores the user's name, type, password, database location and two account-filter
''' SQL fragments on frmMain, and sets frmAdmin.DataBase. That DataBase value must be set before
''' UserAccess is called, because UserAccess uses it to choose which database to query. The admin
''' unlock does not close the form; it opens frmAdmin and returns to the login prompt.
''' </summary>
Public Class frmLogin


    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        'Local Admin = local
        'Remote Admin = Remote
        Dim blnAccessGranted As Boolean = False

        ' Because the branches short-circuit, a matching local account wins and the remote server
        ' is never contacted.
        If LocalLogin() Then
            blnAccessGranted = True
        ElseIf RemoteLogin() Then
            blnAccessGranted = True
        ElseIf UnlockAdmin() Then
            ' The admin path only opens the admin form modally and then clears the inputs, leaving
            ' this dialog open with no DialogResult set.
            frmAdmin.ShowDialog()
            txtUsername.Text = ""
            txtPassword.Text = ""
            txtUsername.Focus()
            Exit Sub
        ElseIf StartInDemoMode() Then
            blnAccessGranted = True
        End If

        If blnAccessGranted Then
            ' Setting DialogResult to OK tells the code that showed this dialog that sign-in
            ' succeeded.
            DialogResult = DialogResult.OK
            Me.Close()
        Else
            Dim answer As DialogResult = MessageBox.Show("User name or password is incorrect.", "Invalid Login", _
                MessageBoxButtons.RetryCancel, MessageBoxIcon.Information)
            ' Retry clears both fields for another attempt; Cancel ends the whole application.
            If answer = Windows.Forms.DialogResult.Retry Then
                txtUsername.Text = ""
                txtPassword.Text = ""
                txtUsername.Focus()
            Else
                End
            End If
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        End
    End Sub

    ''' <summary>
    ''' Looks up the typed name and password in the local ARP.sdf Users table and, on a match,
    ''' copies the row into frmMain.
    ''' </summary>
    Private Function LocalLogin() As Boolean
        Dim blnLocalPass As Boolean = False
        Dim ConnStr As String = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091"
        Dim SQL_Conn As New SqlCeConnection(ConnStr)
        SQL_Conn.Open()
        Dim strSQL As String = "SELECT * FROM Users WHERE user_name = @user_name AND password = @password"
        Dim SQL_Comm As New SqlCeCommand(strSQL, SQL_Conn)
        SQL_Comm.Parameters.AddWithValue("@user_name", txtUsername.Text)
        SQL_Comm.Parameters.AddWithValue("@password", txtPassword.Text)
        Dim SQL_Reader As SqlCeDataReader = SQL_Comm.ExecuteReader()
        Dim secureData As New UserAccess

        ' Columns are read by position from SELECT *, so ordinals 1, 2 and 3 must remain name,
        ' password and type; if several rows match, the last one read wins.
        While SQL_Reader.Read()
            frmMain.UserName = SQL_Reader.GetString(1)
            frmMain.UserType = SQL_Reader.GetString(3)
            frmMain.SQLLocation = "Local"
            ' This must come before the UserAccess calls below so that they query ARP.sdf.
            frmAdmin.DataBase = "Local"
            frmMain.LockboxAccountsSQL = secureData.LockboxAccounts(SQL_Reader.GetString(1))
            frmMain.ARPAccountsSQL = secureData.ARPAccounts(SQL_Reader.GetString(1))
            frmMain.UserPass = SQL_Reader.GetString(2)
            blnLocalPass = True
        End While
        SQL_Reader.Close()
        SQL_Conn.Close()
        Return blnLocalPass
    End Function

    ''' <summary>
    ''' Same lookup as LocalLogin, but against the SQL Server named by frmMain.SQLConnectionString.
    ''' </summary>
    Private Function RemoteLogin() As Boolean
        Dim blnRemotePass As Boolean = False
        ' With no remote server configured, this returns False so OK_Click moves on to the next
        ' check.
        If frmMain.SQLConnectionString = "" Then
            Return blnRemotePass
        End If
        Using SQL_Conn As New SqlConnection(frmMain.SQLConnectionString)
            SQL_Conn.Open()
            Dim strSQL As String = "SELECT * FROM Users WHERE user_name = @user_name AND password = @password"
            Dim SQL_Comm As New SqlCommand(strSQL, SQL_Conn)
            SQL_Comm.Parameters.AddWithValue("@user_name", txtUsername.Text)
            SQL_Comm.Parameters.AddWithValue("@password", txtPassword.Text)
            Dim SQL_Reader As SqlDataReader = SQL_Comm.ExecuteReader()
            Dim secureData As New UserAccess

            While SQL_Reader.Read()
                frmMain.UserName = SQL_Reader.GetString(1)
                frmMain.UserType = SQL_Reader.GetString(3)
                frmMain.SQLLocation = "Remote"
                frmAdmin.DataBase = "Remote"
                frmMain.LockboxAccountsSQL = secureData.LockboxAccounts(SQL_Reader.GetString(1))
                frmMain.ARPAccountsSQL = secureData.ARPAccounts(SQL_Reader.GetString(1))
                frmMain.UserPass = SQL_Reader.GetString(2)
                blnRemotePass = True
            End While
            SQL_Reader.Close()
            SQL_Conn.Close()
        End Using
        Return blnRemotePass
    End Function

    ''' <summary>
    ''' Accepts the name "Admin" with a password that changes each day.
    ''' </summary>
    Private Function UnlockAdmin() As Boolean
        Dim accessGranted As Boolean = False
        If txtUsername.Text = "Admin" Then
            ' The seed is the day, month and year digits joined and converted to an integer, so
            ' every Random created on the same day gives the same first Next value, and that value
            ' is the password for the whole day.
            Dim random As System.Random = New System.Random(CInt(Now.Day & Now.Month & Now.Year))
            If (txtPassword.Text = random.Next.ToString) Then
                accessGranted = True
            End If
        End If
        Return accessGranted
    End Function

    ''' <summary>
    ''' Demo credentials are compared case-insensitively, so "demo"/"Demo" also work.
    ''' </summary>
    Private Function StartInDemoMode() As Boolean
        Dim blnDemoMode As Boolean = False
        If txtUsername.Text.ToUpper = "DEMO" And txtPassword.Text.ToUpper = "DEMO" Then
            Dim demoAccess As New UserAccess()
            frmMain.UserName = "DEMO"
            frmMain.UserType = "Administrator"
            frmMain.SQLLocation = "Demo"
            ' Setting DataBase to "Demo" makes UserAccess read its account lists from Demo.sdf.
            frmAdmin.DataBase = "Demo"
            frmMain.LockboxAccountsSQL = demoAccess.LockboxAccounts("DEMO")
            frmMain.ARPAccountsSQL = demoAccess.ARPAccounts("DEMO")
            frmMain.UserPass = "DEMO"
            blnDemoMode = True
        End If
        Return blnDemoMode
    End Function

End Class

''' <summary>
''' Holds a pair of front and rear image strings.
''' </summary>
Public Class ImageFiles

#Region "Private Variables"
    Private Front_Image As String
    Private Rear_Image As String
#End Region

#Region "Public Properties"
    Public Property FrontImage() As String
        Get
            Return Front_Image
        End Get
        Set(ByVal value As String)
            Front_Image = value
        End Set
    End Property

    Public Property RearImage() As String
        Get
            Return Rear_Image
        End Get
        Set(ByVal value As String)
            Rear_Image = value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Holds front and rear image contents as byte arrays.
''' </summary>
Public Class ImageBytes

#Region "Private Variables"
    Private Front_Image() As Byte
    Private Rear_Image() As Byte
#End Region

#Region "Public Properties"
    Public Property FrontImage() As Byte()
        Get
            Return Front_Image
        End Get
        Set(ByVal value() As Byte)
            Front_Image = value
        End Set
    End Property

    Public Property RearImage() As Byte()
        Get
            Return Rear_Image
        End Get
        Set(ByVal value() As Byte)
            Rear_Image = value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Builds per-user SQL filter fragments from the lockbox and account lists stored for that user,
''' using the database chosen by frmAdmin.DataBase.
''' </summary>
Public Class UserAccess

    ''' <summary>
    ''' Returns a fragment ending in " AND " that limits Data rows to the user's lockboxes, or an
    ''' empty string if the user has none, so a caller can prepend it to a WHERE clause unchanged.
    ''' </summary>
    Public Function LockboxAccounts(ByVal UserName As String) As String
        Dim ConnectionString As String

        ' Doubling single quotes keeps a name such as O'Neil inside the SQL string literal.
        Dim lockboxSQL As String = "SELECT Lockboxes FROM User_Lockbox WHERE user_id = '" & Replace(UserName, "'", "''") & "' ORDER BY id"
        Dim db_Conn As New clsDBconn()
        Dim ds As DataSet
        If frmAdmin.DataBase = "Local" Then
            ConnectionString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091"
            ds = db_Conn.SQL_CE_Data_Reader(lockboxSQL, ConnectionString)
        ElseIf frmAdmin.DataBase = "Demo" Then
            ConnectionString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091"
            ds = db_Conn.SQL_CE_Data_Reader(lockboxSQL, ConnectionString)
        Else
            ' Any DataBase value other than "Local" or "Demo", including "Remote", uses the remote
            ' SQL Server.
            ConnectionString = frmMain.SQLConnectionString
            ds = db_Conn.SQL_Data_Reader(lockboxSQL, ConnectionString)
        End If

        Dim SQL_Reader As DataTableReader = ds.CreateDataReader()

        Dim sb As New StringBuilder
        sb.Append("")
        sb.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")

        While SQL_Reader.Read()
            ' Each lockbox adds one OR-ed condition; the trailing " OR " is trimmed after the
            ' loop.
            sb.Append("((field_name = 'Lockbox Number') AND (field_value = '" & SQL_Reader.GetString(0).Replace("'", "''") & "')) OR ")
        End While

        SQL_Reader.Close()

        ' The prefix alone is 46 characters, so a length of 50 or less means no rows were read.
        If sb.Length > 50 Then
            ' Removes the final " OR ", then closes both opening parentheses and adds " AND " for
            ' the caller's next condition.
            sb.Remove((sb.Length() - 4), 4)
            sb.Append(")) AND ")
        Else
            ' With no lockboxes the prefix is discarded, giving an empty string so that no filter
            ' is applied.
            sb.Remove(0, sb.Length)
        End If
        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Same construction as LockboxAccounts, but it filters ARP_Data on DDA account values.
    ''' </summary>
    Public Function ARPAccounts(ByVal UserName As String) As String
        Dim ConnectionString As String
        Dim accountsSQL As String = "SELECT accounts FROM User_Accounts WHERE user_id = '" & Replace(UserName, "'", "''") & "' ORDER BY id"
        Dim db_Conn As New clsDBconn()
        Dim ds As DataSet
        If frmAdmin.DataBase = "Local" Then
            ConnectionString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091"
            ds = db_Conn.SQL_CE_Data_Reader(accountsSQL, ConnectionString)
        ElseIf frmAdmin.DataBase = "Demo" Then
            ConnectionString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=DB_PASSWORD;SSCE:Max Database Size=4091"
            ds = db_Conn.SQL_CE_Data_Reader(accountsSQL, ConnectionString)
        Else
            ConnectionString = frmMain.SQLConnectionString
            ds = db_Conn.SQL_Data_Reader(accountsSQL, ConnectionString)
        End If

        Dim SQL_Reader As DataTableReader = ds.CreateDataReader()

        Dim sb As New StringBuilder
        sb.Append("")
        sb.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")

        While SQL_Reader.Read()
            ' Account numbers are left-padded with zeros to 14 characters to match the stored
            ' field values; for example, "12345" becomes "00000000012345".
            sb.Append("((field_name = 'DDA Account') AND (field_value = '" & SQL_Reader.GetString(0).PadLeft(14, "0"c).Replace("'", "''") & "')) OR ")
        End While

        SQL_Reader.Close()

        ' This prefix is also 46 characters, so the same 50-character test detects an empty
        ' account list.
        If sb.Length > 50 Then
            sb.Remove((sb.Length() - 4), 4)
            sb.Append(")) AND ")
        Else
            sb.Remove(0, sb.Length)
        End If
        Return sb.ToString()

    End Function
End Class
