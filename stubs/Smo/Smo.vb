' Stand-in for SQL Server Management Objects (Microsoft.SqlServer.Management.Smo / .Common), whose package
' needs Windows: only the members the program calls, asked of the server through SqlClient.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.Sockets

Namespace Microsoft.SqlServer.Management.Common
    Public Class ServerConnection
        Public Property ServerInstance As String
        Public Property Login As String
        Public Property Password As String
        Public Property LoginSecure As Boolean = True

        Public Sub New(ByVal serverInstance As String)
            Me.ServerInstance = serverInstance
        End Sub

        Public Sub New(ByVal serverInstance As String, ByVal userName As String, ByVal password As String)
            Me.ServerInstance = serverInstance : Login = userName : Me.Password = password : LoginSecure = False
        End Sub

        Friend ReadOnly Property ConnectionString As String
            Get
                Dim b As New SqlConnectionStringBuilder() With {.DataSource = ServerInstance, .InitialCatalog = "master"}
                If LoginSecure Then
                    b.IntegratedSecurity = True
                Else
                    b.UserID = Login : b.Password = Password
                End If
                Return b.ConnectionString
            End Get
        End Property
    End Class
End Namespace

Namespace Microsoft.SqlServer.Management.Smo
    Public Class Database
        Public Property Name As String
    End Class

    Public Class Server
        Private ReadOnly conn As Common.ServerConnection

        Public Sub New(ByVal connection As Common.ServerConnection)
            conn = connection
        End Sub

        ' Read from the server on each call: the names in sys.databases.
        Public ReadOnly Property Databases As List(Of Database)
            Get
                Dim list As New List(Of Database)
                Using c As New SqlConnection(conn.ConnectionString)
                    c.Open()
                    Using cmd As New SqlCommand("SELECT name FROM sys.databases ORDER BY name", c), r = cmd.ExecuteReader()
                        While r.Read()
                            list.Add(New Database With {.Name = r.GetString(0)})
                        End While
                    End Using
                End Using
                Return list
            End Get
        End Property
    End Class

    Public NotInheritable Class SmoApplication
        Private Sub New()
        End Sub

        ' The SQL servers answering on this machine: 127.0.0.1 on port 1433 and on each port listed in the
        ' environment variable SQLSERVER_PORTS (comma or space separated). The one on 1433 is named
        ' "127.0.0.1", others "127.0.0.1,port" (SqlClient's form of host and port).
        Public Shared Function EnumAvailableSqlServers(ByVal localOnly As Boolean) As DataTable
            Dim t As New DataTable("SqlServers")
            For Each col In {"Name", "Server", "Instance", "Version"}
                t.Columns.Add(col, GetType(String))
            Next
            t.Columns.Add("IsClustered", GetType(Boolean))
            t.Columns.Add("IsLocal", GetType(Boolean))
            Dim ports As New List(Of Integer) From {1433}
            For Each s In If(Environment.GetEnvironmentVariable("SQLSERVER_PORTS"), "").Split(New Char() {","c, " "c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim p As Integer
                If Integer.TryParse(s, p) AndAlso p > 0 AndAlso p < 65536 AndAlso Not ports.Contains(p) Then ports.Add(p)
            Next
            For Each p In ports
                If Answers(p) Then t.Rows.Add(If(p = 1433, "127.0.0.1", "127.0.0.1," & p), "127.0.0.1", "", "", False, True)
            Next
            Return t
        End Function

        ' Answers if a TDS PRELOGIN (version option only) gets a tabular-result packet back within half a second.
        Private Shared Function Answers(ByVal port As Integer) As Boolean
            Using cl As New TcpClient()
                Try
                    If Not cl.ConnectAsync("127.0.0.1", port).Wait(500) Then Return False
                    Dim s = cl.GetStream()
                    s.Write(New Byte() {&H12, 1, 0, 20, 0, 0, 0, 0, 0, 0, 6, 0, 6, &HFF, 9, 0, 0, 0, 0, 0}, 0, 20)
                    s.ReadTimeout = 500
                    Return s.ReadByte() = 4
                Catch
                    Return False
                End Try
            End Using
        End Function
    End Class
End Namespace
