' Stand-in for System.Data.SqlServerCe (SQL Server Compact), which is Windows-only: the classes the program
' calls, over SQLite through Mono's own provider (Mono.Data.Sqlite). One .sdf file is one SQLite file; the
' T-SQL the program sends is translated where SQLite differs (TSql.vb). The pwd part is not checked.
Imports System.Collections
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Enum RepairOption
        DeleteCorruptedRows = 0
        RecoverCorruptedRows = 1
    End Enum

    Public Class SqlCeConnection
        Inherits DbConnection
        Friend ReadOnly Db As New SqliteConnection()
        Private cs As String = ""

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(TSqlDateTime))
        End Sub
        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return cs
            End Get
            Set(value As String)
                cs = value
                Db.ConnectionString = "Data Source=" & FilePath(value)
            End Set
        End Property

        ' The file named by "Data Source" (or "DataSource"): the code's Windows path mapped to this machine.
        Friend Shared Function FilePath(connectionString As String) As String
            Dim b As New DbConnectionStringBuilder() With {.ConnectionString = connectionString}
            Dim p As Object = Nothing
            If Not b.TryGetValue("Data Source", p) Then b.TryGetValue("DataSource", p)
            Dim s As String = CStr(p)
            If s Is Nothing OrElse Path.DirectorySeparatorChar = "\"c Then Return s
            s = s.Replace("\"c, "/"c)
            If s.Length > 1 AndAlso s(1) = ":"c Then s = s.Substring(2)
            If Not File.Exists(s) AndAlso Directory.Exists(Path.GetDirectoryName(s)) Then
                For Each f In Directory.GetFiles(Path.GetDirectoryName(s))
                    If String.Equals(Path.GetFileName(f), Path.GetFileName(s), StringComparison.OrdinalIgnoreCase) Then Return f
                Next
            End If
            Return s
        End Function

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return FilePath(cs)
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' This value is fixed, whereas SQL Server Compact reports the version of the
                ' engine that opened the file.
                Return "4.0"
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Db.State
            End Get
        End Property
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Public Overrides Sub Open()
            ' A missing file raises FileNotFoundException here, whereas SQL Server Compact raises
            ' SqlCeException.
            If Not File.Exists(DataSource) Then Throw New FileNotFoundException("The database file cannot be found.", DataSource)
            Db.Open()
        End Sub
        Public Overrides Sub Close()
            Db.Close()
        End Sub
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Db.BeginTransaction(isolationLevel)
        End Function
        Public Shadows Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand("", Me)
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Db.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SqlCeCommand
        Inherits DbCommand
        Friend ReadOnly Cmd As New SqliteCommand()
        Private ReadOnly pars As New SqlCeParameterCollection(Cmd.Parameters)
        Private conn As SqlCeConnection
        Private text As String = ""

        Public Sub New()
        End Sub
        Public Sub New(commandText As String)
            text = commandText
        End Sub
        Public Sub New(commandText As String, connection As SqlCeConnection)
            text = commandText
            conn = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return text
            End Get
            Set(value As String)
                text = value
            End Set
        End Property
        Public Overrides Property CommandTimeout As Integer
        ''' <summary>
        ''' The value is stored but never applied, so every command runs as text, whereas SQL Server
        ''' Compact also opens a table by name under CommandType.TableDirect.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        Public Shadows Property Connection As SqlCeConnection
            Get
                Return conn
            End Get
            Set(value As SqlCeConnection)
                conn = value
            End Set
        End Property
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return conn
            End Get
            Set(value As DbConnection)
                conn = CType(value, SqlCeConnection)
            End Set
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Cmd.Transaction
            End Get
            Set(value As DbTransaction)
                Cmd.Transaction = CType(value, SqliteTransaction)
            End Set
        End Property
        Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return pars
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return pars
            End Get
        End Property
        Public Overrides Sub Cancel()
            Cmd.Cancel()
        End Sub
        ''' <summary>
        ''' Does nothing, whereas SQL Server Compact prepares the command on its open connection.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Cmd.CreateParameter()
        End Function

        ' Hands the translated text to SQLite on the connection's SQLite connection.
        Private Function Ready() As SqliteCommand
            If conn Is Nothing OrElse conn.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection.")
            Cmd.Connection = conn.Db
            Cmd.CommandText = TSql.Translate(text, conn.Db)
            Return Cmd
        End Function
        Public Overrides Function ExecuteNonQuery() As Integer
            Return Ready().ExecuteNonQuery()
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Using r = ExecuteReader()
                Return If(r.Read(), r.GetValue(0), Nothing)
            End Using
        End Function
        Public Shadows Function ExecuteReader() As SqlCeDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function
        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As SqlCeDataReader
            Return New SqlCeDataReader(Ready().ExecuteReader(behavior))
        End Function
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Cmd.Dispose()
            MyBase.Dispose(disposing)
        End Sub
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    ' The command's parameters (@name), kept in the SQLite command's own collection.
    Public Class SqlCeParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly p As SqliteParameterCollection
        Friend Sub New(inner As SqliteParameterCollection)
            p = inner
        End Sub
        Public Function AddWithValue(parameterName As String, value As Object) As DbParameter
            Return p.AddWithValue(parameterName, If(value, DBNull.Value))
        End Function
        Public Overrides ReadOnly Property Count As Integer
            Get
                Return p.Count
            End Get
        End Property
        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return p.SyncRoot
            End Get
        End Property
        Public Overrides Function Add(value As Object) As Integer
            Return p.Add(value)
        End Function
        Public Overrides Sub AddRange(values As Array)
            p.AddRange(values)
        End Sub
        Public Overrides Function Contains(value As Object) As Boolean
            Return p.Contains(value)
        End Function
        Public Overrides Function Contains(value As String) As Boolean
            Return p.Contains(value)
        End Function
        Public Overrides Sub CopyTo(array As Array, index As Integer)
            p.CopyTo(array, index)
        End Sub
        Public Overrides Sub Clear()
            p.Clear()
        End Sub
        Public Overrides Function GetEnumerator() As IEnumerator
            Return p.GetEnumerator()
        End Function
        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return p(index)
        End Function
        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return p(parameterName)
        End Function
        Public Overrides Function IndexOf(value As Object) As Integer
            Return p.IndexOf(value)
        End Function
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return p.IndexOf(parameterName)
        End Function
        Public Overrides Sub Insert(index As Integer, value As Object)
            p.Insert(index, value)
        End Sub
        Public Overrides Sub Remove(value As Object)
            p.Remove(value)
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            p.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(parameterName As String)
            p.RemoveAt(parameterName)
        End Sub
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            p(index) = CType(value, SqliteParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            p(parameterName) = CType(value, SqliteParameter)
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Inherits DbDataAdapter
        Public Sub New()
        End Sub
        Public Sub New(selectCommandText As String, selectConnection As SqlCeConnection)
            SelectCommand = New SqlCeCommand(selectCommandText, selectConnection)
        End Sub
        Public Sub New(selectCommandText As String, selectConnectionString As String)
            Me.New(selectCommandText, New SqlCeConnection(selectConnectionString))
        End Sub
        Public Shadows Property SelectCommand As SqlCeCommand
            Get
                Return CType(MyBase.SelectCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
    End Class

    Public Class SqlCeEngine
        Implements IDisposable
        Public Property LocalConnectionString As String
        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            LocalConnectionString = connectionString
        End Sub

        ' Makes a new, empty database file.
        Public Sub CreateDatabase()
            Dim f = SqlCeConnection.FilePath(LocalConnectionString)
            ' An existing file raises IOException here, whereas SQL Server Compact raises
            ' SqlCeException.
            If File.Exists(f) Then Throw New IOException("The database file already exists: " & f)
            SqliteConnection.CreateFile(f)
        End Sub

        ' Checks the file and rebuilds it compacted (SQLite's integrity check and VACUUM).
        Public Sub Repair(connectionString As String, options As RepairOption)
            Using c As New SqlCeConnection(If(connectionString, LocalConnectionString))
                c.Open()
                Using cmd As New SqliteCommand("PRAGMA integrity_check", c.Db)
                    Dim res = CStr(cmd.ExecuteScalar())
                    ' A failed check only throws InvalidDataException, and options is never read,
                    ' whereas SQL Server Compact's Repair deletes or recovers the corrupted rows
                    ' as the option asks.
                    If res <> "ok" Then Throw New InvalidDataException(res)
                    cmd.CommandText = "VACUUM"
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
