Imports System.Drawing
Imports System.IO.Compression
Imports System.Xml.Linq
Imports ARP_Viewer

' One Document of a test CD: its children are written in the order the program reads them.
Public Class TestDoc
    Public Trans As String
    Public DocType As String
    Public Sequence As Object = 1
    Public ProcessDate As String = "01/15/2024"
    Public Batch As String = "1"
    Public Fields As New Dictionary(Of String, String)
End Class

' Makes a CD the way the bank ships it (../shared/PROJECT.md): lockbox.xml or arp.xml encrypted
' with clsEncrypt and the key strings the registering code uses, each image an encrypted TIFF
' beside it, all zipped as <kind>.<CD>.<n>.zip.
Module CdMaker
    Private made As Integer

    ' Image n of a CD is 300 + n pixels wide, so a test can tell which image a viewer shows.
    Public Function ImageWidth(n As Integer) As Integer
        Return 300 + n
    End Function

    Public Function MakeCd(kind As String, cd As Integer, companyCode As String, ParamArray docs() As TestDoc) As String
        made += 1
        Dim folder = Path.Combine(DataDir, "cds", kind & cd & "_" & made)
        Directory.CreateDirectory(folder)
        Dim enc As New clsEncrypt
        Dim secret = If(kind = "lockbox", "ENCRYPTION_KEY", "<ENCRYPTION_KEY>")
        Dim vector = If(kind = "lockbox", "ENCRYPTION_IV", "<ENCRYPTION_IV>")
        Dim key = enc.CreateKey(secret), iv = enc.CreateIV(vector)
        Dim root As New XElement("Root", New XElement("CD", cd), New XElement("CompanyCode", companyCode))
        Dim n = 0
        For Each d In docs
            Dim names(1) As String
            For side = 0 To 1
                n += 1
                names(side) = "IMG" & n & ".tif"
                Using bmp As New Bitmap(ImageWidth(n), 150), g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    g.DrawString(d.Trans & " " & d.DocType & " " & side, SystemFonts.DefaultFont, Brushes.Black, 5, 5)
                    bmp.Save(Path.Combine(folder, "plain.tif"), Imaging.ImageFormat.Tiff)
                End Using
                enc.EncryptOrDecryptFile(Path.Combine(folder, "plain.tif"), Path.Combine(folder, names(side)), key, iv, clsEncrypt.CryptoAction.ActionEncrypt)
            Next
            Dim doc As New XElement("Document", New XElement("TransactionNumber", d.Trans), New XElement("DocumentType", d.DocType),
                                    New XElement("Sequence", d.Sequence), New XElement("ProcessDate", d.ProcessDate),
                                    New XElement("FrontImage", names(0)), New XElement("RearImage", names(1)))
            If kind = "lockbox" Then doc.Add(New XElement("Item", n), New XElement("Batch", d.Batch))
            doc.Add(New XElement("CheckData", d.Fields.Select(Function(f) New XElement("Field", New XElement("FieldName", f.Key), New XElement("FieldValue", f.Value)))))
            root.Add(doc)
        Next
        File.Delete(Path.Combine(folder, "plain.tif"))
        root.Save(Path.Combine(folder, "plain.xml"))
        enc.EncryptOrDecryptFile(Path.Combine(folder, "plain.xml"), Path.Combine(folder, kind & ".xml"), key, iv, clsEncrypt.CryptoAction.ActionEncrypt)
        File.Delete(Path.Combine(folder, "plain.xml"))
        Dim zip = Path.Combine(DataDir, "cds", kind & "." & cd & "." & made & ".zip")
        File.Delete(zip)
        ZipFile.CreateFromDirectory(folder, zip)
        Return zip
    End Function

    ' What the Register ... from File menu items do once the file dialog has given the zip.
    Public Sub RegisterZip(main As frmMain, kind As String, zip As String)
        frmMain.ExtractZipFile(zip)
        CallPrivate(main, If(kind = "lockbox", "LoadLBXFile", "LoadARPFile"), DataDir & "\Extract\")
    End Sub

    ' A Lockbox CD of one check and its coupon, and an ARP CD of one check, as most tests need.
    Public Function LockboxCd(cd As Integer, company As String) As String
        Return MakeCd("lockbox", cd, company,
                      New TestDoc With {.Trans = "T1", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {
                          {"Check Amount", "$1,250.50"}, {"Check Number", "1001"}, {"Lockbox Number", "7001"}, {"Batch Number", "1"}}},
                      New TestDoc With {.Trans = "T1", .DocType = "Coupon", .Sequence = 2, .Fields = New Dictionary(Of String, String) From {
                          {"Coupon Amount", "1250.50"}, {"Lockbox Number", "7001"}}})
    End Function

    Public Function ArpCd(cd As Integer, company As String) As String
        Return MakeCd("arp", cd, company,
                      New TestDoc With {.Trans = "A1", .DocType = "Check", .Fields = New Dictionary(Of String, String) From {
                          {"Check Amount", "75.25"}, {"Check Number", "501"}, {"DDA Account", "12345678"}}})
    End Function
End Module
