Imports GrapeCity.ActiveReports.SectionReportModel
Imports System.Text
Imports Viscomsoft.Net
Imports System.Data.SqlServerCe
Imports GrapeCity.ActiveReports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Lockbox Search Tab"

    ''' <summary>
    ''' Builds a query from the advanced criteria grid and hands it to LoadLbxSearchItems. Each grid
    ''' row is read as field name in cell 0, operator in cell 1, field type (Text, Numeric or Date)
    ''' in cell 2 and one or more values from cell 3 on. Every complete row becomes its own
    ''' "trans_id IN (subquery)" clause joined by AND, so a transaction must meet all rows, while
    ''' the values within one row are ORed.
    ''' </summary>
    Private Sub LbxAdvSearch()
        ' Clearing chkCO here means the correspondence-only filter in LoadLbxSearchItems is off
        ' for every advanced search.
        chkCO.Checked = False
        imgLBX2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgLBX2.LoadImage("")
        imgARP2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgARP2.LoadImage("")
        imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        ' Lets the cleared viewers repaint before the query starts.
        Application.DoEvents()
        ' Only the first row is checked here: if any of its four required cells is empty, nothing
        ' is searched and the status text and result grid are left as they were.
        If dgvLbxSearch.Rows(0).Cells(0).Value = "" Or dgvLbxSearch.Rows(0).Cells(1).Value = "" Or
            dgvLbxSearch.Rows(0).Cells(2).Value = "" Or dgvLbxSearch.Rows(0).Cells(3).Value = "" Then
            Exit Sub
        End If

        ssInfo.Text = "Searching..."
        Application.DoEvents()

        Dim sql As New StringBuilder
        sql.Append("SELECT DISTINCT trans_id FROM Data WHERE ")
        For Each dgvrow As DataGridViewRow In dgvLbxSearch.Rows
            ' Rows with any of the four required cells empty are skipped without notice. Because
            ' cell 3 is always filled here, each Like and operator branch below appends at least
            ' one OR term, so removing the last four characters always strips a trailing " OR ".
            If dgvrow.Cells(0).Value <> "" And dgvrow.Cells(1).Value <> "" And dgvrow.Cells(2).Value <> "" And dgvrow.Cells(3).Value <> "" Then
                sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")

                'Handle Text Fields 
                If dgvrow.Cells(2).Value = "Text" Then
                    Select Case dgvrow.Cells(1).Value
                        Case "Between"
                            ' With only a low value, Between uses it as both bounds and acts as
                            ' equality. For example a Text row with value ABC and an empty cell 4
                            ' gives BETWEEN 'ABC' AND 'ABC', matching only a trimmed field_value
                            ' of ABC.
                            If dgvrow.Cells(4).Value = "" Then
                                sql.Append("(LTRIM(RTRIM(field_value)) BETWEEN '" & SqlText(dgvrow.Cells(3).Value) & "' AND '" & SqlText(dgvrow.Cells(3).Value) & "') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "'))) AND ")
                            Else
                                sql.Append("(LTRIM(RTRIM(field_value)) BETWEEN '" & SqlText(dgvrow.Cells(3).Value) & "' AND '" & SqlText(dgvrow.Cells(4).Value) & "') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "'))) AND ")
                            End If
                        Case "Like"
                            ' Every filled value cell from index 3 to the last column becomes its
                            ' own OR term, so extra value columns added to the grid widen the
                            ' match.
                            For i = 3 To dgvrow.Cells.Count - 1
                                If dgvrow.Cells(i).Value <> "" Then
                                    sql.Append("((LTRIM(RTRIM(field_value)) LIKE '%" & SqlText(dgvrow.Cells(i).Value) & "%') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "')) OR ")
                                End If
                            Next
                            sql.Remove(sql.Length - 4, 4)
                            sql.Append(")) AND ")
                        Case Else
                            For i = 3 To dgvrow.Cells.Count - 1
                                If dgvrow.Cells(i).Value <> "" Then
                                    ' The operator text from cell 1 is inserted as it stands
                                    ' between the trimmed field value and the quoted value, so a
                                    ' comparison such as > on a Text field compares strings, not
                                    ' numbers.
                                    sql.Append("((LTRIM(RTRIM(field_value)) " & dgvrow.Cells(1).Value & " '" & SqlText(dgvrow.Cells(i).Value) & "') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "')) OR ")
                                End If
                            Next
                            sql.Remove(sql.Length - 4, 4)
                            sql.Append(")) AND ")
                    End Select

                    'Handle Numeric Fields 
                ElseIf dgvrow.Cells(2).Value = "Numeric" Then
                    Select Case dgvrow.Cells(1).Value
                        Case "Between"
                            If dgvrow.Cells(4).Value = "" Then
                                sql.Append("(number_value BETWEEN " & SqlNumber(dgvrow.Cells(3).Value) & " AND " & SqlNumber(dgvrow.Cells(3).Value) & ") AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "'))) AND ")
                            Else
                                sql.Append("(number_value BETWEEN " & SqlNumber(dgvrow.Cells(3).Value) & " AND " & SqlNumber(dgvrow.Cells(4).Value) & ") AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "'))) AND ")
                            End If
                        Case "Like"
                            For i = 3 To dgvrow.Cells.Count - 1
                                If dgvrow.Cells(i).Value <> "" Then
                                    ' Numeric Like puts the wildcard only at the end, so value 12
                                    ' matches numbers whose text starts with 12. The Text and Date
                                    ' cases instead wrap the value in % on both sides.
                                    sql.Append("((number_value LIKE '" & SqlText(dgvrow.Cells(i).Value) & "%') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "')) OR ")
                                End If
                            Next
                            sql.Remove(sql.Length - 4, 4)
                            sql.Append(")) AND ")
                        Case Else
                            For i = 3 To dgvrow.Cells.Count - 1
                                If dgvrow.Cells(i).Value <> "" Then
                                    sql.Append("((number_value " & dgvrow.Cells(1).Value & " " & SqlNumber(dgvrow.Cells(i).Value) & ") AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "')) OR ")
                                End If
                            Next
                            sql.Remove(sql.Length - 4, 4)
                            sql.Append(")) AND ")
                    End Select

                    'Handle Date Fields 
                ElseIf dgvrow.Cells(2).Value = "Date" Then
                    Select Case dgvrow.Cells(1).Value
                        Case "Between"
                            If dgvrow.Cells(4).Value = "" Then
                                ' Each field_value is trimmed and converted to DATETIME, while the
                                ' typed bounds are passed as quoted text for the database to
                                ' compare against.
                                sql.Append("(CONVERT(DATETIME,LTRIM(RTRIM(field_value))) BETWEEN '" & SqlText(dgvrow.Cells(3).Value) & "' AND '" & SqlText(dgvrow.Cells(3).Value) & "') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "'))) AND ")
                            Else
                                sql.Append("(CONVERT(DATETIME,LTRIM(RTRIM(field_value))) BETWEEN '" & SqlText(dgvrow.Cells(3).Value) & "' AND '" & SqlText(dgvrow.Cells(4).Value) & "') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "'))) AND ")
                            End If
                        Case "Like"
                            For i = 3 To dgvrow.Cells.Count - 1
                                If dgvrow.Cells(i).Value <> "" Then
                                    sql.Append("((CONVERT(DATETIME,LTRIM(RTRIM(field_value))) LIKE '%" & SqlText(dgvrow.Cells(i).Value) & "%') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "')) OR ")
                                End If
                            Next
                            sql.Remove(sql.Length - 4, 4)
                            sql.Append(")) AND ")
                        Case Else
                            For i = 3 To dgvrow.Cells.Count - 1
                                If dgvrow.Cells(i).Value <> "" Then
                                    sql.Append("((CONVERT(DATETIME,LTRIM(RTRIM(field_value))) " & dgvrow.Cells(1).Value & " '" & SqlText(dgvrow.Cells(i).Value) & "') AND (field_name = '" & SqlText(dgvrow.Cells(0).Value) & "')) OR ")
                                End If
                            Next
                            sql.Remove(sql.Length - 4, 4)
                            sql.Append(")) AND ")
                    End Select
                End If
            End If
        Next
        ' LockboxAccountsSQL goes after the row clauses and before the optional account clause.
        ' The closing Remove(5) strips the trailing " AND " of whatever clause was appended last.
        sql.Append(LockboxAccountsSQL)
        ' Index 0 of cboLbxAccounts means no single lockbox is chosen. Any higher index adds a
        ' clause on the Lockbox Number field, using the combo's text as the number.
        If cboLbxAccounts.SelectedIndex > 0 Then
            sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")
            sql.Append("((number_value = " & SqlNumber(cboLbxAccounts.Text) & ") AND (field_name = 'Lockbox Number'))")
            sql.Append(")) AND ")
        End If
        sql.Remove(sql.Length - 5, 5)
        LoadLbxSearchItems(sql.ToString)
    End Sub

    ''' <summary>
    ''' Pressing Enter anywhere in the criteria grid runs the advanced search.
    ''' </summary>
    Private Sub dgvLbxSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLbxSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            LbxAdvSearch()
        End If
    End Sub

    Private Sub btnLbxAdvClearCriteria_Click(sender As Object, e As EventArgs) Handles btnLbxAdvClearCriteria.Click

        dgvLbxSearch.Rows.Clear()
        dgvLbxSearch.Rows.Add()
        ' Resets the grid to a single empty row and drops every column from index 5 on. It counts
        ' down so each RemoveAt index still refers to an existing column, and the five base
        ' columns remain.
        For i = dgvLbxSearch.Columns.Count - 1 To 5 Step -1
            dgvLbxSearch.Columns.RemoveAt(i)
        Next
    End Sub

    Private Sub btnLbxClearCriteria_Click(sender As Object, e As EventArgs) Handles btnLbxClearCriteria.Click
        txtLbxLowAmount.Text = ""
        txtLbxHighAmount.Text = ""
        txtLbxLowCheck.Text = ""
        txtLbxHighCheck.Text = ""
        chkLbxDateSearch.Checked = False
        chkCO.Checked = False
        imgLBX2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgLBX2.LoadImage("")
        imgARP2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgARP2.LoadImage("")
        ' Setting SplitterDistance to the container width pushes each splitter as far right as the
        ' container allows, collapsing the image panes.
        SplitContainer6.SplitterDistance = SplitContainer6.Width
        SplitContainer2.SplitterDistance = SplitContainer2.Width
        imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
    End Sub

    ''' <summary>
    ''' Builds the basic search from the amount range, check-number range, process date range,
    ''' correspondence-only box and lockbox combo, then hands the query to LoadLbxSearchItems.
    ''' </summary>
    Private Sub LbxSearch()
        imgLBX2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgLBX2.LoadImage("")
        imgARP2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgARP2.LoadImage("")
        imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        Application.DoEvents()
        ' If none of the inputs is filled and neither box is checked, the search does nothing, so
        ' the lockbox combo alone does not start a search.
        If txtLbxLowAmount.Text = "" And txtLbxHighAmount.Text = "" And txtLbxLowCheck.Text = "" And
            txtLbxHighCheck.Text = "" And chkLbxDateSearch.Checked = False And chkCO.Checked = False Then
            Exit Sub
        End If

        ssInfo.Text = "Searching..."
        Application.DoEvents()

        Dim sql As New StringBuilder

        sql.Append("SELECT DISTINCT trans_id FROM Data WHERE ")
        ' Amount and check number follow the same rule. Both bounds numeric gives BETWEEN, only
        ' the low bound numeric gives equality, and a numeric high bound with an empty or
        ' non-numeric low bound adds no clause. For example, low 100 and high 250 gives
        ' number_value BETWEEN 100 AND 250 on Check Amount.
        If IsNumeric(txtLbxLowAmount.Text) And IsNumeric(txtLbxHighAmount.Text) Then
            sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")
            sql.Append("(number_value BETWEEN " & SqlNumber(txtLbxLowAmount.Text) & " AND " & SqlNumber(txtLbxHighAmount.Text) & ")" & " AND (field_name = 'Check Amount'))) AND ")
        ElseIf IsNumeric(txtLbxLowAmount.Text) = True Then
            sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")
            sql.Append("(number_value = " & SqlNumber(txtLbxLowAmount.Text) & ")" & " AND (field_name = 'Check Amount'))) AND ")
        End If

        If IsNumeric(txtLbxLowCheck.Text) And IsNumeric(txtLbxHighCheck.Text) Then
            sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")
            sql.Append("(number_value BETWEEN " & SqlNumber(txtLbxLowCheck.Text) & " AND " & SqlNumber(txtLbxHighCheck.Text) & ")" & " AND (field_name = 'Check Number'))) AND ")
        ElseIf IsNumeric(txtLbxLowCheck.Text) = True Then
            sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")
            sql.Append("(number_value = " & SqlNumber(txtLbxLowCheck.Text) & ")" & " AND (field_name = 'Check Number'))) AND ")
        End If

        If chkLbxDateSearch.Checked = True Then
            sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")
            ' The pickers' values are formatted as MM/dd/yyyy text and compared against each
            ' Process Date field_value converted to DATETIME.
            sql.Append("(CONVERT(DATETIME,LTRIM(RTRIM(field_value))) BETWEEN '" & dtpLbxLowSearch.Value.ToString("MM/dd/yyyy") & "' AND '" & dtpLbxHighSearch.Value.ToString("MM/dd/yyyy") & "')" & " AND (field_name = 'Process Date'))) AND ")
        End If

        ' In correspondence-only mode with no date range and no lockbox chosen, the query is
        ' restarted and any amount or check clauses are discarded. All transactions allowed by
        ' LockboxAccountsSQL are then loaded, and the check-free filter in LoadLbxSearchItems does
        ' the narrowing. The five spaces used when LockboxAccountsSQL is empty give the final
        ' Remove(5) padding to strip.
        If chkCO.Checked = True And chkLbxDateSearch.Checked = False And cboLbxAccounts.SelectedIndex = 0 Then
            sql = New StringBuilder
            sql.Append("SELECT DISTINCT trans_id FROM Data " & If(LockboxAccountsSQL = "", "     ", "WHERE "))
        End If
        sql.Append(LockboxAccountsSQL)
        If cboLbxAccounts.SelectedIndex > 0 Then
            sql.Append("(trans_id IN (SELECT trans_id FROM Data WHERE ")
            ' This clause ends in five spaces rather than " AND ", so the Remove below strips
            ' padding instead of part of the condition.
            sql.Append("(number_value = " & SqlNumber(cboLbxAccounts.Text) & ")" & " AND (field_name = 'Lockbox Number')))     ")
        End If
        ' Strips the trailing " AND " of the last clause, or the five-space padding from the
        ' branches above.
        sql.Remove(sql.Length - 5, 5)
        LoadLbxSearchItems(sql.ToString)
    End Sub

    Private Sub btnLbxSearch_Click(sender As Object, e As EventArgs) Handles btnLbxSearch.Click
        LbxSearch()
    End Sub

    ''' <summary>
    ''' Runs the transaction-id query, then runs two more queries for each id (document counts, then
    ''' field values). It writes one row per kept transaction into dgvLbxItems and advances a
    ''' progress bar as it goes.
    ''' </summary>
    Private Sub LoadLbxSearchItems(sql As String)
        Application.DoEvents()
        Dim db As New clsDBconn
        imgLBX2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgLBX2.LoadImage("")
        imgARP2.View = Viscomsoft.Net.ImageViewer.ImageView.BestFit
        imgARP2.LoadImage("")

        SplitContainer6.SplitterDistance = SplitContainer6.Width
        SplitContainer2.SplitterDistance = SplitContainer2.Width
        imgARP2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        imgLBX2.MouseTrackMode = Viscomsoft.Net.ImageViewer.ImageViewer.MouseTrackModeType.None
        Dim ds As DataSet
        Dim ConnectCE As String

        Dim mySql As String = sql
        ' SQLLocation chooses the store. Local and Demo open a SQL Server Compact file in the data
        ' directory. Any other value uses SQLConnectionString on a server, and CONVERT(REAL, is
        ' rewritten to CONVERT(MONEY, before the query is sent.
        If SQLLocation = "Local" Then
            ConnectCE = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YOUR_PASSWORD;SSCE:Max Database Size=4091"
            ds = db.SQL_CE_Data_Reader(mySql, ConnectCE)
        ElseIf SQLLocation = "Demo" Then
            ConnectCE = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YOUR_PASSWORD;SSCE:Max Database Size=4091"
            ds = db.SQL_CE_Data_Reader(mySql, ConnectCE)
        Else
            ConnectCE = SQLConnectionString
            ds = db.SQL_Data_Reader(mySql.Replace("CONVERT(REAL,", "CONVERT(MONEY,"), ConnectCE)
        End If

        ' A data set with no tables is reported as zero transactions. This exit comes before
        ' LoadingGrid is set, so it needs no reset.
        If ds.Tables.Count = 0 Then
            ssInfo.Text = "Your search found 0 transactions."
            Application.DoEvents()
            Exit Sub
        End If

        Dim rd As DataTableReader = ds.CreateDataReader
        ' LoadingGrid stays True while the grid is filled and is set back to False on both later
        ' exit paths.
        LoadingGrid = True
        Dim Row As Integer = 0
        dgvLbxItems.Rows.Clear()

        ' The reader is read once only to count rows for the progress maximum, then closed and
        ' recreated, because a DataTableReader only moves forward.
        Dim rowCount As Integer = 0
        Do While rd.Read
            rowCount = rowCount + 1
        Loop
        rd.Close()
        rd = ds.CreateDataReader

        If rowCount = 0 Then
            ssInfo.Text = "Your search found 0 items."
            Application.DoEvents()
            LoadingGrid = False
            Exit Sub
        End If

        tabLbx.SelectedIndex = 2
        ssProgress.Value = 0
        ssProgress.Minimum = 0
        ssProgress.Visible = True
        ssProgress.Maximum = rowCount
        ssInfo.Text = "Your search found " & rowCount & " transactions.  Loading Items..."
        Application.DoEvents()
        Dim connect As SqlCeConnection
        ' For the Compact stores, one connection is opened here and reused for every
        ' per-transaction query in the loop, then closed after it. For the server, each query goes
        ' through db.SQL_Data_Reader instead.
        If SQLLocation = "Local" Or SQLLocation = "Demo" Then
            connect = New SqlCeConnection(ConnectCE)
            connect.Open()
        End If
        ' InteruptLoading is cleared before the loop and checked on every pass. Because DoEvents
        ' runs on each pass, UI events are handled between transactions, and once the flag is True
        ' the loop stops with the rows loaded so far.
        InteruptLoading = False
        Do While rd.Read
            If Row > ssProgress.Maximum Or InteruptLoading = True Then
                Exit Do
            End If
            ' Counts this transaction's checks and coupons in one query. SUM gives NULL when the
            ' transaction has no Item rows, and the IsDBNull checks below leave both counts at
            ' zero in that case.
            mySql = "SELECT SUM(CASE WHEN doc_type = 'Check' THEN 1 ELSE 0 END) AS CheckCount, SUM(CASE WHEN doc_type = 'Coupon' THEN 1 ELSE 0 END) AS CouponCount FROM Item WHERE trans_id = '" & SqlText(rd.GetString(0)) & "'"
            Dim Counts As New DataSet

            If SQLLocation = "Local" Or SQLLocation = "Demo" Then
                Dim CECommand As New SqlCeCommand(mySql, connect)
                Dim CEAdapter As New SqlCeDataAdapter
                CEAdapter.SelectCommand = CECommand
                CEAdapter.Fill(Counts)
            Else
                ConnectCE = SQLConnectionString
                Counts = db.SQL_Data_Reader(mySql, ConnectCE)
            End If
            Dim rdCounts As DataTableReader = Counts.CreateDataReader

            Dim CheckCount As Integer = 0
            Dim CouponCount As Integer = 0
            Do While rdCounts.Read
                If Not rdCounts.IsDBNull(0) Then
                    CheckCount = rdCounts.GetValue(0)
                End If
                If Not rdCounts.IsDBNull(1) Then
                    CouponCount = rdCounts.GetValue(1)
                End If
            Loop
            rdCounts.Close()
            ' Correspondence-only keeps just the transactions with no checks. A skipped
            ' transaction adds no grid row and does not advance Row or the progress bar.
            If chkCO.Checked = True And CheckCount > 0 Then
                GoTo skip
            End If
            dgvLbxItems.Rows.Add()
            ' A transaction with no checks shows its coupon fields, and one with at least one
            ' check shows only its check fields.
            If CheckCount = 0 Then
                mySql = "SELECT DISTINCT cd_no,field_name,field_value,doc_id FROM Item INNER JOIN Data ON Item.trans_id = Data.trans_id WHERE Item.trans_id = '" & SqlText(rd.GetString(0)) & "' AND Item.doc_type = 'Coupon' ORDER BY doc_id"
            Else
                mySql = "SELECT DISTINCT cd_no,field_name,field_value,doc_id FROM Item INNER JOIN Data ON Item.trans_id = Data.trans_id WHERE Item.trans_id = '" & SqlText(rd.GetString(0)) & "' AND Item.doc_type = 'Check' ORDER BY doc_id"

            End If

            Dim ds2 As New DataSet
            If SQLLocation = "Local" Or SQLLocation = "Demo" Then
                Dim CECommand As New SqlCeCommand(mySql, connect)
                Dim CEAdapter As New SqlCeDataAdapter
                CEAdapter.SelectCommand = CECommand
                CEAdapter.Fill(ds2)
            Else
                ConnectCE = SQLConnectionString
                ds2 = db.SQL_Data_Reader(mySql, ConnectCE)
            End If

            Dim rd2 As DataTableReader = ds2.CreateDataReader
            ' Row equals the index of the grid row just added, which holds because skipped
            ' transactions add no row.
            dgvLbxItems.Rows(Row).Cells(0).Value = rd.GetString(0)

            dgvLbxItems.Rows(Row).Cells(2).Value = CheckCount
            dgvLbxItems.Rows(Row).Cells(3).Value = CouponCount
            ' Each returned field_name is used as a column name in dgvLbxItems, so it must match
            ' an existing column. Column 1 ends up holding the cd_no of the last row read, and a
            ' later row with the same field_name overwrites the earlier one.
            Do While rd2.Read
                ' Any field whose name contains Amount is treated as money. Coupon Amount shows
                ' See Detail, and other amounts are parsed to Decimal and shown as currency, for
                ' example 1234.5 as $1,234.50 under a US culture.
                If InStr(rd2.GetString(1), "Amount") Then
                    If rd2.GetString(1) = "Coupon Amount" Then
                        dgvLbxItems.Rows(Row).Cells(1).Value = rd2.GetInt32(0)
                        dgvLbxItems.Rows(Row).Cells(rd2.GetString(1)).Value = "See Detail"
                    Else
                        dgvLbxItems.Rows(Row).Cells(1).Value = rd2.GetInt32(0)
                        dgvLbxItems.Rows(Row).Cells(rd2.GetString(1)).Value = Convert.ToDecimal(rd2.GetString(2)).ToString("C2")
                    End If

                Else
                    dgvLbxItems.Rows(Row).Cells(1).Value = rd2.GetInt32(0)
                    dgvLbxItems.Rows(Row).Cells(rd2.GetString(1)).Value = rd2.GetString(2).Trim
                End If

            Loop
            rd2.Close()

            Row = Row + 1
            ' The progress value follows only the rows actually added.
            ssProgress.Value = Row
skip:
            Application.DoEvents()
        Loop
        rd.Close()
        ' connect is only set for the Compact stores, so the server path skips the close.
        If connect IsNot Nothing Then connect.Close()
        InteruptLoading = False
        ssProgress.Visible = False
        ' The count shown is the number of rows added. After the correspondence-only filter it can
        ' be smaller than the count reported before loading.
        If chkCO.Checked = True Then
            ssInfo.Text = "Displaying " & Row & " transactions after correspondence only filter."
        Else
            ssInfo.Text = "Displaying " & Row & " transactions."
        End If
        dgvLbxItems.ClearSelection()
        LoadingGrid = False
    End Sub


    ''' <summary>
    ''' Enter in any basic-search input, including cboType, runs the basic search.
    ''' </summary>
    Private Sub txtLbxLowAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLbxHighAmount.KeyDown, txtLbxLowCheck.KeyDown, txtLbxHighCheck.KeyDown, txtLbxLowAmount.KeyDown, chkLbxDateSearch.KeyDown, cboType.KeyDown, cboLbxAccounts.KeyDown
        If e.KeyCode = Keys.Enter Then
            LbxSearch()
        End If
    End Sub

    ''' <summary>
    ''' Shows the loading form at the mouse pointer while LbxDisplaySelectedItem loads the
    ''' double-clicked row, then closes it. Any exception ends the handler without a message.
    ''' </summary>
    Private Sub dgvLbxItems_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLbxItems.CellDoubleClick
        Try
            frmLoading.StartPosition = FormStartPosition.Manual
            frmLoading.Location = Cursor.Position
            frmLoading.Show()
            LbxDisplaySelectedItem(e.RowIndex)
            frmLoading.Close()
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

#End Region


End Class
