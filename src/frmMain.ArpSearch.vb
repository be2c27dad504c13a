' Builds SQL searches over the ARP_Data table, which stores one row per field of a document
' (field_name, field_value, number_value), and loads the matching documents into dgvARPItems.
' ARPSearch reads fixed amount, check number, date and account controls, while ARPAdvSearch reads
' free criteria rows from dgvARPSearch. Each criterion becomes a "doc_id IN (subquery)" clause,
' and the clauses are joined with AND. LoadARPSearchItems runs the query against a local SQL CE
' file or a server, then fetches each document's fields and writes them into grid columns by name.
' LoadARPGrid must run first, because it creates those columns, one for each distinct field_name.
' The grid event handlers add criteria rows and "Or" value columns, and they reset the value type
' of a row.
Imports Viscomsoft.Net.ImageViewer
Imports System.Text
Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports System.IO.Compression
Imports System.Drawing.Imaging

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private ReadOnly currentDomain As AppDomain = AppDomain.CurrentDomain

    Dim CheckCol As New Microsoft.VisualBasic.Collection
    Dim CouponCol As New Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' InitializeComponent builds the designer controls that every handler below uses, so it must
    ''' run before any of them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Search Routine "

    Private Sub ARPSearch()
        ' Lets pending window messages run, so the click that started the search finishes
        ' repainting before the query work begins.
        My.Application.DoEvents()

        ' With no amount, check number or date given, there is nothing to search for. A high bound
        ' typed without a low bound does not count, because every condition below starts from the
        ' low field.
        If txtARPLowAmount.Text = "" And txtARPHighAmount.Text = "" And txtARPLowCheck.Text = "" And txtARPHighCheck.Text = "" And Not chkARPDateSearch.Checked() Then
            Exit Sub
        End If

        ' The status text is set first and DoEvents follows, so "Searching..." is painted before
        ' the blocking query runs.
        ssInfo.Text = "Searching..."
        My.Application.DoEvents()

        Dim SearchString As New StringBuilder("")

        SearchString.Append("SELECT DISTINCT doc_id FROM ARP_Data WHERE ")

        ' A low and a high value give a BETWEEN range, and a low value alone gives an exact match.
        ' For example, 100 and 250 give "number_value BETWEEN 100 AND 250", while 100 alone gives
        ' "number_value = 100". A numeric high value with no low value adds nothing.
        If IsNumeric(txtARPLowAmount.Text) And IsNumeric(txtARPHighAmount.Text) Then
            SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
            SearchString.Append("(field_name = 'Check Amount') AND " & "(number_value BETWEEN " & SqlNumber(txtARPLowAmount.Text) & " AND " & SqlNumber(txtARPHighAmount.Text) & "))) AND ")
        ElseIf IsNumeric(txtARPLowAmount.Text) Then
            SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
            SearchString.Append("(field_name = 'Check Amount') AND " & "(number_value = " & SqlNumber(txtARPLowAmount.Text) & "))) AND ")
        End If

        If IsNumeric(txtARPLowCheck.Text) And IsNumeric(txtARPHighCheck.Text) Then
            SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
            SearchString.Append("(field_name = 'Check Number') AND " & "(number_value BETWEEN " & SqlNumber(txtARPLowCheck.Text) & " AND " & SqlNumber(txtARPHighCheck.Text) & "))) AND ")
        ElseIf IsNumeric(txtARPLowCheck.Text) Then
            SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
            SearchString.Append("(field_name = 'Check Number') AND " & "(number_value = " & SqlNumber(txtARPLowCheck.Text) & "))) AND ")
        End If

        If chkARPDateSearch.Checked Then
            SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
            ' Both picker dates are written as MM/dd/yyyy text, and the stored field_value is
            ' trimmed and converted to DATETIME before the comparison.
            SearchString.Append("(field_name = 'Process Date') AND " & "(CONVERT(DATETIME,LTRIM(RTRIM(field_value))) BETWEEN '" & dtpARPLowSearch.Value.ToString("MM/dd/yyyy") & "' AND '" & dtpARPHighSearch.Value.ToString("MM/dd/yyyy") & "'))) AND ")
        End If

        ' The text held in ARPAccountsSQL is inserted as-is, after the criteria above and before
        ' the single-account filter.
        SearchString.Append(ARPAccountsSQL)
        ' Index 0 of the account list means no single-account filter. Any other selection is
        ' left-padded with zeros to 14 characters before the compare, so "12345" becomes
        ' "00000000012345".
        If cboARPAccounts.SelectedIndex > 0 Then
            SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
            SearchString.Append("((field_name = 'DDA Account') AND " & "(number_value = " & SqlNumber(cboARPAccounts.Text.PadLeft(14, "0")) & "))")
            SearchString.Append(")) AND ")
        End If

        ' Every appended clause ends in " AND ", which is five characters, so removing the last
        ' five characters drops the final connector. For example, "...(x))) AND " becomes
        ' "...(x)))".
        LoadARPSearchItems(SearchString.Remove(SearchString.Length - 5, 5).ToString)
    End Sub

    Private Sub btnARPSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnARPSearch.Click
        ARPSearch()
    End Sub

    Private Sub btnARPAdvSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnARPAdvSearch.Click
        ARPAdvSearch()
    End Sub

    Private Function SqlText(ByVal Value As Object) As String
        ' Doubles each single quote, so a value can sit inside a SQL string literal. For example,
        ' O'Brien becomes O''Brien.
        Return Convert.ToString(Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Non-numeric input becomes NULL. A comparison with NULL is never true in SQL, so that
    ''' condition matches no rows. Numeric input is written as the String overload writes it.
    ''' </summary>
    Private Function SqlNumber(ByVal Value As Object) As String
        Dim NumberText As String = Convert.ToString(Value)
        If IsNumeric(NumberText) Then
            Return SqlNumber(NumberText)
        End If
        Return "NULL"
    End Function

    Private Function IsComparisonOperator(ByVal Value As Object) As Boolean
        Dim OperatorText As String = Convert.ToString(Value).Trim()
        ' Trims the characters <, >, = and ! from both ends, so only a non-empty string made
        ' entirely of them passes. "<=" and "<>" pass. ">= 1" leaves " 1" and fails, and an empty
        ' string fails.
        Return OperatorText.Length > 0 AndAlso OperatorText.Trim("<"c, ">"c, "="c, "!"c).Length = 0
    End Function

    Private Sub ARPAdvSearch()
        My.Application.DoEvents()

        ' The first criteria row is the only one checked here. If its field, operator, type and
        ' first value are all empty, there is nothing to search for.
        If dgvARPSearch.Rows(0).Cells(0).Value = "" And dgvARPSearch.Rows(0).Cells(1).Value = "" And dgvARPSearch.Rows(0).Cells(2).Value = "" And dgvARPSearch.Rows(0).Cells(3).Value = "" Then
            Exit Sub
        End If

        ssInfo.Text = "Searching..."
        My.Application.DoEvents()

        Dim SearchString As New StringBuilder("")
        SearchString.Append("SELECT DISTINCT doc_id FROM ARP_Data WHERE ")

        For Each Rows As DataGridViewRow In dgvARPSearch.Rows
            ' A row is used only when the field, operator, type and first value are all filled.
            ' Rows with any of these missing are skipped silently.
            If Rows.Cells(0).Value <> "" And Rows.Cells(1).Value <> "" And Rows.Cells(2).Value <> "" And Rows.Cells(3).Value <> "" Then
                ' An operator that is not Between, Like or a comparison symbol stops the whole
                ' search and shows it in the status bar. Cells(1) is later pasted into the SQL
                ' without quotes, so this check is what limits that text.
                If Rows.Cells(1).Value <> "Between" And Rows.Cells(1).Value <> "Like" And Not IsComparisonOperator(Rows.Cells(1).Value) Then
                    ssInfo.Text = "Unsupported operator: " & Convert.ToString(Rows.Cells(1).Value)
                    Exit Sub
                End If
                SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
                ' Cells(2) chooses the column to compare. Text compares the trimmed field_value,
                ' Numeric compares number_value, and Date compares field_value converted to
                ' DATETIME.
                If Rows.Cells(2).Value = "Text" Then
                    Select Case Rows.Cells(1).Value
                        Case "Between"
                            ' Between uses only Cells(3) and Cells(4). Any further "Or" columns
                            ' are ignored for this operator.
                            SearchString.Append("(field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(LTRIM(RTRIM(LTRIM(RTRIM(field_value)))) BETWEEN '" & SqlText(Rows.Cells(3).Value) & "' AND '" & SqlText(Rows.Cells(4).Value) & "'))) AND ")
                        Case "Like"
                            ' Each non-empty value from column 3 onward adds one clause ending in
                            ' " OR ". The last " OR " (four characters) is then removed, and "))"
                            ' closes the "(doc_id IN (" opened above. For example, values A and B
                            ' give "...LIKE '%A%')) OR ((...LIKE '%B%')))) AND ".
                            For c As Integer = 3 To Rows.Cells.Count - 1
                                If Rows.Cells(c).Value <> "" Then
                                    SearchString.Append("((field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(LTRIM(RTRIM(field_value)) LIKE '%" & SqlText(Rows.Cells(c).Value) & "%')) OR ")
                                End If
                            Next
                            SearchString.Remove(SearchString.Length - 4, 4)
                            SearchString.Append(")) AND ")
                        Case Else
                            For c As Integer = 3 To Rows.Cells.Count - 1
                                If Rows.Cells(c).Value <> "" Then
                                    SearchString.Append("((field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(LTRIM(RTRIM(field_value)) " & Rows.Cells(1).Value & " '" & SqlText(Rows.Cells(c).Value) & "')) OR ")
                                End If
                            Next
                            SearchString.Remove(SearchString.Length - 4, 4)
                            SearchString.Append(")) AND ")
                    End Select
                ElseIf Rows.Cells(2).Value = "Numeric" Then
                    Select Case Rows.Cells(1).Value
                        Case "Between"
                            ' Numeric bounds go through SqlNumber rather than SqlText, so they are
                            ' written without quotes.
                            SearchString.Append("(field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(number_value BETWEEN " & SqlNumber(Rows.Cells(3).Value) & " AND " & SqlNumber(Rows.Cells(4).Value) & "))) AND ")
                        Case "Like"
                            For c As Integer = 3 To Rows.Cells.Count - 1
                                If Rows.Cells(c).Value <> "" Then
                                    SearchString.Append("((field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(number_value LIKE " & SqlNumber(Rows.Cells(c).Value) & ")) OR ")
                                End If
                            Next
                            SearchString.Remove(SearchString.Length - 4, 4)
                            SearchString.Append(")) AND ")
                        Case Else
                            For c As Integer = 3 To Rows.Cells.Count - 1
                                If Rows.Cells(c).Value <> "" Then
                                    SearchString.Append("((field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(number_value " & Rows.Cells(1).Value & " " & SqlNumber(Rows.Cells(c).Value) & ")) OR ")
                                End If
                            Next
                            SearchString.Remove(SearchString.Length - 4, 4)
                            SearchString.Append(")) AND ")
                    End Select
                ElseIf Rows.Cells(2).Value = "Date" Then
                    Select Case Rows.Cells(1).Value
                        Case "Between"
                            SearchString.Append("(field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(CONVERT(DATETIME,LTRIM(RTRIM(field_value))) BETWEEN '" & SqlText(Rows.Cells(3).Value) & "' AND '" & SqlText(Rows.Cells(4).Value) & "'))) AND ")
                        Case "Like"
                            For c As Integer = 3 To Rows.Cells.Count - 1
                                If Rows.Cells(c).Value <> "" Then
                                    SearchString.Append("((field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(CONVERT(DATETIME,LTRIM(RTRIM(field_value))) LIKE '%" & SqlText(Rows.Cells(c).Value) & "%')) OR ")
                                End If
                            Next
                            SearchString.Remove(SearchString.Length - 4, 4)
                            SearchString.Append(")) AND ")
                        Case Else
                            For c As Integer = 3 To Rows.Cells.Count - 1
                                If Rows.Cells(c).Value <> "" Then
                                    SearchString.Append("((field_name = '" & SqlText(Rows.Cells(0).Value) & "') AND " & "(CONVERT(DATETIME,LTRIM(RTRIM(field_value))) " & Rows.Cells(1).Value & " '" & SqlText(Rows.Cells(c).Value) & "')) OR ")
                                End If
                            Next
                            SearchString.Remove(SearchString.Length - 4, 4)
                            SearchString.Append(")) AND ")
                    End Select
                End If
            End If
        Next

        ' The account filtering is the same as in ARPSearch, so the simple and advanced searches
        ' limit accounts in the same way.
        SearchString.Append(ARPAccountsSQL)
        If cboARPAccounts.SelectedIndex > 0 Then
            SearchString.Append("(doc_id IN (SELECT doc_id FROM ARP_Data WHERE ")
            SearchString.Append("((field_name = 'DDA Account') AND " & "(number_value = " & SqlNumber(cboARPAccounts.Text.PadLeft(14, "0")) & "))")
            SearchString.Append(")) AND ")
        End If

        LoadARPSearchItems(SearchString.Remove(SearchString.Length - 5, 5).ToString)
    End Sub

#End Region

#Region " Load Grid Routine "

    ''' <summary>
    ''' Takes a finished WHERE query that selects doc_id values, narrows it by document type, runs
    ''' it, and then fills one grid row per returned doc_id with a second query per document.
    ''' </summary>
    Private Sub LoadARPSearchItems(ByVal sql As String)
        My.Application.DoEvents()

        Dim DBConn As clsDBconn = New clsDBconn

        ' Both image viewers get an empty image and no mouse tracking. Setting each
        ' SplitterDistance to the container's full width pushes the splitter to the right edge, so
        ' the first panel takes the whole width until an item is chosen.
        imgLBX2.View = 9
        imgLBX2.LoadImage("")
        imgARP2.View = 9
        imgARP2.LoadImage("")
        SplitContainer6.SplitterDistance = SplitContainer6.Width
        SplitContainer2.SplitterDistance = SplitContainer2.Width
        imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None

        ' cboType index 1 keeps doc_type 2 and index 2 keeps doc_type 1. Index 3 swaps every
        ' "Check Amount" in the query text for "Deposit Amount" and keeps doc_type below 2. Index
        ' 0 adds no type filter.
        Select Case cboType.SelectedIndex
            Case 1
                sql &= " and doc_type = 2"
            Case 2
                sql &= " and doc_type = 1"
            Case 3
                sql = sql.Replace("Check Amount", "Deposit Amount")
                sql &= " and doc_type < 2"
        End Select

        Dim ds As DataSet
        Dim Con As String

        ' "Local" and "Demo" open SQL CE database files in the data directory. Any other
        ' SQLLocation value uses the server connection string.
        If SQLLocation = "Local" Then
            Con = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=<password>;SSCE:Max Database Size=4091"

            ds = DBConn.SQL_CE_Data_Reader(sql, Con)
        ElseIf SQLLocation = "Demo" Then
            Con = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<password>;SSCE:Max Database Size=4091"

            ds = DBConn.SQL_CE_Data_Reader(sql, Con)
        Else
            Con = SQLConnectionString
            ' Turns a REAL conversion in the query text into MONEY before it is sent to the
            ' server; the values searched for are left as typed.
            sql = sql.Replace("CONVERT(REAL,", "CONVERT(MONEY,")
            ds = DBConn.SQL_Data_Reader(sql, Con)
        End If

        If ds.Tables.Count = 0 Then
            ssInfo.Text = "Your search found 0 items."
            My.Application.DoEvents()
        Else
            Dim ItemSQL As String
            Dim CeCon As SqlCeConnection
            Dim DR As DataTableReader = ds.CreateDataReader

            ' LoadingGrid stays True while rows are being added, and it is set back to False on
            ' both the empty-result path and the loaded path.
            LoadingGrid = True

            Dim RowIndex As Integer = 0
            dgvARPItems.Rows.Clear()

            ' The rows are counted first to set the progress bar maximum. A DataTableReader reads
            ' forward only, so a new reader is created for the loading pass.
            Dim ItemCount As Integer = 0
            While DR.Read
                ItemCount += 1
            End While
            DR.Close()

            DR = ds.CreateDataReader

            If ItemCount = 0 Then
                ssInfo.Text = "Your search found 0 items."
                My.Application.DoEvents()
                LoadingGrid = False
            Else
                tabARP.SelectedIndex = 2
                ssProgress.Value = 0
                ssProgress.Minimum = 0
                ssProgress.Visible = True
                ssProgress.Maximum = ItemCount
                ssInfo.Text = "Your search found " & ItemCount & " items.  Loading Items..."
                My.Application.DoEvents()

                ' One SQL CE connection is opened and reused for every per-document query. On the
                ' server path, each query goes through SQL_Data_Reader instead.
                If SQLLocation = "Local" Or SQLLocation = "Demo" Then
                    CeCon = New SqlCeConnection(Con)
                    CeCon.Open()
                End If

                InteruptLoading = False

                While DR.Read
                    ' The DoEvents call at the end of each pass lets UI events run between
                    ' documents. If InteruptLoading becomes True during that time, the loop ends
                    ' and keeps the rows added so far.
                    If RowIndex > ssProgress.Maximum Or InteruptLoading Then
                        Exit While
                    End If

                    dgvARPItems.Rows.Add()

                    ' Joins the document header to its field rows for one doc_id. Each row
                    ' returned gives cd_no, a field name, its value and the document type.
                    ItemSQL = "SELECT cd_no,field_name,field_value,ARP_Item.doc_type FROM ARP_Item INNER JOIN ARP_Data ON ARP_Item.id = ARP_Data.doc_id WHERE ARP_Item.id = " & DR.GetInt64(0) & " ORDER BY ARP_Item.id"

                    Dim ItemDS As New DataSet
                    Dim ItemDR As DataTableReader

                    If SQLLocation = "Local" Or SQLLocation = "Demo" Then
                        Dim DA As New SqlCeDataAdapter(ItemSQL, CeCon)
                        DA.Fill(ItemDS)
                    Else
                        Con = SQLConnectionString
                        ItemDS = DBConn.SQL_Data_Reader(ItemSQL, Con)
                    End If

                    ItemDR = ItemDS.CreateDataReader

                    dgvARPItems.Rows(RowIndex).Cells(0).Value = DR.GetInt64(0)

                    While ItemDR.Read
                        ' A field name containing "Amount" is shown as currency. For example,
                        ' "1234.5" becomes "$1,234.50" under a US culture.
                        If InStr(ItemDR.GetString(1), "Amount") <> 0 Then
                            dgvARPItems.Rows(RowIndex).Cells(1).Value = ItemDR.GetInt32(0)
                            ' The cell is found by column Name, and LoadARPGrid sets those names
                            ' to the distinct field_name values. A field with no matching column
                            ' has no cell here.
                            dgvARPItems.Rows(RowIndex).Cells(ItemDR.GetString(1)).Value = Convert.ToDecimal(ItemDR.GetString(2)).ToString("C2")
                        Else
                            dgvARPItems.Rows(RowIndex).Cells(1).Value = ItemDR.GetInt32(0)
                            dgvARPItems.Rows(RowIndex).Cells(ItemDR.GetString(1)).Value = ItemDR.GetString(2)
                        End If

                        ' Column 1 receives cd_no and column 2 the document type. Both are
                        ' rewritten for every field row of the document.
                        dgvARPItems.Rows(RowIndex).Cells(2).Value = ItemDR.GetString(3)

                        ' Deposit documents get a goldenrod row, and their check number, check
                        ' amount and check account cells are blanked.
                        If ItemDR.GetString(3) = "Deposit" Then
                            Dim DepositStyle As New DataGridViewCellStyle
                            DepositStyle.BackColor = Color.Goldenrod
                            dgvARPItems.Rows(RowIndex).DefaultCellStyle = DepositStyle
                            dgvARPItems.Rows(RowIndex).Cells("Check Number").Value = ""
                            dgvARPItems.Rows(RowIndex).Cells("Check Amount").Value = ""
                            dgvARPItems.Rows(RowIndex).Cells("Check Account Number").Value = ""
                        End If
                    End While
                    ItemDR.Close()

                    RowIndex += 1
                    ssProgress.Value = RowIndex
                    My.Application.DoEvents()
                End While
                DR.Close()
                ' CeCon is opened only on the Local and Demo paths, so on the server path it is
                ' still Nothing here.
                If CeCon IsNot Nothing Then CeCon.Close()

                InteruptLoading = False
                ssProgress.Visible = False
                ' RowIndex is lower than the found count when loading was interrupted, so this
                ' text shows what was actually loaded.
                ssInfo.Text = "Displaying " & RowIndex & " items."
                dgvARPItems.ClearSelection()
                LoadingGrid = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the search field list and the item grid's field columns from the distinct
    ''' field_name values now in ARP_Data. It runs against the same database that LoadARPSearchItems
    ''' queries.
    ''' </summary>
    Public Sub LoadARPGrid()
        Me.dgvARPSearch.Rows.Clear()
        Dim HasRows As Boolean = False
        Dim DBConn As clsDBconn = New clsDBconn
        Dim ds As DataSet
        Dim Con As String

        Dim sql As String = "SELECT DISTINCT field_name FROM ARP_Data ORDER BY field_name"

        If SQLLocation = "Local" Then
            Con = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=<password>;SSCE:Max Database Size=4091"

            ds = DBConn.SQL_CE_Data_Reader(sql, Con)
        ElseIf SQLLocation = "Demo" Then
            Con = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<password>;SSCE:Max Database Size=4091"

            ds = DBConn.SQL_CE_Data_Reader(sql, Con)
        Else
            Con = SQLConnectionString
            ds = DBConn.SQL_Data_Reader(sql, Con)
        End If

        Dim DR As DataTableReader = ds.CreateDataReader

        ' The end bound is evaluated once, so this removes ColumnCount - 3 columns at index 3.
        ' That keeps the first three columns. For example, 10 columns leave 3.
        For c As Integer = 3 To Me.dgvARPItems.ColumnCount - 1
            Me.dgvARPItems.Columns.RemoveAt(3)
        Next

        ' The field drop-down is refilled along with the columns, so the criteria grid offers
        ' exactly the fields that have columns to fill.
        Me.colARPFields.Items.Clear()

        While DR.Read
            Me.colARPFields.Items.Add(DR.GetString(0))

            ' Each new column copies the cell template of column 1 and takes the field name as
            ' both its header and its Name. That Name is what LoadARPSearchItems uses to look the
            ' column up.
            Dim NewCol As New DataGridViewColumn
            NewCol.CellTemplate = dgvARPItems.Columns.Item(1).CellTemplate
            NewCol.HeaderText = DR.GetString(0)
            NewCol.SortMode = DataGridViewColumnSortMode.Automatic
            NewCol.Name = DR.GetString(0)
            Me.dgvARPItems.Columns.Add(NewCol)

            HasRows = True
        End While
        DR.Close()

        ' A blank criteria row is added only when the database has at least one field name.
        If HasRows Then
            Me.dgvARPSearch.Rows.Add()
        End If
    End Sub

