' Part of the stand-in for System.Data.SqlServerCe (SQL Server Compact): turns the T-SQL that the callers
' send into SQLite's, rule by rule, only where SQLite differs:
'  - CREATE TABLE: IDENTITY columns are filled from the rowid by a trigger (so @@IDENTITY = last_insert_rowid()),
'    text columns compare without case (COLLATE NOCASE, as SQL Server Compact's default collation does), and
'    DATETIME columns are kept as 'yyyy-MM-dd HH:mm:ss' text (sorts as dates) by triggers;
'  - ALTER TABLE t ALTER COLUMN c type: the declared type is rewritten in the schema;
'  - text literals get COLLATE NOCASE, so that comparisons with expressions also ignore case;
'  - CONVERT(DATETIME, x), with the literals it is compared with, becomes tsql_datetime(x).
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ' tsql_datetime(x): x read as T-SQL reads a datetime string (us_english), as 'yyyy-MM-dd HH:mm:ss', or
    ' NULL when it is no date. tsql_datetime(x, 0): that date as T-SQL turns a datetime into text (style 0),
    ' e.g. 'Jan 15 2010 12:00AM', for LIKE.
    <SqliteFunction(Name:="tsql_datetime", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class TSqlDateTime
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d As Date, s = Convert.ToString(args(0)).Trim(), us = CultureInfo.GetCultureInfo("en-US")
            If Not Date.TryParse(s, us, DateTimeStyles.None, d) AndAlso Not Date.TryParseExact(s, "yyyyMMdd", us, DateTimeStyles.None, d) Then Return Nothing
            If args.Length = 1 Then Return d.ToString("yyyy-MM-dd HH:mm:ss", us)
            Return String.Format(us, "{0:MMM} {1,2} {0:yyyy} {2,2}:{0:mmtt}", d, d.Day, (d.Hour + 11) Mod 12 + 1)
        End Function
    End Class

    Friend Module TSql
        Private Const O As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Private Const Lit As String = "('(?:[^']|'')*')"

        Function Translate(sql As String, db As SqliteConnection) As String
            Dim m = Regex.Match(sql, "^\s*CREATE\s+TABLE\s+(?:\[?dbo\]?\.)?([\w\[\]""]+)\s*\((.*)\)[^)]*$", O)
            If m.Success Then Return CreateTable(m.Groups(1).Value, m.Groups(2).Value)
            m = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?\s+ALTER\s+COLUMN\s+\[?(\w+)\]?\s+(.*?)\s*;?\s*$", O)
            If m.Success Then Return AlterColumn(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value, db)
            sql = ConvertDates(Regex.Replace(sql, "@@IDENTITY|SCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", O))
            ' Text literals with letters compare without case, also against expressions such as LTRIM(x).
            Return Regex.Replace(sql, Lit, Function(t) If(Regex.IsMatch(t.Value, "[A-Za-z]"), t.Value & " COLLATE NOCASE", t.Value))
        End Function

        ' CONVERT(DATETIME, x) op 'literal' / BETWEEN 'a' AND 'b' compare as dates; CONVERT(DATETIME, x) LIKE as text.
        Private Function ConvertDates(sql As String) As String
            Dim re As New Regex("CONVERT\s*\(\s*(?:SMALL)?DATETIME\s*,", O)
            Dim m = re.Match(sql)
            While m.Success
                Dim close = CloseOf(sql, m.Index + m.Value.IndexOf("("c))
                Dim arg = sql.Substring(m.Index + m.Length, close - m.Index - m.Length)
                Dim rest = sql.Substring(close + 1)
                Dim t = Regex.Match(rest, "^\s*((?:NOT\s+)?BETWEEN\s+)" & Lit & "(\s+AND\s+)" & Lit, O)
                If t.Success Then
                    rest = " " & t.Groups(1).Value & "tsql_datetime(" & t.Groups(2).Value & ")" & t.Groups(3).Value & "tsql_datetime(" & t.Groups(4).Value & ")" & rest.Substring(t.Length)
                Else
                    t = Regex.Match(rest, "^\s*(<=|>=|<>|!=|!<|!>|=|<|>)\s*" & Lit, O)
                    If t.Success Then rest = " " & t.Groups(1).Value & " tsql_datetime(" & t.Groups(2).Value & ")" & rest.Substring(t.Length)
                End If
                Dim style = If(Regex.IsMatch(rest, "^\s*(NOT\s+)?LIKE\b", O), ", 0", "")
                Dim head = sql.Substring(0, m.Index) & "tsql_datetime(" & arg & style & ")"
                sql = head & rest
                m = re.Match(sql, head.Length)
            End While
            Return sql
        End Function

        ' Index of the ")" that closes the "(" at index open (quotes skipped).
        Private Function CloseOf(s As String, open As Integer) As Integer
            Dim depth = 0, q = False
            For i = open To s.Length - 1
                If s(i) = "'"c Then q = Not q
                If q Then Continue For
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then depth -= 1
                If depth = 0 Then Return i
            Next
            Throw New ArgumentException("Unbalanced parentheses in: " & s)
        End Function

        ' Splits at the commas that are not inside parentheses or quotes.
        Private Function SplitTop(s As String) As List(Of String)
            Dim parts As New List(Of String), depth = 0, start = 0, q = False
            For i = 0 To s.Length - 1
                If s(i) = "'"c Then q = Not q
                If q Then Continue For
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then depth -= 1
                If s(i) = ","c AndAlso depth = 0 Then
                    parts.Add(s.Substring(start, i - start).Trim())
                    start = i + 1
                End If
            Next
            parts.Add(s.Substring(start).Trim())
            Return parts
        End Function

        Private Function CreateTable(table As String, body As String) As String
            Dim ident As String = Nothing, dates As New List(Of String), defs As New List(Of String)
            For Each d In SplitTop(body)
                defs.Add(ColumnDef(d, ident, dates))
            Next
            Dim sb As New StringBuilder("CREATE TABLE " & table & " (" & String.Join(", ", defs) & ")")
            Dim bare = table.Trim("["c, "]"c, """"c)
            Dim sets As New List(Of String), checks As New List(Of String)
            If ident IsNot Nothing Then sets.Add(ident & " = NEW.rowid")
            For Each c In dates
                sets.Add(c & " = tsql_datetime(NEW." & c & ")")
                checks.Add("(NEW." & c & " IS NOT NULL AND tsql_datetime(NEW." & c & ") IS NULL)")
            Next
            Dim check = If(checks.Count = 0, "", "SELECT RAISE(ABORT, 'Conversion failed when converting date and/or time from character string.') WHERE " & String.Join(" OR ", checks) & "; ")
            If sets.Count > 0 Then sb.Append("; CREATE TRIGGER [" & bare & "_tsql_insert] AFTER INSERT ON " & table & " BEGIN " & check & "UPDATE " & table & " SET " & String.Join(", ", sets) & " WHERE rowid = NEW.rowid; END")
            If dates.Count > 0 Then sb.Append("; CREATE TRIGGER [" & bare & "_tsql_update] AFTER UPDATE OF " & String.Join(", ", dates) & " ON " & table & " BEGIN " & check & "UPDATE " & table & " SET " & String.Join(", ", sets.FindAll(Function(x) x.Contains("tsql_datetime"))) & " WHERE rowid = NEW.rowid; END")
            Return sb.ToString()
        End Function

        ' One column definition in SQLite's terms; notes the IDENTITY column and the DATETIME columns.
        Private Function ColumnDef(d As String, ByRef ident As String, dates As List(Of String)) As String
            d = Regex.Replace(d, "\s+COLLATE\s+\w+|\b(NON)?CLUSTERED\b", "", O)
            d = Regex.Replace(d, "\(\s*MAX\s*\)", "", O)
            Dim m = Regex.Match(d, "^(\[[^\]]+\]|""[^""]+""|\w+)\s+(\w+)", O)
            If Not m.Success OrElse Regex.IsMatch(m.Groups(1).Value, "^(CONSTRAINT|PRIMARY|UNIQUE|FOREIGN|CHECK)$", O) Then Return d
            Dim type = m.Groups(2).Value
            If Regex.IsMatch(d, "\bIDENTITY\b", O) Then
                ident = m.Groups(1).Value
                d = Regex.Replace(d, "\s*\bIDENTITY\b\s*(\([^)]*\))?|\s*\bNOT\s+NULL\b", "", O)
            End If
            If Regex.IsMatch(type, "^(N?(VAR)?CHAR|N?TEXT)$", O) Then d &= " COLLATE NOCASE"
            If Regex.IsMatch(type, "^(SMALL)?DATETIME2?$", O) Then dates.Add(m.Groups(1).Value)
            Return d
        End Function

        ' SQLite keeps any type in a column, so only the declared type (which sets the .NET type read back)
        ' is rewritten in the stored CREATE TABLE, the way SQLite's documentation allows for such changes.
        Private Function AlterColumn(table As String, column As String, type As String, db As SqliteConnection) As String
            Dim old As String, version As Long
            Using c As New SqliteCommand("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @t COLLATE NOCASE", db)
                c.Parameters.AddWithValue("@t", table)
                old = CStr(c.ExecuteScalar())
                If old Is Nothing Then Throw New SqliteException("The specified table does not exist. [ " & table & " ]")
                c.CommandText = "PRAGMA schema_version"
                version = CLng(c.ExecuteScalar())
            End Using
            Dim open = old.IndexOf("("c), close = CloseOf(old, open), found = False
            Dim defs = SplitTop(old.Substring(open + 1, close - open - 1))
            For i = 0 To defs.Count - 1
                Dim m = Regex.Match(defs(i), "^[\[""]?(\w+)[\]""]?\s+\w+(\s*\([^)]*\))?(.*)$", O)
                If m.Success AndAlso String.Equals(m.Groups(1).Value, column, StringComparison.OrdinalIgnoreCase) Then
                    defs(i) = ColumnDef(column & " " & type & m.Groups(3).Value, Nothing, New List(Of String))
                    found = True
                End If
            Next
            If Not found Then Throw New SqliteException("The column name is not valid. [ " & column & " ]")
            Dim nw = old.Substring(0, open + 1) & String.Join(", ", defs) & old.Substring(close)
            Return "PRAGMA writable_schema = ON; UPDATE sqlite_master SET sql = '" & nw.Replace("'", "''") & "' WHERE type = 'table' AND name = '" &
                table.Replace("'", "''") & "' COLLATE NOCASE; PRAGMA schema_version = " & (version + 1) & "; PRAGMA writable_schema = OFF"
        End Function
    End Module
End Namespace
