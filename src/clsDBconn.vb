Imports System.Data.SqlClient
Imports System.Data.SqlServerCe

Public Class clsDBconn
#Region "SQL Server CE Connection"
    ''' <summary>
    ''' Fill opens and closes a connection built from strCon on its own, so each call uses a
    ''' separate connection and puts every result table into the returned DataSet.
    ''' </summary>
    Function SQL_CE_Data_Reader(ByVal sql As String, ByVal strCon As String) As DataSet
        Dim ds As New DataSet
        Dim da As New SqlServerCe.SqlCeDataAdapter(sql, strCon)
        da.Fill(ds)
        Return ds
    End Function
    ''' <summary>
    ''' Opens a fresh connection for this one statement, and Using closes it even when
    ''' ExecuteNonQuery throws; the affected-row count is dropped.
    ''' </summary>
    Sub SQL_CE_Execute(ByVal sql As String, ByVal strCon As String)
        Using Conn As New SqlCeConnection(strCon)
            Conn.Open()
            Dim cmd As New SqlCeCommand(sql, Conn)
            cmd.ExecuteNonQuery()
            Conn.Close()
        End Using
    End Sub
    ''' <summary>
    ''' The caller must pass an open connection and keeps owning it; the result is the identity
    ''' value produced by the statement, as an Integer.
    ''' </summary>
    Function SQL_CE_Execute_Scalar(sql As String, ByVal myConnection As SqlCeConnection) As Integer
        Dim Cmd As New SqlCeCommand(sql, myConnection)

        Try
            Cmd.ExecuteNonQuery()
            ' Must run on the same connection as the statement just executed, because @@IDENTITY
            ' reports the last identity generated on that connection.
            Cmd = New SqlCeCommand("SELECT @@IDENTITY", myConnection)
            Return CInt(Cmd.ExecuteScalar)
        Catch ex As Exception
            My.Utils.SqlError(sql)
            My.Utils.ExceptionLog(ex)
            ' Logged, then handed on: the caller can't go on without the new row's identity.
            Throw
        End Try
    End Function
    Sub SQL_CE_Execute_Connection_Open(ByVal sql As String, ByVal myConnection As SqlCeConnection)
        Dim Cmd As New SqlCeCommand(sql, myConnection)
        Cmd.ExecuteNonQuery()
    End Sub
#End Region
#Region "SQL Server Connection"
    Function SQL_Data_Reader(ByVal sql As String, ByVal strCon As String) As DataSet
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter(sql, strCon)
        ' CommandTimeout counts seconds, so 6000 allows 100 minutes before the query times out.
        da.SelectCommand.CommandTimeout = 6000

        da.Fill(ds)
        Return ds
    End Function
    Sub SQL_Execute(ByVal sql As String, ByVal strCon As String)
        Using Conn As New SqlClient.SqlConnection(strCon)
            Conn.Open()
            Dim cmd As New SqlClient.SqlCommand(sql, Conn)
            cmd.CommandTimeout = 6000
            cmd.ExecuteNonQuery()
            Conn.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Runs on the caller's already-open connection with the same 100-minute timeout, and leaves
    ''' the connection open.
    ''' </summary>
    Sub SQL_Execute_Connection_Open(ByVal sql As String, ByVal myConnection As SqlClient.SqlConnection)
        Dim Cmd As New SqlClient.SqlCommand(sql, myConnection)
        Cmd.CommandTimeout = 6000
        Cmd.ExecuteNonQuery()
    End Sub
#End Region
End Class