#End Region

#Region " ARP Criteria and Grid Events "

    ' The Checking Account tab's twins of the Lockbox tab's handlers.
    Private Sub btnARPAdvClearCriteria_Click(sender As Object, e As EventArgs) Handles btnARPAdvClearCriteria.Click
        ' Leaves one blank criteria row and removes the added "Or" columns, keeping columns 0 to 4
        ' (field, operator, type, first value and second value). The loop counts down so the
        ' remaining indexes stay valid while columns are removed.
        dgvARPSearch.Rows.Clear()
        dgvARPSearch.Rows.Add()
        For i = dgvARPSearch.Columns.Count - 1 To 5 Step -1
            dgvARPSearch.Columns.RemoveAt(i)
        Next
    End Sub

    Private Sub btnARPClearCriteria_Click(sender As Object, e As EventArgs) Handles btnARPClearCriteria.Click
        ' Empties the simple search inputs and unchecks the date search, then resets the viewers
        ' and splitters the same way LoadARPSearchItems does.
        txtARPLowAmount.Text = ""
        txtARPHighAmount.Text = ""
        txtARPLowCheck.Text = ""
        txtARPHighCheck.Text = ""
        chkARPDateSearch.Checked = False
        imgLBX2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgLBX2.LoadImage("")
        imgARP2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgARP2.LoadImage("")
        SplitContainer6.SplitterDistance = SplitContainer6.Width
        SplitContainer2.SplitterDistance = SplitContainer2.Width
        imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
    End Sub

    Private Sub dgvARPItems_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvARPItems.SortCompare
        ' Numeric cells compare as numbers (amounts included); the rest keep the default text sort.
        If Not IsNumeric(e.CellValue1) Or Not IsNumeric(e.CellValue2) Then Exit Sub
        ' Amounts are compared as Decimal. For example, 9.50 sorts before 10.00, where text order
        ' would put "10.00" first.
        e.SortResult = Decimal.Compare(CDec(e.CellValue1), CDec(e.CellValue2))
        e.Handled = True
    End Sub

    Private Sub dgvARPSearch_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvARPSearch.CellBeginEdit
        ' A field name containing "Date" or "Amount" sets the type in column 2.
        If e.ColumnIndex = 0 And InStr(dgvARPSearch.CurrentRow.Cells(0).Value, "Date") Then
            dgvARPSearch.CurrentRow.Cells(2).Value = "Date"
        ElseIf e.ColumnIndex = 0 And InStr(dgvARPSearch.CurrentRow.Cells(0).Value, "Amount") Then
            dgvARPSearch.CurrentRow.Cells(2).Value = "Numeric"
        End If
        If e.ColumnIndex < 3 Then Exit Sub

        ' A filter value on the last filled row opens a new row; one in the last column opens an "Or" column.
        If e.ColumnIndex = 3 And dgvARPSearch.CurrentRow.Cells(0).Value <> "" And dgvARPSearch.CurrentRow.Cells(1).Value <> "" And dgvARPSearch.RowCount = e.RowIndex + 1 Then
            dgvARPSearch.Rows.Add()
        ElseIf dgvARPSearch.ColumnCount = (e.ColumnIndex + 1) Then
            ' The new column is named after its index. With columns 0 to 4, editing column 4 adds
            ' "DataGridViewTextBoxColumn5", headed "Or", which ARPAdvSearch then reads as one more
            ' OR value.
            dgvARPSearch.Columns.Add("DataGridViewTextBoxColumn" & (e.ColumnIndex + 1), "Or")
            dgvARPSearch.Columns("DataGridViewTextBoxColumn" & (e.ColumnIndex + 1)).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dgvARPSearch.Columns("DataGridViewTextBoxColumn" & (e.ColumnIndex + 1)).SortMode = DataGridViewColumnSortMode.NotSortable
        End If
    End Sub

    Private Sub dgvARPSearch_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvARPSearch.UserDeletingRow
        ' Keeps the first criteria row from being deleted by the user, since ARPAdvSearch reads
        ' row 0 before its loop.
        If e.Row.Index = 0 Then e.Cancel = True
    End Sub

    Private Sub dgvARPSearch_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvARPSearch.CellEndEdit
        If e.ColumnIndex < 3 Then Exit Sub
        ' A value that does not fit the row's type switches the row to Text, so it is quoted and
        ' compared as text rather than written as NULL or converted. For example, "AB12" typed
        ' into a Numeric row turns it to Text.
        If dgvARPSearch.CurrentCell.Value <> "" Then
            If dgvARPSearch.CurrentRow.Cells(2).Value = "Numeric" And Not IsNumeric(dgvARPSearch.CurrentCell.Value) Then
                dgvARPSearch.CurrentRow.Cells(2).Value = "Text"
            ElseIf dgvARPSearch.CurrentRow.Cells(2).Value = "Date" And Not IsDate(dgvARPSearch.CurrentCell.Value) Then
                dgvARPSearch.CurrentRow.Cells(2).Value = "Text"
            End If
        End If
    End Sub

#End Region

End Class
