' Exports lockbox (LBX) or ARP items to files in a folder the user picks, as one XML document or
' as tab- or comma-delimited text. Button1_Click picks one of eight export routines from the
' active tab on frmMain and from the format and source radio buttons. Each routine shows the
' folder dialog and deletes its previous output. It then gets its item list either from a
' CD-number query through clsDBconn or from the rows of the main form's result grid. For each item
' it queries the field rows from the store named by frmMain.SQLLocation: "Local", "Demo", or any
' other value meaning SQL Server through frmMain.SQLConnectionString. XML routines build the whole
' XmlDocument in memory and save it once at the end, while text routines append one line per item
' and reopen the file for each write.
Imports System.Xml

''' <summary>
''' Each export reads its inputs when it runs: from this form's controls (fbd, txtCD and the format
''' and source radio buttons) and from frmMain's grids, SQLLocation and SQLConnectionString.
''' Changing the main form's results or location between two exports therefore changes what the next
''' export writes. Progress goes back to the user only through frmMain.ssInfo and
''' frmMain.ssProgress.
''' </summary>
Public Class frmExport
    ''' <summary>
    ''' Only dispatches. Nothing is exported unless one format button and one source button are
    ''' checked, because each If/ElseIf chain has no Else. The delimited routines receive the
    ''' literal "Tab" or "Comma", and inside them any value other than "Tab" takes the comma branch.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Tab index 0 selects the lockbox exports, and any other index is treated as the ARP tab.
        ' frmExport_Load uses the same test to choose which grid decides whether rbSearch is
        ' enabled.
        If frmMain.TabControl1.SelectedIndex = 0 Then
            'Export LBX Items
            If rbXML.Checked = True Then
                'Export LBX Data in XML Format
                If rbCD.Checked = True Then
                    'Export LBX Items From CD
                    ExportLbxXMLFromCD()
                ElseIf rbSearch.Checked = True Then
                    'Export LBX Items From Search
                    ExportLbxXMLFromSearch()
                End If
            ElseIf rbTab.Checked = True Then
                'Export LBX Data in Tab Delimited Format
                If rbCD.Checked = True Then
                    'Export LBX Items From CD
                    ExportLbxFromCD("Tab")
                ElseIf rbSearch.Checked = True Then
                    'Export LBX Items From Search
                    ExportLbxFromSearch("Tab")
                End If
            ElseIf rbComma.Checked = True Then
                'Export LBX Data In Comma Delimited Format
                If rbCD.Checked = True Then
                    'Export LBX Items From CD
                    ExportLbxFromCD("Comma")
                ElseIf rbSearch.Checked = True Then
                    'Export LBX Items From Search
                    ExportLbxFromSearch("Comma")
                End If
            End If
        Else
            'Export ARP Items
            If rbXML.Checked = True Then
                'Export ARP Data in XML Format
                If rbCD.Checked = True Then
                    'Export ARP Items From CD
                    ExportARPXMLFromCD()
                ElseIf rbSearch.Checked = True Then
                    'Export ARP Items From Search
                    ExportARPXMLFromSearch()
                End If
            ElseIf rbTab.Checked = True Then
                'Export ARP Data in Tab Delimited Format
                If rbCD.Checked = True Then
                    'Export ARP Items From CD
                    ExportARPFromCD("Tab")
                ElseIf rbSearch.Checked = True Then
                    'Export ARP Items From Search
                    ExportARPFromSearch("Tab")
                End If
            ElseIf rbComma.Checked = True Then
                'Export ARP Data In Comma Delimited Format
                If rbCD.Checked = True Then
                    'Export ARP Items From CD
                    ExportARPFromCD("Comma")
                ElseIf rbSearch.Checked = True Then
                    'Export ARP Items From Search
                    ExportARPFromSearch("Comma")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Queries the Item rows of type 'Check' for the CD number in txtCD. It then reads each item's
    ''' Data rows, nests them under a Document element and saves lockbox.xml once after the last
    ''' item. The item list arrives as a DataSet through clsDBconn, but the per-item field queries
    ''' open readers directly on their own connections.
    ''' </summary>
    Private Sub ExportLbxXMLFromCD()
        Dim objDbConn As New clsDBconn
        Dim ds As DataSet
        Dim sql As String
        Dim connString As String
        'Exports items from CD No. to an XML file
        Application.DoEvents()
        fbd.Description = "Select the folder in which to create the export file."
        ' Cancelling only clears the status text. No file is deleted and no query runs, so an
        ' earlier export in that folder stays intact.
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\lockbox.xml") Then
                ' XmlDocument.Save would overwrite the file anyway. Deleting it first means an
                ' export that throws partway leaves no lockbox.xml from an earlier run in the
                ' folder.
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\lockbox.xml")
            End If
            Application.DoEvents()
            'Variables for XML
            Dim WriteXmlDoc As XmlDocument = New XmlDocument
            ' These element variables are reused for every document and field. Each CreateElement
            ' call returns a new node, so reassigning a variable never alters a node that was
            ' already appended.
            Dim root, doc, elData, elField, elValue As XmlElement
            'Get data
            'Build the SQL string depending on the connection type
            sql = "SELECT id, cd_no, trans_id FROM Item WHERE cd_no = " & txtCD.Value & " AND doc_type = 'Check' ORDER BY id"
            ' txtCD.Value is concatenated straight into the WHERE clause, so CD 17 gives "cd_no =
            ' 17". "Local" and "Demo" read SQL Compact files from the data directory, and any
            ' other SQLLocation value uses the SQL Server connection string kept on frmMain.
            If frmMain.SQLLocation = "Local" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            ElseIf frmMain.SQLLocation = "Demo" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            Else
                connString = frmMain.SQLConnectionString
                ' The loop reads the first table's columns by position in the SELECT order: 0 is
                ' id, 1 is cd_no and 2 is trans_id. Reordering the SELECT list would break every
                ' getter below.
                ds = objDbConn.SQL_Data_Reader(sql, connString)
            End If
            'Check to see if anything was returned
            If ds.Tables.Count = 0 Then
                'No items to export
                frmMain.ssInfo.Text = "There are no items to export for the specified CD."
                ' The no-items message appears only when the DataSet has no tables at all. In that
                ' case no file is written, and the lockbox.xml deleted above is not replaced.
                Application.DoEvents()
            Else
                'Create the SQL Compact connection
                Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                ' This branch runs whenever ds has at least one table. A table with no rows passes
                ' the test, adds no Document and still saves a file holding only the declaration
                ' and an empty Root. cn1 always points at Lockbox.sdf here, but only the Local
                ' branch issues commands on it.
                cn1.Open()
                frmMain.ssInfo.Text = "Exporting data..."
                Application.DoEvents()
                'A Reader is created to read the Data table rows one at a time
                Dim reader As System.Data.DataTableReader = ds.CreateDataReader()
                'Tell the doc to hold XML
                WriteXmlDoc.AppendChild(WriteXmlDoc.CreateXmlDeclaration("1.0", "UTF-8", ""))
                'All docs will be held in the Root key
                root = WriteXmlDoc.CreateElement("Root")
                'Loop through reader and add each field to the XML file
                Do While reader.Read
                    'Assign the document to a new element key
                    doc = WriteXmlDoc.CreateElement("Document")
                    'All document info will be held in the Document key
                    elData = WriteXmlDoc.CreateElement("TransactionNumber")
                    ' DataTableReader's typed getters cast rather than convert, so GetString,
                    ' GetInt32 and GetInt64 must match the column type the provider put in the
                    ' DataSet. Here ids are read as Int32 in the Compact branches and as Int64 in
                    ' the SQL Server branch.
                    elData.InnerXml = reader.GetString(2)
                    doc.AppendChild(elData)
                    elData = WriteXmlDoc.CreateElement("CD")
                    ' InnerXml takes a String, so the Int32 cd_no is converted implicitly to its
                    ' decimal text, for example 17 becomes "17".
                    elData.InnerXml = reader.GetInt32(1)
                    doc.AppendChild(elData)
                    ' CheckData is created now but is appended to doc only after its Field
                    ' children are filled in. The element order inside each Document is therefore
                    ' TransactionNumber, CD, CheckData.
                    elData = WriteXmlDoc.CreateElement("CheckData")
                    'All field info will be held in the Field key
                    'Get data fields
                    'Build the SQL string depending on the connection type
                    If frmMain.SQLLocation = "Local" Then
                        ' The id is wrapped in quotes, so doc_id is compared with a string
                        ' literal: id 42 gives "WHERE doc_id = '42'". Rows come back in Data.id
                        ' order, which sets the order of the Field elements.
                        sql = "SELECT field_name,field_value FROM Data WHERE doc_id = '" & reader.GetInt32(0) & "' ORDER BY id"
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                        ' The Local branch reuses cn1 for every document. dr is closed before the
                        ' next document's command runs on the same connection.
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        While dr.Read
                            ' Each Data row becomes a Field containing FieldName and then
                            ' FieldValue. InnerXml parses the assigned string as XML markup, so a
                            ' value is stored as plain text only when it contains no markup
                            ' characters.
                            elField = WriteXmlDoc.CreateElement("Field")
                            elValue = WriteXmlDoc.CreateElement("FieldName")
                            elValue.InnerXml = dr.GetString(0)
                            elField.AppendChild(elValue)
                            elValue = WriteXmlDoc.CreateElement("FieldValue")
                            elValue.InnerXml = dr.GetString(1)
                            elField.AppendChild(elValue)
                            elData.AppendChild(elField)
                            ' DoEvents runs once per field row. This lets the status text repaint,
                            ' and it also processes any queued input while the export is still
                            ' running.
                            Application.DoEvents()
                        End While
                        dr.Close()
                    ElseIf frmMain.SQLLocation = "Demo" Then
                        sql = "SELECT field_name,field_value FROM Data WHERE doc_id = '" & reader.GetInt32(0) & "' ORDER BY id"
                        ' Demo mode opens and closes its own connection to Demo.sdf for each
                        ' document, and cn1 stays unused.
                        Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                        cn2.Open()
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        While dr.Read
                            elField = WriteXmlDoc.CreateElement("Field")
                            elValue = WriteXmlDoc.CreateElement("FieldName")
                            elValue.InnerXml = dr.GetString(0)
                            elField.AppendChild(elValue)
                            elValue = WriteXmlDoc.CreateElement("FieldValue")
                            elValue.InnerXml = dr.GetString(1)
                            elField.AppendChild(elValue)
                            elData.AppendChild(elField)
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    Else
                        ' In SQL Server mode the DataSet id column is read with GetInt64. A new
                        ' SqlConnection is opened from frmMain.SQLConnectionString for each
                        ' document and closed once its fields are read.
                        sql = "SELECT field_name,field_value FROM Data WHERE doc_id = '" & reader.GetInt64(0) & "' ORDER BY id"
                        Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                        cn2.Open()
                        Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                        While dr.Read
                            elField = WriteXmlDoc.CreateElement("Field")
                            elValue = WriteXmlDoc.CreateElement("FieldName")
                            elValue.InnerXml = dr.GetString(0)
                            elField.AppendChild(elValue)
                            elValue = WriteXmlDoc.CreateElement("FieldValue")
                            elValue.InnerXml = dr.GetString(1)
                            elField.AppendChild(elValue)
                            elData.AppendChild(elField)
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    End If
                    ' doc joins root only after its CheckData is complete, so no Document is ever
                    ' attached half-built.
                    doc.AppendChild(elData)
                    root.AppendChild(doc)
                Loop
                ' Root is appended after the loop and after the declaration, which stays the
                ' document's first child. Nothing reaches disk until Save, so an exception in the
                ' loop produces no lockbox.xml at all.
                WriteXmlDoc.AppendChild(root)
                'Save the file
                WriteXmlDoc.Save(fbd.SelectedPath & "\lockbox.xml")
                ' cn1 is not needed once the loop ends, so closing it after Save loses nothing.
                cn1.Close()
                'Export is complete, display message telling the user
                frmMain.ssInfo.Text = "Export Complete"
                ' This form never makes ssProgress visible; it only hides it when an export
                ' completes.
                frmMain.ssProgress.Visible = False
                ' The following Shell call starts explorer with the chosen path as its argument
                ' and returns without waiting for the window.
                Application.DoEvents()
                'Open Windows Explorer to the export folder
                Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds lockbox.xml from the rows of frmMain.dgvLbxItems instead of a CD query. Column 0
    ''' gives the transaction number and column 1 the CD. Each row's fields are fetched with a
    ''' parameterized join on Item, and frmExport_Load disables rbSearch when that grid is empty.
    ''' </summary>
    Private Sub ExportLbxXMLFromSearch()
        'Exports items from Search Results
        fbd.Description = "Select the folder in which to create the export file."
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\lockbox.xml") Then
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\lockbox.xml")
            End If
            'Create the SQL Compact connection
            Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
            ' Unlike the CD routines, cn1 is opened before any data is read. It is therefore open
            ' even when the grid yields no rows.
            cn1.Open()
            'Variables for XML
            Dim WriteXmlDoc As XmlDocument = New XmlDocument
            Dim root, doc, elData, elField, elValue As XmlElement
            frmMain.ssInfo.Text = "Exporting data..."
            Application.DoEvents()
            'Tell the doc to hold XML
            WriteXmlDoc.AppendChild(WriteXmlDoc.CreateXmlDeclaration("1.0", "UTF-8", ""))
            'All docs will be held in the Root key
            root = WriteXmlDoc.CreateElement("Root")
            'Loop through the items in the dgvLbxItems and get their page files data
            For Each row As DataGridViewRow In frmMain.dgvLbxItems.Rows
                'Assign the document to a new element key
                doc = WriteXmlDoc.CreateElement("Document")
                'All document info will be held in the Document key
                elData = WriteXmlDoc.CreateElement("TransactionNumber")
                ' Cell values are objects and are converted to strings implicitly when assigned to
                ' InnerXml. No database lookup is involved for these two elements.
                elData.InnerXml = row.Cells(0).Value
                doc.AppendChild(elData)
                elData = WriteXmlDoc.CreateElement("CD")
                elData.InnerXml = row.Cells(1).Value
                doc.AppendChild(elData)
                elData = WriteXmlDoc.CreateElement("CheckData")
                'All field info will be held in the Field key
                'Get data fields
                Dim sql As String = "SELECT field_name,field_value FROM Data INNER JOIN Item ON Data.trans_id = Item.trans_id AND Data.doc_id = Item.id WHERE Item.trans_id = @trans_id ORDER BY Data.id"
                ' The join requires Data rows to match the Item on both trans_id and doc_id =
                ' Item.id. Every Item that shares this transaction number contributes fields, all
                ' under this row's single CheckData in Data.id order. Convert.ToString turns a
                ' Nothing cell into an empty string before it is bound.
                Dim transId As String = Convert.ToString(row.Cells(0).Value)
                If frmMain.SQLLocation = "Local" Then
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                    ' The transaction number is bound through @trans_id rather than concatenated,
                    ' so it reaches the query exactly as the cell's text.
                    cmd.Parameters.AddWithValue("@trans_id", transId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    While dr.Read
                        elField = WriteXmlDoc.CreateElement("Field")
                        elValue = WriteXmlDoc.CreateElement("FieldName")
                        elValue.InnerXml = dr.GetString(0)
                        elField.AppendChild(elValue)
                        elValue = WriteXmlDoc.CreateElement("FieldValue")
                        elValue.InnerXml = dr.GetString(1)
                        elField.AppendChild(elValue)
                        elData.AppendChild(elField)
                        Application.DoEvents()
                    End While
                    dr.Close()
                ElseIf frmMain.SQLLocation = "Demo" Then
                    ' Demo mode opens a separate connection to Demo.sdf for each grid row and
                    ' closes it after reading.
                    Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                    cn2.Open()
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", transId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    'Loop through DataReader and add each field to the XML file
                    While dr.Read
                        elField = WriteXmlDoc.CreateElement("Field")
                        elValue = WriteXmlDoc.CreateElement("FieldName")
                        elValue.InnerXml = dr.GetString(0)
                        elField.AppendChild(elValue)
                        elValue = WriteXmlDoc.CreateElement("FieldValue")
                        elValue.InnerXml = dr.GetString(1)
                        elField.AppendChild(elValue)
                        elData.AppendChild(elField)
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                Else
                    ' SQL Server mode runs the same parameterized join through SqlClient, again
                    ' with one connection per grid row.
                    Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                    cn2.Open()
                    Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", transId)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    'Loop through DataReader and add each field to the XML file
                    While dr.Read
                        elField = WriteXmlDoc.CreateElement("Field")
                        elValue = WriteXmlDoc.CreateElement("FieldName")
                        elValue.InnerXml = dr.GetString(0)
                        elField.AppendChild(elValue)
                        elValue = WriteXmlDoc.CreateElement("FieldValue")
                        elValue.InnerXml = dr.GetString(1)
                        elField.AppendChild(elValue)
                        elData.AppendChild(elField)
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                End If
                doc.AppendChild(elData)
                root.AppendChild(doc)
            Next
            ' Root is attached after all rows, so the saved file has one Document per grid row in
            ' grid order. A row whose join finds nothing still appears, with an empty CheckData.
            WriteXmlDoc.AppendChild(root)
            'Save the file
            WriteXmlDoc.Save(fbd.SelectedPath & "\lockbox.xml")
            'Export is complete, display message telling the user
            frmMain.ssInfo.Text = "Export Complete"
            frmMain.ssProgress.Visible = False
            Application.DoEvents()
            'Open Windows Explorer to the export folder
            Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
            ' Here cn1 is closed after Explorer is launched. The order does not matter because
            ' nothing uses cn1 after the loop.
            cn1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes lockbox.txt with delimited lines for the items on the CD in txtCD. Each item's rows
    ''' come from a join of Data and Item ordered by doc_type and then Data.id. A line is flushed to
    ''' the file whenever Item.id changes, plus once more after the last row.
    ''' </summary>
    Private Sub ExportLbxFromCD(ByVal Delimiter As String)
        'Exports items from CD No. to a text file
        Dim objDbConn As New clsDBconn
        Dim ds As DataSet
        Dim sql As String
        Dim connString As String
        Application.DoEvents()
        fbd.Description = "Select the folder in which to create the export file."
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\lockbox.txt") Then
                ' Every write below opens the file with FileMode.Append. Without this delete, a
                ' second export to the same folder would add its lines after the previous run's.
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\lockbox.txt")
            End If
            'Get data
            sql = "SELECT id, cd_no FROM Item WHERE cd_no = " & txtCD.Value & " ORDER BY id"
            ' Unlike the XML export, this query has no doc_type filter, so every Item on the CD is
            ' exported.
            If frmMain.SQLLocation = "Local" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            ElseIf frmMain.SQLLocation = "Demo" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            Else
                connString = frmMain.SQLConnectionString
                ds = objDbConn.SQL_Data_Reader(sql, connString)
            End If
            'Check to see if anything was returned
            If ds.Tables.Count = 0 Then
                'No items to export
                frmMain.ssInfo.Text = "There are no items to export for the specified CD."
                Application.DoEvents()
            Else
                'Create the SQL Compact connection
                Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                ' As in the XML routine, cn1 on Lockbox.sdf serves only the Local branch. Demo and
                ' SQL Server open their own connection per item.
                cn1.Open()
                frmMain.ssInfo.Text = "Exporting data..."
                Application.DoEvents()
                'A Reader is created to read the Data table rows one at a time
                Dim reader As System.Data.DataTableReader = ds.CreateDataReader()
                'Loop through reader and add each document to the text file
                Do While reader.Read
                    'Get data fields
                    'Build the SQL string depending on the connection type
                    sql = "SELECT item.trans_id,doc_type,field_value,Item.id FROM Data INNER JOIN Item ON Data.trans_id = Item.trans_id AND Data.doc_id = Item.id WHERE doc_id = '" & reader(0) & "' ORDER BY doc_type,Data.id"
                    'Create StringBuilder to append item values
                    Dim sb As New System.Text.StringBuilder()
                    ' The per-item query returns trans_id, doc_type, field_value and Item.id in
                    ' that order. The readers use those positions, and column 3 drives the
                    ' grouping into lines.
                    If frmMain.SQLLocation = "Local" Then
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        ' key holds the previous row's Item.id and firstLoop marks the first row.
                        ' Together they decide when the text built so far is written out as a
                        ' finished line.
                        Dim key As Integer = 0
                        Dim firstLoop As Boolean = True
                        While dr.Read
                            If key <> dr.GetInt32(3) And firstLoop = False Then
                                'Write data to file
                                Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                                Dim sw1 As New System.IO.StreamWriter(fs1)
                                ' The file is opened, written and closed for each finished line.
                                ' FileShare.Write allows another writer to open it while this
                                ' handle is held.
                                sw1.WriteLine(sb.ToString)
                                sw1.Close()
                                fs1.Close()
                                'Start a new StringBuilder for a new set of data from the next document
                                sb = New System.Text.StringBuilder()
                                'Add document info to StringBuilder
                                If Delimiter = "Tab" Then
                                    ' The header is trans_id and doc_type, each followed by the
                                    ' delimiter, for example "T100<Tab>Check<Tab>" in tab mode.
                                    sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                                Else
                                    sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                                End If
                            ElseIf firstLoop = True Then
                                'Add document info to StringBuilder
                                If Delimiter = "Tab" Then
                                    ' The first row gets the same header without a flush, because
                                    ' nothing has been built yet.
                                    sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                                Else
                                    sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                                End If
                            End If
                            'Add fields to StringBuilder
                            If Delimiter = "Tab" Then
                                ' Every field value is trimmed and then followed by the delimiter,
                                ' so a finished line always ends with one, for example
                                ' "T100,Check,12.50,0042," in comma mode.
                                sb.Append(dr.GetString(2).Trim & vbTab)
                            Else
                                sb.Append(dr.GetString(2).Trim & ",")
                            End If
                            ' key is updated only after the comparison, so the next row is
                            ' compared with this one.
                            key = dr.GetInt32(3)
                            firstLoop = False
                            Application.DoEvents()
                        End While
                        dr.Close()
                    ElseIf frmMain.SQLLocation = "Demo" Then
                        ' Reassigns the same query text already built above.
                        sql = "SELECT item.trans_id,doc_type,field_value,Item.id FROM Data INNER JOIN Item ON Data.trans_id = Item.trans_id AND Data.doc_id = Item.id WHERE doc_id = '" & reader(0) & "' ORDER BY doc_type,Data.id"
                        ' Demo mode opens a connection to Demo.sdf for each item and closes it
                        ' once the item's rows are read.
                        Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                        cn2.Open()
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        Dim key As Integer = 0
                        Dim firstLoop As Boolean = True
                        While dr.Read
                            If key <> dr.GetInt32(3) And firstLoop = False Then
                                'Write data to file
                                Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                                Dim sw1 As New System.IO.StreamWriter(fs1)
                                sw1.WriteLine(sb.ToString)
                                sw1.Close()
                                fs1.Close()
                                'Start a new StringBuilder for a new set of data from the next document
                                sb = New System.Text.StringBuilder()
                                'Add document info to StringBuilder
                                If Delimiter = "Tab" Then
                                    sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                                Else
                                    sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")

                                End If
                            ElseIf firstLoop = True Then
                                'Add document info to StringBuilder
                                If Delimiter = "Tab" Then
                                    sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                                Else
                                    sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                                End If
                            End If
                            'Add fields to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(2).Trim & vbTab)
                            Else
                                sb.Append(dr.GetString(2).Trim & ",")
                            End If
                            key = dr.GetInt32(3)
                            firstLoop = False
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    Else
                        Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                        cn2.Open()
                        Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                        Dim key As Integer = 0
                        Dim firstLoop As Boolean = True
                        While dr.Read
                            ' dr.GetInt64(3) is compared with the Integer key after VB widens the
                            ' key to Long. The comparison itself therefore cannot overflow.
                            If key <> dr.GetInt64(3) And firstLoop = False Then
                                'Write data to file
                                Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                                Dim sw1 As New System.IO.StreamWriter(fs1)
                                sw1.WriteLine(sb.ToString)
                                sw1.Close()
                                fs1.Close()
                                'Start a new StringBuilder for a new set of data from the next document
                                sb = New System.Text.StringBuilder()
                                'Add document info to StringBuilder
                                If Delimiter = "Tab" Then
                                    sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                                Else
                                    sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                                End If
                            ElseIf firstLoop = True Then
                                'Add document info to StringBuilder
                                If Delimiter = "Tab" Then
                                    sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)

                                Else
                                    sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                                End If
                            End If
                            'Add fields to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(2).Trim & vbTab)
                            Else
                                sb.Append(dr.GetString(2).Trim & ",")
                            End If
                            ' CInt narrows the Int64 id back to Integer and throws
                            ' OverflowException for any id above 2,147,483,647.
                            key = CInt(dr.GetInt64(3))
                            firstLoop = False
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    End If
                    'Write data to file
                    Dim fs2 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                    ' This write flushes the last group, which the loop never writes itself. When
                    ' the query returns no rows, sb is empty and a blank line is still written for
                    ' that item.
                    Dim sw2 As New System.IO.StreamWriter(fs2)
                    sw2.WriteLine(sb.ToString)
                    sw2.Close()
                    fs2.Close()
                Loop
                ' cn1 is closed only on the path that reached the loop. The no-tables path never
                ' opened it.
                cn1.Close()
                'Export is complete, display message telling the user
                frmMain.ssInfo.Text = "Export Complete"
                frmMain.ssProgress.Visible = False
                Application.DoEvents()
                'Open Windows Explorer to the export folder
                Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
            End If
        End If
    End Sub
    Private Sub ExportLbxFromSearch(ByVal Delimiter As String)
        'Exports items from Search Results
        Application.DoEvents()
        fbd.Description = "Select the folder in which to create the export file."
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\lockbox.txt") Then
                ' This delete is required because all writes below append to lockbox.txt.
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\lockbox.txt")
            End If
            'Create the SQL Compact connection
            Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Lockbox.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
            ' cn1 is opened before the loop and is used by commands only in Local mode.
            cn1.Open()
            'Loop through the items in the dgvLbxItems and get their data
            frmMain.ssInfo.Text = "Exporting data..."
            Application.DoEvents()
            ' Each grid row starts with a fresh StringBuilder and fresh grouping state, so lines
            ' are never merged across grid rows.
            For Each row As DataGridViewRow In frmMain.dgvLbxItems.Rows
                'Get data fields
                'Build the SQL string depending on the connection type
                Dim sql As String = "SELECT item.trans_id,doc_type,field_value,Item.id FROM Data INNER JOIN Item ON Data.trans_id = Item.trans_id AND Data.doc_id = Item.id WHERE Item.trans_id = @trans_id ORDER BY doc_type,Data.id"
                Dim transId As String = Convert.ToString(row.Cells(0).Value)
                'Create StringBuilder to append item values
                Dim sb As New System.Text.StringBuilder()
                If frmMain.SQLLocation = "Local" Then
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                    cmd.Parameters.AddWithValue("@trans_id", transId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    Dim key As Integer = 0
                    Dim firstLoop As Boolean = True
                    While dr.Read
                        ' Uses the same grouping as ExportLbxFromCD: column 3 (Item.id) of each
                        ' row is compared with the previous row's to decide whether to flush the
                        ' current line first.
                        If key <> dr.GetInt64(3) And firstLoop = False Then
                            'Write data to file
                            Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                            Dim sw1 As New System.IO.StreamWriter(fs1)
                            sw1.WriteLine(sb.ToString)
                            sw1.Close()
                            fs1.Close()
                            'Start a new StringBuilder for a new set of data from the next document
                            sb = New System.Text.StringBuilder()
                            'Add document info to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                            Else
                                sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                            End If
                        ElseIf firstLoop = True Then
                            'Add document info to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                            Else
                                sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")

                            End If
                        End If
                        'Add fields to StringBuilder
                        If Delimiter = "Tab" Then
                            sb.Append(dr.GetString(2).Trim & vbTab)
                        Else
                            sb.Append(dr.GetString(2).Trim & ",")
                        End If
                        ' CInt narrows the Int64 id to Integer and throws OverflowException for
                        ' ids beyond the Integer range.
                        key = CInt(dr.GetInt64(3))
                        firstLoop = False
                        Application.DoEvents()
                    End While
                    dr.Close()
                ElseIf frmMain.SQLLocation = "Demo" Then
                    ' Reassigns the text sql already holds, so Demo runs the same parameterized
                    ' join.
                    sql = "SELECT item.trans_id,doc_type,field_value,Item.id FROM Data INNER JOIN Item ON Data.trans_id = Item.trans_id AND Data.doc_id = Item.id WHERE Item.trans_id = @trans_id ORDER BY doc_type,Data.id"
                    ' A new connection to Demo.sdf is opened for each grid row and closed after
                    ' its rows are read.
                    Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                    cn2.Open()
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", transId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    Dim key As Integer = 0
                    Dim firstLoop As Boolean = True
                    While dr.Read
                        If key <> dr.GetInt64(3) And firstLoop = False Then
                            'Write data to file
                            Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                            Dim sw1 As New System.IO.StreamWriter(fs1)
                            sw1.WriteLine(sb.ToString)
                            sw1.Close()
                            fs1.Close()
                            'Start a new StringBuilder for a new set of data from the next document
                            sb = New System.Text.StringBuilder()
                            'Add document info to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                            Else
                                sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                            End If
                        ElseIf firstLoop = True Then
                            'Add document info to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                            Else
                                sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                            End If
                        End If
                        'Add fields to StringBuilder
                        If Delimiter = "Tab" Then
                            sb.Append(dr.GetString(2).Trim & vbTab)
                        Else
                            sb.Append(dr.GetString(2).Trim & ",")
                        End If
                        key = CInt(dr.GetInt64(3))
                        firstLoop = False
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                Else
                    ' SQL Server mode opens one SqlConnection per grid row from
                    ' frmMain.SQLConnectionString.
                    Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                    cn2.Open()
                    Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", transId)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    Dim key As Integer = 0
                    Dim firstLoop As Boolean = True
                    While dr.Read
                        ' Same flush rule as the Compact branches: a change of Item.id writes the
                        ' finished line and starts a new header.
                        If key <> dr.GetInt64(3) And firstLoop = False Then
                            'Write data to file
                            Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                            Dim sw1 As New System.IO.StreamWriter(fs1)
                            sw1.WriteLine(sb.ToString)
                            sw1.Close()
                            fs1.Close()
                            'Start a new StringBuilder for a new set of data from the next document
                            sb = New System.Text.StringBuilder()
                            'Add document info to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                            Else
                                sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                            End If
                        ElseIf firstLoop = True Then
                            'Add document info to StringBuilder
                            If Delimiter = "Tab" Then
                                sb.Append(dr.GetString(0) & vbTab & dr.GetString(1) & vbTab)
                            Else
                                sb.Append(dr.GetString(0) & "," & dr.GetString(1) & ",")
                            End If
                        End If
                        'Add fields to StringBuilder
                        If Delimiter = "Tab" Then
                            sb.Append(dr.GetString(2).Trim & vbTab)
                        Else
                            sb.Append(dr.GetString(2).Trim & ",")
                        End If
                        key = CInt(dr.GetInt64(3))
                        firstLoop = False
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                End If
                'Write data to file
                Dim fs2 As New System.IO.FileStream(fbd.SelectedPath & "\lockbox.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                ' Writes the last group for this grid row. A row with no matching Data rows still
                ' writes a blank line.
                Dim sw2 As New System.IO.StreamWriter(fs2)
                sw2.WriteLine(sb.ToString)
                sw2.Close()
                fs2.Close()
            Next
            ' The lines appear in the file in grid order, and within a row in the order the query
            ' returned them.
            cn1.Close()
            'Export is complete, display message telling the user
            frmMain.ssInfo.Text = "Export Complete"
            frmMain.ssProgress.Visible = False
            Application.DoEvents()
            'Open Windows Explorer to the export folder
            Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
        End If
    End Sub
    ''' <summary>
    ''' rbSearch is enabled only when the grid for the current tab has rows. Tab index 0 uses
    ''' dgvLbxItems and any other index uses dgvARPItems, matching the test in Button1_Click.
    ''' </summary>
    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If frmMain.TabControl1.SelectedIndex = 0 Then
            'LBX Items Tab
            If frmMain.dgvLbxItems.RowCount = 0 Then
                rbSearch.Enabled = False
            Else
                rbSearch.Enabled = True
            End If
        Else
            'ARP Items Tab
            If frmMain.dgvARPItems.RowCount = 0 Then
                rbSearch.Enabled = False
            Else
                rbSearch.Enabled = True
            End If
        End If
    End Sub
    Private Sub txtCD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCD.Enter
        'Make the CD radio button selected if the numeric updown gets focus
        rbCD.Checked = True
    End Sub
    ''' <summary>
    ''' Reads the ARP_Item rows for the CD in txtCD, with no doc_type filter. For each one it nests
    ''' its ARP_Data rows under a Document that also carries DocumentType, and saves arp.xml once at
    ''' the end.
    ''' </summary>
    Private Sub ExportARPXMLFromCD()
        Dim objDbConn As New clsDBconn
        Dim ds As DataSet
        Dim sql As String
        Dim connString As String
        'Exports items from CD No. to an XML file
        Application.DoEvents()
        fbd.Description = "Select the folder in which to create the export file."
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\arp.xml") Then
                ' Save would overwrite arp.xml anyway. Deleting it first means a failed run leaves
                ' no earlier arp.xml in the folder.
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\arp.xml")
            End If
            Application.DoEvents()
            'Variables for XML
            Dim WriteXmlDoc As XmlDocument = New XmlDocument
            Dim root, doc, elData, elField, elValue As XmlElement
            'Get data
            'Build the SQL string depending on the connection type
            sql = "SELECT id, cd_no, trans_id, doc_type FROM ARP_Item WHERE cd_no = " & txtCD.Value & " ORDER BY id"
            ' Local mode reads ARP.sdf instead of Lockbox.sdf. Demo uses the same Demo.sdf as the
            ' lockbox exports, so the ARP_Item and ARP_Data queries run against that file too.
            If frmMain.SQLLocation = "Local" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            ElseIf frmMain.SQLLocation = "Demo" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            Else
                connString = frmMain.SQLConnectionString
                ds = objDbConn.SQL_Data_Reader(sql, connString)
            End If
            'Check to see if anything was returned
            If ds.Tables.Count = 0 Then
                'No items to export
                frmMain.ssInfo.Text = "There are no items to export for the specified CD."
                Application.DoEvents()
            Else
                'Create the SQL Compact connection
                Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                ' This cn1 points at ARP.sdf, and again only the Local branch runs commands on it.
                cn1.Open()
                frmMain.ssInfo.Text = "Exporting data..."
                Application.DoEvents()
                'A Reader is created to read the Data table rows one at a time
                Dim reader As System.Data.DataTableReader = ds.CreateDataReader()
                'Tell the doc to hold XML
                WriteXmlDoc.AppendChild(WriteXmlDoc.CreateXmlDeclaration("1.0", "UTF-8", ""))
                'All docs will be held in the Root key
                root = WriteXmlDoc.CreateElement("Root")
                'Loop through reader and add each field to the XML file
                Do While reader.Read
                    'Assign the document to a new element key
                    doc = WriteXmlDoc.CreateElement("Document")
                    'All document info will be held in the Document key
                    elData = WriteXmlDoc.CreateElement("TransactionNumber")
                    ' Column 2 is trans_id and column 3 is doc_type, following the SELECT list.
                    ' The Int32 cd_no becomes text implicitly when assigned to InnerXml.
                    elData.InnerXml = reader.GetString(2)
                    doc.AppendChild(elData)
                    elData = WriteXmlDoc.CreateElement("CD")
                    elData.InnerXml = reader.GetInt32(1)
                    doc.AppendChild(elData)
                    ' DocumentType is the one element the ARP layout adds over the lockbox layout.
                    ' It sits between CD and CheckData.
                    elData = WriteXmlDoc.CreateElement("DocumentType")
                    elData.InnerXml = reader.GetString(3)
                    doc.AppendChild(elData)
                    elData = WriteXmlDoc.CreateElement("CheckData")
                    'All field info will be held in the Field key
                    'Get data fields
                    'Build the SQL string depending on the connection type
                    sql = "SELECT field_name,field_value FROM ARP_Data WHERE doc_id = '" & reader.GetInt64(0) & "' ORDER BY id"
                    ' The id is read with GetInt64 in all three modes, so the DataSet id column
                    ' must be Int64 whichever store answered. The query is built once before the
                    ' branch, and Demo reassigns identical text.
                    If frmMain.SQLLocation = "Local" Then
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        While dr.Read
                            elField = WriteXmlDoc.CreateElement("Field")
                            elValue = WriteXmlDoc.CreateElement("FieldName")
                            elValue.InnerXml = dr.GetString(0)
                            elField.AppendChild(elValue)
                            elValue = WriteXmlDoc.CreateElement("FieldValue")
                            elValue.InnerXml = dr.GetString(1)
                            elField.AppendChild(elValue)
                            elData.AppendChild(elField)
                            Application.DoEvents()
                        End While
                        dr.Close()
                    ElseIf frmMain.SQLLocation = "Demo" Then
                        sql = "SELECT field_name,field_value FROM ARP_Data WHERE doc_id = '" & reader.GetInt64(0) & "' ORDER BY id"
                        Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                        cn2.Open()
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        While dr.Read
                            elField = WriteXmlDoc.CreateElement("Field")
                            elValue = WriteXmlDoc.CreateElement("FieldName")
                            elValue.InnerXml = dr.GetString(0)
                            elField.AppendChild(elValue)
                            elValue = WriteXmlDoc.CreateElement("FieldValue")
                            elValue.InnerXml = dr.GetString(1)
                            elField.AppendChild(elValue)
                            elData.AppendChild(elField)
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    Else
                        ' SQL Server mode opens a SqlConnection per document and runs the same
                        ' ARP_Data query through SqlClient.
                        Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                        cn2.Open()
                        Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                        While dr.Read
                            elField = WriteXmlDoc.CreateElement("Field")
                            elValue = WriteXmlDoc.CreateElement("FieldName")
                            elValue.InnerXml = dr.GetString(0)
                            elField.AppendChild(elValue)
                            elValue = WriteXmlDoc.CreateElement("FieldValue")
                            elValue.InnerXml = dr.GetString(1)
                            elField.AppendChild(elValue)
                            elData.AppendChild(elField)
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    End If
                    doc.AppendChild(elData)
                    root.AppendChild(doc)
                Loop
                ' Root joins the document after the declaration and after every Document has been
                ' added.
                WriteXmlDoc.AppendChild(root)
                'Save the file
                WriteXmlDoc.Save(fbd.SelectedPath & "\arp.xml")
                ' cn1 is closed only after arp.xml has been written.
                cn1.Close()
                'Export is complete, display message telling the user
                frmMain.ssInfo.Text = "Export Complete"
                frmMain.ssProgress.Visible = False
                Application.DoEvents()
                'Open Windows Explorer to the export folder
                Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes arp.xml from dgvARPItems. Column 0 is the ARP_Item id, column 1 the CD and
    ''' column 2 the document type.
    ''' </summary>
    Private Sub ExportARPXMLFromSearch()
        ' Cancelling clears the status text and leaves any existing arp.xml untouched.
        fbd.Description = "Select the folder in which to create the export file."
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\arp.xml") Then
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\arp.xml")
            End If
            'Create the SQL Compact connection
            Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
            ' cn1 on ARP.sdf is opened before the loop, even when dgvARPItems has no rows.
            cn1.Open()
            'Variables for XML
            Dim WriteXmlDoc As XmlDocument = New XmlDocument
            Dim root, doc, elData, elField, elValue As XmlElement
            frmMain.ssInfo.Text = "Exporting data..."
            Application.DoEvents()
            'Tell the doc to hold XML
            WriteXmlDoc.AppendChild(WriteXmlDoc.CreateXmlDeclaration("1.0", "UTF-8", ""))
            'All docs will be held in the Root key
            root = WriteXmlDoc.CreateElement("Root")
            'Loop through the items in the dgvARPItems and get their page files data
            For Each row As DataGridViewRow In frmMain.dgvARPItems.Rows
                'Assign the document to a new element key
                doc = WriteXmlDoc.CreateElement("Document")
                'All document info will be held in the Document key
                elData = WriteXmlDoc.CreateElement("TransactionNumber")
                ' Columns 0, 1 and 2 of dgvARPItems fill TransactionNumber, CD and DocumentType,
                ' in that order.
                elData.InnerXml = row.Cells(0).Value
                doc.AppendChild(elData)
                elData = WriteXmlDoc.CreateElement("CD")
                elData.InnerXml = row.Cells(1).Value
                doc.AppendChild(elData)
                elData = WriteXmlDoc.CreateElement("DocumentType")
                elData.InnerXml = row.Cells(2).Value
                doc.AppendChild(elData)
                elData = WriteXmlDoc.CreateElement("CheckData")
                'All field info will be held in the Field key
                'Get data fields
                Dim sql As String = "SELECT field_name,field_value FROM ARP_Data INNER JOIN ARP_Item ON ARP_Data.trans_id = ARP_Item.trans_id AND ARP_Data.doc_id = ARP_Item.id WHERE ARP_Item.id = @trans_id ORDER BY ARP_Data.id"
                ' The @trans_id parameter is compared with ARP_Item.id, so column 0 is looked up
                ' as the item id. The join also requires ARP_Data.trans_id to equal that item's
                ' trans_id.
                Dim itemId As String = Convert.ToString(row.Cells(0).Value)
                If frmMain.SQLLocation = "Local" Then
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                    cmd.Parameters.AddWithValue("@trans_id", itemId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    While dr.Read
                        elField = WriteXmlDoc.CreateElement("Field")
                        elValue = WriteXmlDoc.CreateElement("FieldName")
                        elValue.InnerXml = dr.GetString(0)
                        elField.AppendChild(elValue)
                        elValue = WriteXmlDoc.CreateElement("FieldValue")
                        elValue.InnerXml = dr.GetString(1)
                        elField.AppendChild(elValue)
                        elData.AppendChild(elField)
                        Application.DoEvents()
                    End While
                    dr.Close()
                ElseIf frmMain.SQLLocation = "Demo" Then
                    ' Demo mode opens its own connection to Demo.sdf for each grid row and closes
                    ' it afterwards.
                    Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                    cn2.Open()
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", itemId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    'Loop through DataReader and add each field to the XML file
                    While dr.Read
                        elField = WriteXmlDoc.CreateElement("Field")
                        elValue = WriteXmlDoc.CreateElement("FieldName")
                        elValue.InnerXml = dr.GetString(0)
                        elField.AppendChild(elValue)
                        elValue = WriteXmlDoc.CreateElement("FieldValue")
                        elValue.InnerXml = dr.GetString(1)
                        elField.AppendChild(elValue)
                        elData.AppendChild(elField)
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                Else
                    ' SQL Server mode runs the same join through SqlClient with one connection per
                    ' row.
                    Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                    cn2.Open()
                    Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", itemId)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    'Loop through DataReader and add each field to the XML file
                    While dr.Read
                        elField = WriteXmlDoc.CreateElement("Field")
                        elValue = WriteXmlDoc.CreateElement("FieldName")
                        elValue.InnerXml = dr.GetString(0)
                        elField.AppendChild(elValue)
                        elValue = WriteXmlDoc.CreateElement("FieldValue")
                        elValue.InnerXml = dr.GetString(1)
                        elField.AppendChild(elValue)
                        elData.AppendChild(elField)
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                End If
                doc.AppendChild(elData)
                root.AppendChild(doc)
            Next
            ' The saved file holds one Document per grid row, in grid order.
            WriteXmlDoc.AppendChild(root)
            'Save the file
            WriteXmlDoc.Save(fbd.SelectedPath & "\arp.xml")
            'Export is complete, display message telling the user
            frmMain.ssInfo.Text = "Export Complete"
            frmMain.ssProgress.Visible = False
            Application.DoEvents()
            'Open Windows Explorer to the export folder
            Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
            ' cn1 is closed last, after Explorer has been started.
            cn1.Close()
        End If
    End Sub
    ''' <summary>
    ''' For each ARP_Item on the CD in txtCD, collects seven named field values. It writes a
    ''' fixed-column line to arp-paids.txt when doc_type is "Paid", and otherwise to
    ''' arp-deposited-items.txt. Both files are appended to one line at a time.
    ''' </summary>
    Private Sub ExportARPFromCD(ByVal Delimiter As String)
        'Exports ARP items to a text file
        Dim objDbConn As New clsDBconn
        Dim ds As DataSet
        Dim sql As String
        Dim connString As String
        Application.DoEvents()
        fbd.Description = "Select the folder in which to create the export file."
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\arp-paids.txt") Then
                ' Both files are deleted because the writes append. After a run that produces only
                ' one kind of line, the other file is absent rather than stale.
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\arp-paids.txt")
            End If
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\arp-deposited-items.txt") Then
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\arp-deposited-items.txt")
            End If
            'Get data
            sql = "SELECT id, cd_no, doc_type FROM ARP_Item WHERE cd_no = " & txtCD.Value & " ORDER BY id"
            ' The ARP_Item query returns id, cd_no and doc_type. Column 0 keys the field query and
            ' column 2 chooses the output file.
            If frmMain.SQLLocation = "Local" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            ElseIf frmMain.SQLLocation = "Demo" Then
                connString = "DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091"
                ds = objDbConn.SQL_CE_Data_Reader(sql, connString)
            Else
                connString = frmMain.SQLConnectionString
                ds = objDbConn.SQL_Data_Reader(sql, connString)
            End If
            'Check to see if anything was returned
            If ds.Tables.Count = 0 Then
                'No items to export
                frmMain.ssInfo.Text = "There are no items to export for the specified CD."
                Application.DoEvents()
            Else
                'Create the SQL Compact connection
                Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                ' This cn1 points at ARP.sdf and is used only by the Local branch.
                cn1.Open()
                frmMain.ssInfo.Text = "Exporting data..."
                Application.DoEvents()
                'A Reader is created to read the Data table rows one at a time
                Dim reader As System.Data.DataTableReader = ds.CreateDataReader()
                'Loop through reader and add each document to the text files
                Do While reader.Read
                    'Create indivdual variables for all fields
                    Dim strCheckAcct As String = ""
                    ' The seven values are reset to empty for every item. A field missing from one
                    ' item leaves its column empty instead of carrying over the previous item's
                    ' value.
                    Dim strCheckABA As String = ""
                    Dim strCheckNo As String = ""
                    Dim strCheckAmt As String = ""
                    Dim strProcessDate As String = ""
                    Dim strDDAAcct As String = ""
                    Dim strDepositAmt As String = ""
                    'Get data fields
                    'Build the SQL string depending on the connection type
                    sql = "SELECT field_value, field_name FROM ARP_Data WHERE doc_id = '" & reader.GetInt64(0) & "' ORDER BY id"
                    'Create StringBuilder to append item values
                    Dim sb As New System.Text.StringBuilder()
                    ' This query lists field_value before field_name, the reverse of the XML
                    ' routines. dr.GetString(0) is therefore the value and GetString(1) the name.
                    If frmMain.SQLLocation = "Local" Then
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        While dr.Read
                            ' Names must match exactly, and any other field name is ignored. When
                            ' a name occurs twice, the later row in id order overwrites the
                            ' earlier value.
                            Select Case dr.GetString(1)
                                Case "Check Account Number"
                                    strCheckAcct = dr.GetString(0)
                                Case "Check Routing Number"
                                    strCheckABA = dr.GetString(0)
                                Case "Check Number"
                                    strCheckNo = dr.GetString(0)
                                Case "Check Amount"
                                    strCheckAmt = dr.GetString(0)
                                Case "Process Date"
                                    strProcessDate = dr.GetString(0)
                                Case "DDA Account"
                                    strDDAAcct = dr.GetString(0)
                                Case "Deposit Amount"
                                    strDepositAmt = dr.GetString(0)
                            End Select
                            Application.DoEvents()
                        End While
                        dr.Close()
                    ElseIf frmMain.SQLLocation = "Demo" Then
                        ' Demo rebuilds the same query text.
                        sql = "SELECT field_value, field_name FROM ARP_Data WHERE doc_id = '" & reader.GetInt64(0) & "' ORDER BY id"
                        ' Demo mode opens a connection to Demo.sdf per item and closes it after
                        ' the fields are collected.
                        Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                        cn2.Open()
                        Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                        Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        While dr.Read
                            Select Case dr.GetString(1)
                                Case "Check Account Number"
                                    strCheckAcct = dr.GetString(0)
                                Case "Check Routing Number"
                                    strCheckABA = dr.GetString(0)
                                Case "Check Number"
                                    strCheckNo = dr.GetString(0)
                                Case "Check Amount"
                                    strCheckAmt = dr.GetString(0)
                                Case "Process Date"
                                    strProcessDate = dr.GetString(0)
                                Case "DDA Account"
                                    strDDAAcct = dr.GetString(0)
                                Case "Deposit Amount"
                                    strDepositAmt = dr.GetString(0)
                            End Select
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    Else
                        ' SQL Server mode collects the same seven fields through a SqlConnection
                        ' opened for each item.
                        Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                        cn2.Open()
                        Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                        While dr.Read
                            Select Case dr.GetString(1)
                                Case "Check Account Number"
                                    strCheckAcct = dr.GetString(0)
                                Case "Check Routing Number"
                                    strCheckABA = dr.GetString(0)
                                Case "Check Number"
                                    strCheckNo = dr.GetString(0)
                                Case "Check Amount"
                                    strCheckAmt = dr.GetString(0)
                                Case "Process Date"
                                    strProcessDate = dr.GetString(0)
                                Case "DDA Account"
                                    strDDAAcct = dr.GetString(0)
                                Case "Deposit Amount"
                                    strDepositAmt = dr.GetString(0)
                            End Select
                            Application.DoEvents()
                        End While
                        dr.Close()
                        cn2.Close()
                    End If
                    ' Only a doc_type exactly equal to "Paid" goes to arp-paids.txt. Every other
                    ' value goes to arp-deposited-items.txt.
                    If reader.GetString(2) = "Paid" Then
                        'Add document info to StringBuilder
                        If Delimiter = "Tab" Then
                            ' Paid lines hold account, check number, amount and process date, then
                            ' three empty trailing columns, for example "A1,42,9.50,P1,,," in
                            ' comma mode. The tab form keeps the same positions.
                            sb.Append(strCheckAcct & vbTab & strCheckNo & vbTab & strCheckAmt & vbTab & strProcessDate & vbTab & vbTab & vbTab)
                        Else
                            sb.Append(strCheckAcct & "," & strCheckNo & "," & strCheckAmt & "," & strProcessDate & ",,,")
                        End If
                        'Write data to file
                        Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\arp-paids.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                        ' Each line is written through a new append-mode stream that is closed at
                        ' once, so the file holds one line per Paid item in CD order.
                        Dim sw1 As New System.IO.StreamWriter(fs1)
                        sw1.WriteLine(sb.ToString)
                        sw1.Close()
                        fs1.Close()

                    Else
                        'Add document info to StringBuilder
                        If Delimiter = "Tab" Then
                            ' Deposit lines hold seven values with no trailing delimiter: process
                            ' date, DDA account, deposit amount, routing number, check account,
                            ' check number, check amount. An item with none of these fields
                            ' becomes six delimiters alone, for example ",,,,,," in comma mode.
                            sb.Append(strProcessDate & vbTab & strDDAAcct & vbTab & strDepositAmt & vbTab & strCheckABA & vbTab & strCheckAcct & vbTab & strCheckNo & vbTab & strCheckAmt)

                        Else
                            sb.Append(strProcessDate & "," & strDDAAcct & "," & strDepositAmt & "," & strCheckABA & "," & strCheckAcct & "," & strCheckNo & "," & strCheckAmt)
                        End If
                        'Write data to file
                        Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\arp-deposited-items.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                        ' Deposited lines are appended the same way, each through its own stream
                        ' that is opened and closed.
                        Dim sw1 As New System.IO.StreamWriter(fs1)
                        sw1.WriteLine(sb.ToString)
                        sw1.Close()
                        fs1.Close()

                    End If
                Loop
                ' cn1 is closed only on the path that reached the loop.
                cn1.Close()
                'Export is complete, display message telling the user
                frmMain.ssInfo.Text = "Export Complete"
                frmMain.ssProgress.Visible = False
                Application.DoEvents()
                'Open Windows Explorer to the export folder
                Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
            End If
        End If
    End Sub
    Private Sub ExportARPFromSearch(ByVal Delimiter As String)
        'Exports ARP items from Search Results
        Application.DoEvents()
        fbd.Description = "Select the folder in which to create the export file."
        If fbd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            'User clicks cancel
            frmMain.ssInfo.Text = ""
        Else
            'Delete any existing export files in the selected location
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\arp-paids.txt") Then
                ' Both output files are removed first because every later write appends.
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\arp-paids.txt")
            End If
            If My.Computer.FileSystem.FileExists(fbd.SelectedPath & "\arp-deposited-items.txt") Then
                My.Computer.FileSystem.DeleteFile(fbd.SelectedPath & "\arp-deposited-items.txt")
            End If
            'Create the SQL Compact connection
            Dim cn1 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\ARP.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
            ' cn1 on ARP.sdf is opened before the loop and is used only in Local mode.
            cn1.Open()
            'Loop through the items in the dgvARPItems and get their data
            frmMain.ssInfo.Text = "Exporting data..."
            Application.DoEvents()
            ' Each grid row gets fresh field values and a fresh StringBuilder, so nothing carries
            ' over from the previous row.
            For Each row As DataGridViewRow In frmMain.dgvARPItems.Rows
                'Create indivdual variables for all fields
                Dim strCheckAcct As String = ""
                Dim strCheckABA As String = ""
                Dim strCheckNo As String = ""
                Dim strCheckAmt As String = ""
                Dim strProcessDate As String = ""
                Dim strDDAAcct As String = ""
                Dim strDepositAmt As String = ""
                'Get data fields
                'Build the SQL string depending on the connection type
                Dim sql As String = "SELECT field_value, field_name FROM ARP_Data INNER JOIN ARP_Item ON ARP_Data.trans_id = ARP_Item.trans_id AND ARP_Data.doc_id = ARP_Item.id WHERE ARP_Item.id = @trans_id ORDER BY ARP_Data.id"
                ' Convert.ToString turns a Nothing cell into an empty string before it is bound as
                ' the id.
                Dim itemId As String = Convert.ToString(row.Cells(0).Value)
                'Create StringBuilder to append item values
                Dim sb As New System.Text.StringBuilder()
                ' All three branches fill the same seven variables from a parameterized join on
                ' ARP_Item.id.
                If frmMain.SQLLocation = "Local" Then
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn1)
                    cmd.Parameters.AddWithValue("@trans_id", itemId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    While dr.Read
                        Select Case dr.GetString(1)
                            Case "Check Account Number"
                                strCheckAcct = dr.GetString(0)
                            Case "Check Routing Number"
                                strCheckABA = dr.GetString(0)
                            Case "Check Number"
                                strCheckNo = dr.GetString(0)
                            Case "Check Amount"
                                strCheckAmt = dr.GetString(0)
                            Case "Process Date"
                                strProcessDate = dr.GetString(0)
                            Case "DDA Account"
                                strDDAAcct = dr.GetString(0)
                            Case "Deposit Amount"
                                strDepositAmt = dr.GetString(0)
                        End Select
                        Application.DoEvents()
                    End While
                    dr.Close()
                ElseIf frmMain.SQLLocation = "Demo" Then
                    ' Demo mode opens a connection to Demo.sdf per grid row.
                    Dim cn2 As New SqlServerCe.SqlCeConnection("DataSource=" & My.Utils.GetDataDirectory() & "\Demo.sdf;pwd=YourPasswordHere;SSCE:Max Database Size=4091")
                    cn2.Open()
                    Dim cmd As New SqlServerCe.SqlCeCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", itemId)
                    Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                    While dr.Read
                        Select Case dr.GetString(1)
                            Case "Check Account Number"
                                strCheckAcct = dr.GetString(0)
                            Case "Check Routing Number"
                                strCheckABA = dr.GetString(0)
                            Case "Check Number"
                                strCheckNo = dr.GetString(0)
                            Case "Check Amount"
                                strCheckAmt = dr.GetString(0)
                            Case "Process Date"
                                strProcessDate = dr.GetString(0)
                            Case "DDA Account"
                                strDDAAcct = dr.GetString(0)
                            Case "Deposit Amount"
                                strDepositAmt = dr.GetString(0)
                        End Select
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                Else
                    ' SQL Server mode uses one SqlConnection per grid row from
                    ' frmMain.SQLConnectionString.
                    Dim cn2 As New SqlClient.SqlConnection(frmMain.SQLConnectionString)
                    cn2.Open()
                    Dim cmd As New SqlClient.SqlCommand(sql, cn2)
                    cmd.Parameters.AddWithValue("@trans_id", itemId)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    While dr.Read
                        Select Case dr.GetString(1)
                            Case "Check Account Number"
                                strCheckAcct = dr.GetString(0)
                            Case "Check Routing Number"
                                strCheckABA = dr.GetString(0)
                            Case "Check Number"
                                strCheckNo = dr.GetString(0)
                            Case "Check Amount"
                                strCheckAmt = dr.GetString(0)
                            Case "Process Date"
                                strProcessDate = dr.GetString(0)
                            Case "DDA Account"
                                strDDAAcct = dr.GetString(0)
                            Case "Deposit Amount"
                                strDepositAmt = dr.GetString(0)
                        End Select
                        Application.DoEvents()
                    End While
                    dr.Close()
                    cn2.Close()
                End If
                ' The cell's value is an Object and is compared with "Paid" by late binding. Only
                ' a value equal to "Paid" selects arp-paids.txt.
                If row.Cells(2).Value = "Paid" Then
                    'Add document info to StringBuilder
                    If Delimiter = "Tab" Then
                        ' Same Paid layout as the CD routine: four values followed by three empty
                        ' columns.
                        sb.Append(strCheckAcct & vbTab & strCheckNo & vbTab & strCheckAmt & vbTab & strProcessDate & vbTab & vbTab & vbTab)
                    Else
                        sb.Append(strCheckAcct & "," & strCheckNo & "," & strCheckAmt & "," & strProcessDate & ",,,")
                    End If
                    'Write data to file
                    Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\arp-paids.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                    Dim sw1 As New System.IO.StreamWriter(fs1)
                    sw1.WriteLine(sb.ToString)
                    sw1.Close()
                    fs1.Close()

                Else
                    'Add document info to StringBuilder
                    If Delimiter = "Tab" Then
                        ' Same seven-column deposit layout as the CD routine, with no trailing
                        ' delimiter.
                        sb.Append(strProcessDate & vbTab & strDDAAcct & vbTab & strDepositAmt & vbTab & strCheckABA & vbTab & strCheckAcct & vbTab & strCheckNo & vbTab & strCheckAmt)
                    Else
                        sb.Append(strProcessDate & "," & strDDAAcct & "," & strDepositAmt & "," & strCheckABA & "," & strCheckAcct & "," & strCheckNo & "," & strCheckAmt)
                    End If
                    'Write data to file
                    Dim fs1 As New System.IO.FileStream(fbd.SelectedPath & "\arp-deposited-items.txt", System.IO.FileMode.Append, System.IO.FileAccess.Write, IO.FileShare.Write)
                    Dim sw1 As New System.IO.StreamWriter(fs1)
                    sw1.WriteLine(sb.ToString)
                    sw1.Close()
                    fs1.Close()

                End If
            Next
            ' cn1 is closed before Explorer is launched; the export is finished at this point.
            cn1.Close()
            'Export is complete, display message telling the user
            frmMain.ssInfo.Text = "Export Complete"
            ' The status text and the hidden progress bar are the only signal that the export has
            ' finished.
            frmMain.ssProgress.Visible = False
            Application.DoEvents()
            'Open Windows Explorer to the export folder
            Shell("explorer " & fbd.SelectedPath, AppWinStyle.NormalFocus)
        End If
    End Sub
End Class
