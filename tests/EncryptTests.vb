Imports System.Security.Cryptography
Imports ARP_Viewer

' clsEncrypt, which every CD, image and db.txt goes through, and clsDBconn's identity read that
' registering rests on: a failure reaches the caller and leaves no file held open.
Public Class EncryptTests
    Private ReadOnly enc As New clsEncrypt
    Private ReadOnly key As Byte() = enc.CreateKey("ENCRYPTION_KEY"), iv As Byte() = enc.CreateIV("ENCRYPTION_IV")
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(DataDir, "crypt", Guid.NewGuid.ToString("N"))).FullName

    ' Opening a file for writing fails under Mono while the program still holds it open.
    Private Shared Sub NotHeldOpen(file As String)
        Using New FileStream(file, FileMode.Open, FileAccess.Write)
        End Using
    End Sub

    <Fact>
    Public Sub FailedDecryptIsReportedAndLeavesBothFilesFree()
        Dim plain = Path.Combine(folder, "plain.txt"), sealed = Path.Combine(folder, "sealed.bin"), opened = Path.Combine(folder, "opened.txt")
        File.WriteAllText(plain, "Lockbox 7001")
        enc.EncryptOrDecryptFile(plain, sealed, key, iv, clsEncrypt.CryptoAction.ActionEncrypt)
        Assert.ThrowsAny(Of CryptographicException)(Sub() enc.EncryptOrDecryptFile(sealed, opened, enc.CreateKey("another key"), iv, clsEncrypt.CryptoAction.ActionDecrypt))
        NotHeldOpen(sealed)
        NotHeldOpen(opened)
        Assert.Throws(Of FileNotFoundException)(Sub() enc.EncryptOrDecryptFile(Path.Combine(folder, "missing.bin"), opened, key, iv, clsEncrypt.CryptoAction.ActionDecrypt))
    End Sub

    <Fact>
    Public Sub BytesEncryptedByTheByteFunctionReadBackThroughTheStreamFunction()
        Dim sealed = Path.Combine(folder, "bytes.bin")
        enc.EncryptOrDecryptByte(Text.Encoding.UTF8.GetBytes("Check 1001"), sealed, key, iv, clsEncrypt.CryptoAction.ActionEncrypt)
        ' The stream handed back is open and starts at its first byte.
        Using back As New StreamReader(enc.EncryptOrDecryptStream(sealed, key, iv, clsEncrypt.CryptoAction.ActionDecrypt))
            Assert.Equal("Check 1001", back.ReadToEnd())
        End Using
        Assert.ThrowsAny(Of IOException)(Sub() enc.EncryptOrDecryptByte({1, 2, 3}, Path.Combine(folder, "no folder", "x.bin"), key, iv, clsEncrypt.CryptoAction.ActionEncrypt))
    End Sub

    ' An insert that fails gives no identity: the caller is not handed 0 to link its rows to.
    <Fact>
    Public Sub FailedInsertReachesTheCallerInsteadOfIdentityZero()
        FreshDatabases()
        Using conn As New System.Data.SqlServerCe.SqlCeConnection("DataSource=" & DataDir & "\Lockbox.sdf")
            conn.Open()
            Assert.ThrowsAny(Of Exception)(Function() New clsDBconn().SQL_CE_Execute_Scalar("INSERT INTO Item (no_such_column) VALUES (1)", conn))
        End Using
    End Sub
End Class
