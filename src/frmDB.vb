' Lets the user pick a SQL Server, an authentication mode and a database, checks that choice, and
' saves it for the rest of the program. When the form is shown, it lists the servers it finds plus
' a "(none)" entry and restores any earlier settings from frmMain.SQLXML. The database list is
' filled through SMO on the first click of its combo box or on Refresh, and changing the server or
' authentication mode empties it so it reloads. OK tests the connection, stores the connection
' string on frmMain, and writes the settings as XML that is encrypted into db.txt; choosing
' "(none)" or giving up deletes db.txt and clears the string instead.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.IO
Imports System.Xml

Public Class frmDB

    ''' <summary>
    ''' Windows authentication needs no credentials, so the fields are blanked and locked, and the
    ''' database list is emptied because it was read with the previous login.
    ''' </summary>
    Private Sub rbWindowsAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWindowsAuthentication.CheckedChanged

        If Me.rbWindowsAuthentication.Checked = True Then
            Me.lblUser.ForeColor = Color.DimGray : Me.lblPassword.ForeColor = Color.DimGray
            Me.txtUserName.Text = "" : Me.txtPassword.Text = ""
            Me.txtUserName.ReadOnly = True : Me.txtPassword.ReadOnly = True
            Me.txtUserName.Enabled = False : Me.txtPassword.Enabled = False
            Me.cboDatabase.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Unlocks the credential fields but leaves them empty, and empties the database list so the
    ''' next click lists databases again using the new login.
    ''' </summary>
    Private Sub rbSQLAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSQLAuthentication.CheckedChanged

        If Me.rbSQLAuthentication.Checked = True Then
            Me.lblUser.ForeColor = Color.Black : Me.lblPassword.ForeColor = Color.Black
            Me.txtUserName.ReadOnly = False : Me.txtPassword.ReadOnly = False
            Me.txtUserName.Enabled = True : Me.txtPassword.Enabled = True
            Me.cboDatabase.Items.Clear()
        End If

    End Sub

    Private Sub cboDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDatabase.Click

        ' Because the server and authentication handlers empty the list, the next click after
        ' either change loads it again, while Refresh always loads it again.
        If Me.cboDatabase.Items.Count > 0 Then Exit Sub 'don't reload the database combo box if it already has items

        LoadDatabaseList()

    End Sub

    ''' <summary>
    ''' Connects through SMO with the same authentication choice as TestConnection, then replaces
    ''' the combo items with each database name on the server. DoEvents lets the wait label paint
    ''' and keeps the form responsive during the enumeration. On any error a message box shows it
    ''' and the list may stay empty or partly filled, and the label is still hidden because those
    ''' final lines are outside the Try.
    ''' </summary>
    Private Sub LoadDatabaseList()

        lblDBWait.Visible = True
        My.Application.DoEvents()

        Dim objServer As Server
        Dim objDatabase As Database
        Dim objSQLServerConnection As ServerConnection

        Try
            If rbSQLAuthentication.Checked = True Then
                objSQLServerConnection = New ServerConnection(cboServer.Text, Me.txtUserName.Text, Me.txtPassword.Text)
            Else
                objSQLServerConnection = New ServerConnection(Me.cboServer.Text)
                ' LoginSecure makes SMO sign in with the current Windows account rather than a
                ' user name and password.
                objSQLServerConnection.LoginSecure = True
            End If

            objServer = New Server(objSQLServerConnection)

            ' Clearing here, rather than at the start, means a failed connection before this point
            ' leaves the old list in place.
            cboDatabase.Items.Clear()

            For Each objDatabase In objServer.Databases
                cboDatabase.Items.Add(objDatabase.Name)
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            objDatabase = Nothing
            objServer = Nothing
        End Try

        lblDBWait.Visible = False
        My.Application.DoEvents()

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        LoadDatabaseList()

    End Sub

    ''' <summary>
    ''' Passes only when both steps succeed: opening the connection and querying a Verification
    ''' table. A failure to open goes to the outer Catch, which shows a message only when
    ''' ShowResults is True. A failed query means the database is reachable but not set up for this
    ''' program. That prompt appears even when ShowResults is False, and either answer returns
    ''' False.
    ''' </summary>
    Private Function TestConnection(ByVal ShowResults As Boolean) As Boolean

        Try
            Dim dbconnection As SqlConnection

            If Me.rbSQLAuthentication.Checked = True Then 'A User Name and Password are required for SQL Authentication connections
                dbconnection = New SqlConnection(ConnectionString(cboServer.Text, cboDatabase.Text, txtUserName.Text, txtPassword.Text))
                dbconnection.Open()
            Else
                dbconnection = New SqlConnection(ConnectionString(cboServer.Text, cboDatabase.Text, Nothing, Nothing))
                dbconnection.Open()
            End If

            Try
                ' Any database without a readable Verification table fails here, whatever the
                ' login.
                Dim dbcommand As SqlCommand = New SqlCommand("Select * FROM Verification", dbconnection)
                dbcommand.ExecuteReader()

                If ShowResults = True Then
                    MessageBox.Show("Test connection succeeded!", "Valid Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Return True
            Catch ex As Exception
                If MessageBox.Show("The database selected is not configured for use with this software.  Would you like to create a database on the specified server?", "Invalid Connection", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Return False
                Else
                    Return False
                End If
            Finally
                ' Closing the connection closes its reader too.
                dbconnection.Close()
            End Try

        Catch ex As Exception
            If ShowResults = True Then
                MessageBox.Show("Could not make a connection to the specified database.", "Invalid Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Return False
        End Try

    End Function

    ''' <summary>
    ''' The connection string for a server and database: SQL authentication with UserName and
    ''' Password, or Windows authentication when UserName is Nothing. The builder quotes a value
    ''' that holds a semicolon or an equals sign.
    ''' </summary>
    Friend Shared Function ConnectionString(ByVal Server As String, ByVal Database As String, ByVal UserName As String, ByVal Password As String) As String
        ' Only Nothing selects Windows authentication; an empty UserName still produces a SQL
        ' login. For example, server "srv", database "db" and UserName Nothing give Data Source
        ' srv, Initial Catalog db and Integrated Security True.
        Dim builder As New SqlConnectionStringBuilder With {.DataSource = Server, .InitialCatalog = Database}
        If UserName Is Nothing Then
            builder.IntegratedSecurity = True
            builder.PersistSecurityInfo = False
        Else
            builder.UserID = UserName
            builder.Password = Password
        End If
        Return builder.ConnectionString
    End Function

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        TestConnection(True)

    End Sub

    ''' <summary>
    ''' Three outcomes: "(none)" clears the saved settings; a passing test saves them and closes the
    ''' form; a failing test lets the user retry with the form open, or clear the settings.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        'Save the connection information as an XML file, encrypted in a file called "db.txt"

        'kill the connection information if no server chosen
        If cboServer.Text = "(none)" Then
            ' The saved file is removed and the connection string emptied; SQLLocation falls back
            ' to "Local" unless it is "Demo".
            If My.Computer.FileSystem.FileExists("db.txt") Then
                My.Computer.FileSystem.DeleteFile("db.txt")
            End If
            frmMain.SQLConnectionString = ""
            If Not frmMain.SQLLocation = "Demo" Then
                frmMain.SQLLocation = "Local"
            End If
            Me.Close()
            Exit Sub
        End If
        'test the connection, and if it's good, save everything 
        If TestConnection(False) = True Then
        ' The string is built from the same inputs that TestConnection just checked, so what is
        ' stored is what passed.
        If rbSQLAuthentication.Checked = True Then 'A User Name and Password are required for SQL Authentication connections
            frmMain.SQLConnectionString = ConnectionString(cboServer.Text, cboDatabase.Text, txtUserName.Text, txtPassword.Text)
        Else
            frmMain.SQLConnectionString = ConnectionString(cboServer.Text, cboDatabase.Text, Nothing, Nothing)
        End If

        ' Create the document, and add the root element 
        Dim doc As XmlDocument = New XmlDocument()
        ' The layout is Root containing Server, Database and Authentication, which holds Type and,
        ' for SQL only, UID and Password. frmDB_Shown reads these children by position, so their
        ' order must stay the same.
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "UTF-8", ""))
        Dim rootNode As XmlElement = doc.CreateElement("Root")

        'here is the server
        Dim Node As XmlElement = doc.CreateElement("Server")
        Node.InnerText = cboServer.Text
        rootNode.AppendChild(Node)

        'here is the database
        Node = doc.CreateElement("Database")
        Node.InnerText = cboDatabase.Text
        rootNode.AppendChild(Node)

        'here are the authentication properties
        Node = doc.CreateElement("Authentication")

        'here is the type of authentication
        Dim ChildNode As XmlElement = doc.CreateElement("Type")
        If rbSQLAuthentication.Checked = True Then
            ChildNode.InnerXml = "SQL"
            Node.AppendChild(ChildNode)

            'here is the UID and PWD
            ChildNode = doc.CreateElement("UID")
            ChildNode.InnerText = txtUserName.Text
            Node.AppendChild(ChildNode)

            ChildNode = doc.CreateElement("Password")
            ChildNode.InnerText = txtPassword.Text
            Node.AppendChild(ChildNode)

        Else
            ChildNode.InnerXml = "Windows"
            Node.AppendChild(ChildNode)
        End If

        'save the auth properties
        rootNode.AppendChild(Node)
        'save everything
        doc.AppendChild(rootNode)
        ' The plain XML goes to dbconn.txt first because the encryptor works from file to file;
        ' both names are relative, so they depend on the current working directory.
        doc.Save("dbconn.txt") 'first, save the document as dbconn.txt.  We want to end with it encrypted and saved as db.txt

        'Encrypt the file here
        Dim encryption As New clsEncrypt
        ' The key and IV come from clsEncrypt using the fixed strings shown, so anything that
        ' reads db.txt must build the same pair to decrypt it.
        encryption.EncryptOrDecryptFile("dbconn.txt", "db.txt", encryption.CreateKey("ENCRYPTION_KEY_PLACEHOLDER"), encryption.CreateIV("ENCRYPTION_IV_PLACEHOLDER"), clsEncrypt.CryptoAction.ActionEncrypt)
        My.Computer.FileSystem.DeleteFile("dbconn.txt")

        MessageBox.Show("Connection properties have been saved.", "Valid Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Else
            ' Answering Yes leaves the form open for another try; answering No clears the settings
            ' the same way as choosing "(none)".
            If MessageBox.Show("Could not make a connection to the specified database. Would you like to try again?", "Invalid Connection", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.No Then
                'kill the connection information
                If My.Computer.FileSystem.FileExists("db.txt") Then 'kill the file as it won't be needed in the old form
                    My.Computer.FileSystem.DeleteFile("db.txt")
                End If
                frmMain.SQLConnectionString = ""
                If Not frmMain.SQLLocation = "Demo" Then
                    frmMain.SQLLocation = "Local"
                End If
                Me.Close()
            End If
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        Me.Close()

    End Sub

    Private Sub frmDB_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Server discovery can take a while, so the title shows progress and DoEvents repaints it
        ' before the search starts.
        Me.Text = "Loading Remote Connection Properties..."
        My.Application.DoEvents()

        Me.cboServer.Items.Clear()
        ' "(none)" is added first, so it always sits at index 0 ahead of any server that is found.
        Me.cboServer.Items.Add("(none)")
        'collect the list of servers
        Dim dtServers As DataTable
        ' Passing False asks SMO to search the network rather than only the local machine.
        dtServers = SmoApplication.EnumAvailableSqlServers(False)

        If dtServers.Rows.Count > 0 Then
            For Each row As DataRow In dtServers.Rows
                Me.cboServer.Items.Add(row.Item("Name"))
            Next
        End If

        'collect information from an existing connection xml file
        If Not frmMain.SQLXML = "" Then
        ' SQLXML is expected to use the same layout that OK_Click writes.
        Dim doc As New XmlDocument()
        doc.LoadXml(frmMain.SQLXML)
        Dim nodes As XmlNodeList
        Dim node As XmlNode

            ' Authentication is restored before the server so that the database list loaded below
            ' uses the saved mode and credentials.
            nodes = doc.SelectNodes("/Root/Authentication")
            For Each node In nodes
                ' Children are read by position: 0 is Type, 1 is UID and 2 is Password.
                If node.ChildNodes(0).InnerXml = "SQL" Then
                    Me.rbSQLAuthentication.Checked = True
                    Me.txtUserName.Text = node.ChildNodes(1).InnerText
                    Me.txtPassword.Text = node.ChildNodes(2).InnerText
                Else
                    Me.rbWindowsAuthentication.Checked = True
                End If
            Next
            nodes = doc.SelectNodes("/Root")
            ' Setting the server's SelectedIndex fires cboServer_SelectedIndexChanged, which
            ' empties the database list, so the list must be loaded after the server is set.
            For Each node In nodes
                'set the server 
                Me.cboServer.SelectedIndex = Me.cboServer.Items.IndexOf(node.ChildNodes(0).InnerText)
                ' A saved server that the search did not list is typed in as the user would.
                If Me.cboServer.SelectedIndex < 0 Then Me.cboServer.Text = node.ChildNodes(0).InnerText
                ' The list is loaded now, not on a click, so that the saved database can be
                ' selected by name; IndexOf gives -1 if it is not found, which leaves nothing
                ' selected.
                LoadDatabaseList()
                'set the db
                Me.cboDatabase.SelectedIndex = Me.cboDatabase.Items.IndexOf(node.ChildNodes(1).InnerText)
            Next
            'close references
            doc = Nothing : nodes = Nothing : node = Nothing
        End If

        ' The connection controls are enabled only once the search and the restore have finished.
        Me.grpRemote.Enabled = True

        Me.Text = "Database Connection"

    End Sub

    Private Sub cboServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboServer.SelectedIndexChanged

        ' Emptying the list makes the next database click list the newly chosen server's
        ' databases.
        Me.cboDatabase.Items.Clear()

    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

        ' ShowDialog blocks this form until the create-database form closes.
        frmCreateDB.ShowDialog()

    End Sub
End Class
