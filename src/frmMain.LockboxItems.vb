' Lockbox screen of the main form: the Previous and Next buttons move through the transactions in
' dgvLbxItems, and LbxDisplaySelectedItem loads the selected transaction's data fields into
' dgvLbxDetail and its images into CheckCol and CouponCol. The data source depends on SQLLocation:
' "Local" reads a SQL Compact file and finds image files on a disc or in an extracted zip, "Demo"
' reads image bytes from a SQL Compact file, and any other value uses SQL Server. Several form
' fields are shared. LbxDisplaySelectedItem sets CDDrive, CurrentCD, the collections and the image
' indexes, and the image viewers and the detail double-click handler read them afterwards. Other
' members fill the account combo boxes, reload the grids when the admin dialog changes the data
' source, and sort numeric columns by value.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.IO

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "LockBox Procedures"

#Region "Lockbox Controls"

    ''' <summary>
    ''' Moves to the row above and redisplays it. The Index &gt; 0 test makes the click do nothing
    ''' on the first row or when no row is current.
    ''' </summary>
    Private Sub btnLbxPrevTran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLbxPrevTran.Click

        If dgvLbxItems.CurrentRow IsNot Nothing AndAlso dgvLbxItems.CurrentRow.Index > 0 Then

            ' Setting CurrentCell to a cell of the other row is what changes CurrentRow, so the
            ' call below reads the new index.
            dgvLbxItems.CurrentCell = dgvLbxItems.Rows.Item(dgvLbxItems.CurrentRow.Index - 1).Cells(3)

            ' The loading form is placed at the mouse pointer and closed again straight after the
            ' load. LbxDisplaySelectedItem catches its own exceptions, so the Close still runs
            ' when loading fails.
            frmLoading.StartPosition = FormStartPosition.Manual
            frmLoading.Location = Cursor.Position
            frmLoading.Show()
            LbxDisplaySelectedItem(dgvLbxItems.CurrentRow.Index)
            frmLoading.Close()
        End If
    End Sub

    Private Sub btnLbxNextTran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLbxNextTran.Click


        ' Mirror of the Previous handler. The bound Rows.Count - 1 keeps the move inside the
        ' grid's last row.
        If dgvLbxItems.CurrentRow IsNot Nothing AndAlso dgvLbxItems.CurrentRow.Index < dgvLbxItems.Rows.Count - 1 Then

            dgvLbxItems.CurrentCell = dgvLbxItems.Rows.Item(dgvLbxItems.CurrentRow.Index + 1).Cells(3)

            frmLoading.StartPosition = FormStartPosition.Manual
            frmLoading.Location = Cursor.Position
            frmLoading.Show()
            LbxDisplaySelectedItem(dgvLbxItems.CurrentRow.Index)
            frmLoading.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads one transaction, keyed by Cells(0) of the given dgvLbxItems row, and then shows its
    ''' first check and coupon images. One query returns one row per data field, sorted by doc_type
    ''' and then doc_id, so each document's fields arrive together. A change of doc_id starts a new
    ''' detail row. Local items are stored as ImageFiles (file names), and Demo and server items as
    ''' ImageBytes (binary data).
    ''' </summary>
    Private Sub LbxDisplaySelectedItem(ByVal Row As Integer)
        ' The loops below call DoEvents, so a Next or Previous click while an item is loading
        ' would start another display into the same grid; it is let go instead.
        If LoadingItem Then Exit Sub
        ' The flag is raised just before the Try, and the Finally below clears it on every exit,
        ' including the early Exit Sub returns.
        LoadingItem = True
        Try

            'get the images into the collections.
            Dim DBConn As New clsDBconn
            Dim ConnectString As String
            Dim SQLString As String
            Dim ds As DataSet
            Dim HasChecks As Boolean
            Dim HasCoupons As Boolean
            Dim LastDocID As Integer

            Application.DoEvents()

            ' New collections are made on each call, so the previous transaction's images are
            ' dropped. VB Collections are 1-based, which is why the indexes below start at 1.
            CheckCol = New Collection
            CouponCol = New Collection


            HasChecks = False
            HasCoupons = False
            Dim AllImageItems As ImageFiles
            Dim AllImageBytes As ImageBytes
            ' The transaction id has its apostrophes doubled before it is placed in the quoted
            ' literal. The doc_type ordering keeps documents of one type adjacent, so the running
            ' counters number them in the same order as their collection entries.
            SQLString = "SELECT Item.front_file,Item.rear_file,Item.doc_type,Data.field_name, Data.field_value, Data.doc_id FROM Data INNER JOIN Item ON Data.doc_id = Item.id WHERE Data.trans_id = '" & Convert.ToString(dgvLbxItems.Rows.Item(Row).Cells(0).Value).Replace("'", "''") & "' " & "ORDER BY Item.doc_type,doc_id"
            ' Starting at 0 means the first row always opens a detail row, provided doc_id values
            ' are nonzero.
            LastDocID = 0
            dgvLbxDetail.Rows.Clear()
            Dim DetailRow As Integer = -1
            Dim I_Check As Integer = 0
            Dim I_Coupon As Integer = 0
            ' Only the Local branch fills CDDrive. Demo and server loads pass an empty path to the
            ' image viewers.
            CDDrive = ""

            If SQLLocation = "Local" Then
                ConnectString = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
                ds = DBConn.SQL_CE_Data_Reader(SQLString, ConnectString)
                Dim DrCopy As DataTableReader = ds.CreateDataReader
                Dim LastFrontImage As String = ""
                Application.DoEvents()
                While DrCopy.Read()
                    'collect the image data
                    If LastFrontImage <> DrCopy.GetString(0) Then

                        ' In the Local branch, an image entry starts when the front file name
                        ' differs from the previous row's, not when doc_id changes. The several
                        ' field rows of one document therefore add its images once.
                        AllImageItems = New ImageFiles
                        AllImageItems.FrontImage = DrCopy.GetString(0)
                        AllImageItems.RearImage = DrCopy.GetString(1)
                        If DrCopy.GetString(2) = "Check" Then
                            CheckCol.Add(AllImageItems)
                            I_Check = I_Check + 1
                            HasChecks = True
                        Else
                            CouponCol.Add(AllImageItems)
                            HasCoupons = True
                            I_Coupon = I_Coupon + 1
                        End If

                        LastFrontImage = DrCopy.GetString(0)
                    End If

                    ' Cells(1) receives the running count for the document's type, which is its
                    ' position in CheckCol or CouponCol. For example, the third check document
                    ' gets 3, matching CheckCol item 3. The double-click handler relies on this.
                    If LastDocID <> DrCopy.GetInt64(5) Then
                        DetailRow = DetailRow + 1
                        dgvLbxDetail.Rows.Add()
                        LastDocID = DrCopy.GetInt64(5)
                        If DrCopy.GetString(2) = "Check" Then
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(1).Value = I_Check
                        Else
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(1).Value = I_Coupon
                        End If
                        dgvLbxDetail.Rows.Item(DetailRow).Cells(0).Value = DrCopy.GetString(2).Trim
                    End If

                    ' Field names double as column names of dgvLbxDetail, so an unmatched name
                    ' throws and ends the load through the Catch below. Names containing "Amount"
                    ' are formatted as currency, so "125.5" shows as 125.50 with the current
                    ' culture's symbol.
                    If InStr(DrCopy.GetString(3), "Amount") <> 0 Then
                        dgvLbxDetail.Rows.Item(DetailRow).Cells(DrCopy.GetString(3)).Value = Convert.ToDecimal(DrCopy.GetString(4)).ToString("C2")
                    Else
                        dgvLbxDetail.Rows.Item(DetailRow).Cells(DrCopy.GetString(3)).Value = DrCopy.GetString(4).Trim
                    End If

                    Application.DoEvents()
                End While
                DrCopy.Close()
                ' Cells(1) of the item row is the disc number. A zip whose name contains that
                ' number between dots is used in place of the disc. It is extracted only when
                ' CurrentCD differs, so viewing more items from the same disc reuses the files
                ' already extracted.
                Dim strFolderLoc As String = My.Utils.GetDataDirectory() & "\Extract\Files"
                If Directory.Exists(strFolderLoc) Then
                    Dim files() As String = Directory.GetFiles(My.Utils.GetDataDirectory() & "\Extract\Files", "*." & dgvLbxItems.Rows.Item(Row).Cells(1).Value & ".*.zip")

                    If files.Length > 0 Then
                        If CurrentCD <> dgvLbxItems.Rows.Item(Row).Cells(1).Value Then
                            ssInfo.Text = "Extracting Zip File..."
                            ExtractZipFile(files(0))
                            ssInfo.Text = ""
                        End If
                        ' CDDrive ends with a backslash because it is used as a prefix for
                        ' lockbox.xml and the image paths.
                        CDDrive = My.Utils.GetDataDirectory() & "\Extract\"
                    Else
                        CDDrive = FindCDDrive("lockbox.xml")
                    End If
                Else
                    CDDrive = FindCDDrive("lockbox.xml")
                End If

                ' Returning here still runs the Finally, but the detail grid has already been
                ' filled for this transaction.
                If CDDrive = "" Then
                    MessageBox.Show("Please insert a Lockbox CD into your CD-Rom Drive.", "No CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Dim enc As New clsEncrypt
                Dim xmlDoc As New Xml.XmlDocument
                ' lockbox.xml is decrypted into memory by clsEncrypt and parsed. Its first CD
                ' element gives the number of the disc actually present.
                Dim msFile As System.IO.MemoryStream = New IO.MemoryStream(enc.EncryptOrDecryptStream(CDDrive & "lockbox.xml", enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
                Dim sr As New StreamReader(msFile)
                xmlDoc.LoadXml(sr.ReadToEnd)
                sr.Close()
                msFile.Close()
                Dim CheckCD As Integer
                ' The InnerXml text is converted implicitly to Integer. Non-numeric text throws
                ' and ends the load through the Catch.
                CheckCD = xmlDoc.GetElementsByTagName("CD").Item(0).InnerXml
                Dim Proceed As Boolean = True
                CurrentCD = CheckCD

                ' Keeps asking until the disc number matches the row's, or until the user picks
                ' Cancel. Each pass rereads lockbox.xml from the same CDDrive path, so a disc
                ' swapped in that drive is detected. After Cancel the file is still reread once
                ' before the loop stops.
                While Not (dgvLbxItems.Rows.Item(Row).Cells(1).Value = CheckCD Or Proceed = False)
                    If MessageBox.Show("Please insert CD " & dgvLbxItems.Rows.Item(Row).Cells(1).Value & " into your CD-Rom Drive.", "No CD", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Cancel Then
                        Proceed = False
                    End If
                    Application.DoEvents()
                    msFile = New IO.MemoryStream(enc.EncryptOrDecryptStream(CDDrive & "lockbox.xml", enc.CreateKey("ENCRYPTION_KEY"), enc.CreateIV("ENCRYPTION_IV"), clsEncrypt.CryptoAction.ActionDecrypt).ToArray)
                    sr = New StreamReader(msFile)
                    xmlDoc.LoadXml(sr.ReadToEnd)
                    CheckCD = xmlDoc.GetElementsByTagName("CD").Item(0).InnerXml
                    CurrentCD = CheckCD
                    sr.Close()
                    msFile.Close()

                End While

                ' A mismatch here can only follow Cancel, and the images are then not shown.
                If dgvLbxItems.Rows.Item(Row).Cells(1).Value <> CheckCD Then
                    Exit Sub
                End If

            ElseIf SQLLocation = "Demo" Then
                ' Demo images are binary columns read with GetSqlBinary. Both the image entry and
                ' the detail row depend on a doc_id change, so each document adds one entry. This
                ' loop does not yield to DoEvents.
                ConnectString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
                Using cn As New SqlCeConnection(ConnectString)
                    cn.Open()
                    Dim cmd As New SqlCeCommand(SQLString, cn)
                    Dim dr As SqlCeDataReader
                    dr = cmd.ExecuteReader
                    While dr.Read


                        If LastDocID <> dr.GetInt64(5) Then
                            AllImageBytes = New ImageBytes
                            AllImageBytes.FrontImage = dr.GetSqlBinary(0)
                            AllImageBytes.RearImage = dr.GetSqlBinary(1)

                            If dr.GetString(2) = "Check" Then
                                CheckCol.Add(AllImageBytes)
                                I_Check = I_Check + 1
                                HasChecks = True
                            Else
                                CouponCol.Add(AllImageBytes)
                                HasCoupons = True
                                I_Coupon = I_Coupon + 1
                            End If

                            DetailRow = DetailRow + 1
                            dgvLbxDetail.Rows.Add()
                            LastDocID = dr.GetInt64(5)
                            If dr.GetString(2) = "Check" Then
                                dgvLbxDetail.Rows.Item(DetailRow).Cells(1).Value = I_Check
                            Else
                                dgvLbxDetail.Rows.Item(DetailRow).Cells(1).Value = I_Coupon
                            End If
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(0).Value = dr.GetString(2).Trim
                        End If

                        If InStr(dr.GetString(3), "Amount") <> 0 Then
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(dr.GetString(3)).Value = Convert.ToDecimal(dr.GetString(4)).ToString("C2")
                        Else
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(dr.GetString(3)).Value = dr.GetString(4).Trim
                        End If
                    End While

                    dr.Close()
                    cn.Close()
                End Using
            Else
                ' Server branch: the same handling as Demo, except that the reader loop calls
                ' DoEvents on each row.
                ConnectString = SQLConnectionString

                Using cn As New SqlConnection(ConnectString)

                    cn.Open()

                    Dim cmd As New SqlCommand(SQLString, cn)
                    Dim dr As SqlDataReader

                    dr = cmd.ExecuteReader
                    Application.DoEvents()

                    While dr.Read
                        ' A new image entry starts when doc_id changes, as in the Demo branch; LastDocID is
                        ' moved on below, where the detail row is started.
                        If LastDocID <> dr.GetInt64(5) Then
                            AllImageBytes = New ImageBytes
                            AllImageBytes.FrontImage = dr.GetSqlBinary(0)
                            AllImageBytes.RearImage = dr.GetSqlBinary(1)
                            If dr.GetString(2) = "Check" Then
                                CheckCol.Add(AllImageBytes)
                                I_Check = I_Check + 1
                                HasChecks = True
                            Else
                                CouponCol.Add(AllImageBytes)
                                HasCoupons = True
                                I_Coupon = I_Coupon + 1
                            End If
                        End If

                        If LastDocID <> dr.GetInt64(5) Then 'Item.ID
                            DetailRow = DetailRow + 1
                            dgvLbxDetail.Rows.Add()
                            LastDocID = dr.GetInt64(5)
                            If dr.GetString(2) = "Check" Then
                                dgvLbxDetail.Rows.Item(DetailRow).Cells(1).Value = I_Check
                            Else
                                dgvLbxDetail.Rows.Item(DetailRow).Cells(1).Value = I_Coupon
                            End If
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(0).Value = dr.GetString(2).Trim
                        End If

                        If InStr(dr.GetString(3), "Amount") <> 0 Then
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(dr.GetString(3)).Value = Convert.ToDecimal(dr.GetString(4)).ToString("C2")
                        Else
                            dgvLbxDetail.Rows.Item(DetailRow).Cells(dr.GetString(3)).Value = dr.GetString(4).Trim
                        End If
                        Application.DoEvents()

                    End While
                    dr.Close()
                    cn.Close()
                End Using
            End If

            ' The viewers reset to image 1, with CheckSide and CouponSide at 0. ActiveImage 3 goes
            ' with the highlighted Panel1 (checks), and 4 with Panel2 (coupons).
            ActiveImage = 3
            SplitContainer6.Panel1.BackColor = Color.DarkSeaGreen
            SplitContainer6.Panel2.BackColor = Color.Transparent
            CheckSide = 0
            CouponSide = 0

            CheckIndex = 1
            CouponIndex = 1
            ShowLbxCheckImages(1, 0, CDDrive)

            ' Layout: with coupons only, a splitter distance of 0 gives Panel2 the whole width and
            ' makes coupons active. With both types the width is split in half. With no coupons,
            ' the splitter at full width hides the coupon pane.
            If HasCoupons = True Then

                If HasChecks = False Then
                    SplitContainer6.SplitterDistance = 0
                    ActiveImage = 4
                    SplitContainer6.Panel2.BackColor = Color.DarkSeaGreen
                    SplitContainer6.Panel1.BackColor = Color.Transparent

                Else
                    ' Width / 2 is a Double converted back to Integer with banker's rounding, so a
                    ' width of 801 gives 400.
                    SplitContainer6.SplitterDistance = SplitContainer6.Width / 2
                End If

                ShowLbxCouponImages(1, 0, CDDrive)


            Else
                SplitContainer6.SplitterDistance = SplitContainer6.Width
            End If

            ' Image stepping is enabled if either collection holds more than one image.
            If (CheckCol.Count > 1) Or (CouponCol.Count > 1) Then
                btnLbxNextImage.Enabled = True
                btnLbxPrevImage.Enabled = True
            Else
                btnLbxNextImage.Enabled = False
                btnLbxPrevImage.Enabled = False
            End If

            btnLbxZoom.Enabled = True
            btnLbxFlip.Enabled = True
            btnLbxRotate.Enabled = True
            btnLbxCopy.Enabled = True
            btnLbxPrintItem.Enabled = True

            Application.DoEvents()

        Catch ex As Exception
        Finally
            LoadingItem = False
        End Try

    End Sub

    ''' <summary>
    ''' The grids are cleared and reloaded only when the admin dialog changed SQLLocation, because
    ''' the old rows belong to the other data source.
    ''' </summary>
    Private Sub btnLbxAddUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLbxAddUsers.Click
        Dim CurrentLocation As String

        CurrentLocation = SQLLocation
        frmAdmin.ShowDialog()

        If SQLLocation <> CurrentLocation Then
            dgvLbxItems.Rows.Clear()
            dgvARPItems.Rows.Clear()
            LoadLockboxGrid()
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as the Add Users button: it opens the same dialog and reloads on a change of
    ''' data source.
    ''' </summary>
    Private Sub btnLbxChangeSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLbxChangeSettings.Click
        Dim CurrentLocation As String
        CurrentLocation = SQLLocation
        frmAdmin.ShowDialog()
        If SQLLocation <> CurrentLocation Then
            dgvLbxItems.Rows.Clear()
            dgvARPItems.Rows.Clear()
            LoadLockboxGrid()
        End If
    End Sub

    ''' <summary>
    ''' Fills dgvLbxDetail for a transaction without loading images or numbering Cells(1), so its
    ''' rows carry no image position. The column order differs from the display query: field name,
    ''' value, doc_id, doc_type. Values and doc_type are not trimmed here.
    ''' </summary>
    Private Sub LoadDetail(ByVal RowIndex As Integer)

        Dim DBConn As New clsDBconn
        Dim ConnectString As String = ""
        Dim SQLString As String
        Dim DetailRow As Integer = -1
        Dim cn As SqlCeConnection

        If SQLLocation = "Local" Then
            ConnectString = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
        ElseIf SQLLocation = "Demo" Then
            ConnectString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
        End If

        If SQLLocation = "Local" Or SQLLocation = "Demo" Then
            'SQL Compact Connection
            cn = New SqlCeConnection(ConnectString)
            ' A connection is opened only for the two SQL Compact sources. The server path gets a
            ' DataSet from clsDBconn.
            cn.Open()
        End If

        SQLString = "SELECT Data.field_name, Data.field_value, Data.doc_id, Item.doc_type " & _
                    "FROM Data INNER JOIN Item ON Data.doc_id = Item.id " & _
                    "WHERE Data.trans_id = '" & Convert.ToString(dgvLbxItems.Rows.Item(RowIndex).Cells(0).Value).Replace("'", "''") & "' " & _
                    "ORDER BY Item.doc_type,doc_id"
        Dim ds As DataSet = New DataSet

        If SQLLocation = "Local" Or SQLLocation = "Demo" Then
            Dim c As New SqlCeCommand(SQLString, cn)
            Dim da As New SqlCeDataAdapter
            da.SelectCommand = c
            ' The Finally closes the connection even if Fill throws. The exception then leaves
            ' this method, because there is no Catch here.
            Try
                da.Fill(ds)
            Finally
                cn.Close()
            End Try
        Else

            ConnectString = SQLConnectionString
            ds = DBConn.SQL_Data_Reader(SQLString, ConnectString)
        End If

        Dim DrData As DataTableReader = ds.CreateDataReader
        Dim LastDocID As Integer = 0
        dgvLbxDetail.Rows.Clear()

        While DrData.Read


            'Detail data

            If LastDocID <> DrData.GetInt64(2) Then 'Item.ID

                DetailRow = DetailRow + 1
                dgvLbxDetail.Rows.Add()
                LastDocID = DrData.GetInt64(2)
                dgvLbxDetail.Rows.Item(DetailRow).Cells(0).Value = DrData.GetString(3)
            End If

            ' Same currency rule as in LbxDisplaySelectedItem, so the field names must again match
            ' the detail grid's column names.
            If InStr(DrData.GetString(0), "Amount") <> 0 Then
                dgvLbxDetail.Rows.Item(DetailRow).Cells(DrData.GetString(0)).Value = Convert.ToDecimal(DrData.GetString(1)).ToString("C2")
            Else
                dgvLbxDetail.Rows.Item(DetailRow).Cells(DrData.GetString(0)).Value = DrData.GetString(1)
            End If

        End While

        'Close Local SQL Connection
        DrData.Close()
        If SQLLocation = "Local" Or SQLLocation = "Demo" Then
            cn.Close()
        End If

    End Sub


    ''' <summary>
    ''' Fills cboLbxAccounts: item 0 means all lockboxes, then the lockboxes assigned to UserName in
    ''' User_Lockbox, in id order. If none are assigned, it falls back to every distinct Lockbox
    ''' Number in Data. It returns whether any entries were found. For Local the user table is read
    ''' from ARP.sdf and the fallback from Lockbox.sdf.
    ''' </summary>
    Public Function GetLbxFromDB() As Boolean
        Dim DBConn As New clsDBconn
        Dim connectstring As String
        Dim SQLString As String
        Dim blnRecordsExist As Boolean
        SQLString = "SELECT lockboxes FROM User_Lockbox WHERE user_id = '" & Replace(UserName, "'", "''") & "' ORDER BY id"

        Dim ds As DataSet

        If SQLLocation = "Local" Then
            connectstring = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
            ds = DBConn.SQL_CE_Data_Reader(SQLString, connectstring)
        ElseIf SQLLocation = "Demo" Then
            connectstring = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
            ds = DBConn.SQL_CE_Data_Reader(SQLString, connectstring)
        Else
            connectstring = SQLConnectionString

            ds = DBConn.SQL_Data_Reader(SQLString, connectstring)
        End If
        Dim DrLbx As DataTableReader = ds.CreateDataReader
        cboLbxAccounts.Items.Clear()
        cboLbxAccounts.Items.Add("All Available Lockboxes")
        While DrLbx.Read
                blnRecordsExist = True
                cboLbxAccounts.Items.Add(DrLbx.GetString(0))
        End While
        DrLbx.Close()

        ' The fallback clears and re-adds item 0, so the list has one placeholder either way.
        If blnRecordsExist = False Then
            SQLString = "SELECT DISTINCT (field_value) FROM Data WHERE field_name = 'Lockbox Number'"

            If SQLLocation = "Local" Then
                connectstring = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
                ds = DBConn.SQL_CE_Data_Reader(SQLString, connectstring)
            ElseIf SQLLocation = "Demo" Then
                connectstring = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<database-password>;SSCE:Max Database Size=4091"
                ds = DBConn.SQL_CE_Data_Reader(SQLString, connectstring)
            Else
                ' connectstring still holds SQLConnectionString from the first query.
                ds = DBConn.SQL_Data_Reader(SQLString, connectstring)
            End If
            Application.DoEvents()

            DrLbx = ds.CreateDataReader

            cboLbxAccounts.Items.Clear()
            cboLbxAccounts.Items.Add("All Available Lockboxes")
            While DrLbx.Read
                blnRecordsExist = True
                cboLbxAccounts.Items.Add(DrLbx.GetString(0))
            End While
            DrLbx.Close()
        End If

        ' Index 0 always exists because the placeholder is added on every path.
        cboLbxAccounts.SelectedIndex = 0
        Return blnRecordsExist
    End Function

    ''' <summary>
    ''' The ARP counterpart of GetLbxFromDB: fills cboARPAccounts with the user's accounts, or with
    ''' every distinct DDA Account in ARP_Data when none are assigned. Item 0 means no account filter.
    ''' </summary>
    Public Function GetDDAFromDB() As Boolean
        Dim DBConn As New clsDBconn
        Dim blnRecordsExist As Boolean
        Dim ds As DataSet

        cboARPAccounts.Items.Clear()
        cboARPAccounts.Items.Add("All Available Accounts")
        ' The user's accounts are tried first and distinct DDA Accounts second. The loop stops
        ' after the first query that returns rows. Item 0 is added once, before the loop, since a
        ' query only moves on when it added nothing. Local reads both queries from ARP.sdf.
        For Each SQLString As String In {"SELECT accounts FROM User_Accounts WHERE user_id = '" & Replace(UserName, "'", "''") & "' ORDER BY id",
                                         "SELECT DISTINCT (field_value) FROM ARP_Data WHERE field_name = 'DDA Account'"}
            If SQLLocation = "Local" Then
                ds = DBConn.SQL_CE_Data_Reader(SQLString, "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=<database-password>;SSCE:Max Database Size=4091")
            ElseIf SQLLocation = "Demo" Then
                ds = DBConn.SQL_CE_Data_Reader(SQLString, "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=<database-password>;SSCE:Max Database Size=4091")
            Else
                ds = DBConn.SQL_Data_Reader(SQLString, SQLConnectionString)
            End If
            Dim DrDDA As DataTableReader = ds.CreateDataReader
            While DrDDA.Read
                blnRecordsExist = True
                cboARPAccounts.Items.Add(DrDDA.GetString(0))
            End While
            DrDDA.Close()
            If blnRecordsExist Then Exit For
        Next

        cboARPAccounts.SelectedIndex = 0
        Return blnRecordsExist
    End Function

    ''' <summary>
    ''' Cells(0) picks the collection, and Cells(1) holds the document's position in it, as set by
    ''' LbxDisplaySelectedItem. A double-click on the header row gives RowIndex -1, so Rows.Item
    ''' throws and the empty Catch ignores it.
    ''' </summary>
    Private Sub dgvLbxDetail_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLbxDetail.CellDoubleClick
        Try

            If dgvLbxDetail.Rows.Item(e.RowIndex).Cells(0).Value = "Check" Then
                ShowLbxCheckImages(dgvLbxDetail.Rows.Item(e.RowIndex).Cells(1).Value, 0, CDDrive)
            Else
                ShowLbxCouponImages(dgvLbxDetail.Rows.Item(e.RowIndex).Cells(1).Value, 0, CDDrive)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checking the box clears and disables the amount and check-number range boxes. Unchecking
    ''' only re-enables them, so they come back empty.
    ''' </summary>
    Private Sub chkCO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCO.CheckedChanged
        If chkCO.Checked = True Then
            txtLbxLowAmount.Enabled = False
            txtLbxHighAmount.Enabled = False
            txtLbxLowCheck.Enabled = False
            txtLbxHighCheck.Enabled = False
            txtLbxLowAmount.Text = ""
            txtLbxHighAmount.Text = ""
            txtLbxLowCheck.Text = ""
            txtLbxHighCheck.Text = ""
        Else
            txtLbxLowAmount.Enabled = True
            txtLbxHighAmount.Enabled = True
            txtLbxLowCheck.Enabled = True
            txtLbxHighCheck.Enabled = True
        End If
    End Sub


#End Region

#End Region

#Region "LockBox Grid Events"

    'need to add this event to make sure sorting goes properly
    Private Sub dgvLbxItems_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvLbxItems.SortCompare


        ' Values are compared as integers only when the first cell is numeric; otherwise the
        ' grid's default text comparison stays. So "9" sorts before "10". CInt rounds, so 2.6 and
        ' 3 compare equal. If the second value fails to convert, the Catch leaves Handled False
        ' and the default comparison applies.
        If Not IsNumeric(e.CellValue1) Then Exit Sub

        Try

            Dim value1 As Integer = CInt(e.CellValue1)
            Dim value2 As Integer = CInt(e.CellValue2)

            If value1 = value2 Then
                e.SortResult = 0
            ElseIf value2 > value1 Then
                e.SortResult = -1
            Else
                e.SortResult = 1
            End If

            e.Handled = True

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Same numeric comparison as dgvLbxItems_SortCompare, applied to the detail grid.
    ''' </summary>
    Private Sub dgvLbxDetail_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvLbxDetail.SortCompare


        If Not IsNumeric(e.CellValue1) Then Exit Sub

        Try

            Dim value1 As Integer = CInt(e.CellValue1)
            Dim value2 As Integer = CInt(e.CellValue2)

            If value1 = value2 Then
                e.SortResult = 0
            ElseIf value2 > value1 Then
                e.SortResult = -1
            Else
                e.SortResult = 1
            End If

            e.Handled = True

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
