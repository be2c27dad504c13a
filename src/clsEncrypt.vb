Imports System.IO
Imports System.Security.Cryptography
Public Class clsEncrypt
    Private strFileToEncrypt As String
    Private strFileToDecrypt As String
    Private strOutputEncrypt As String
    Private strOutputDecrypt As String


    Private fsInput As FileStream
    Private msInput As MemoryStream
    Private fsOutput As FileStream
    Private msOutput As MemoryStream

    Public Enum CryptoAction
        'Define an enumeration for CryptoStream Modes
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum

    'Derive a 256-bit Key
    Public Function CreateKey(ByVal strPassword As String) As Byte()
        'Convert strPassword to an array and store in chrData
        Dim chrData() As Char = strPassword.ToCharArray
        ' Store upper bound of the Characters array
        Dim intLength As Integer = chrData.GetUpperBound(0)
        ' Declare new Byte array for bytes to store bytes
        Dim bytDataToHash(intLength) As Byte

        For i As Integer = 0 To chrData.GetUpperBound(0)
            ' Store each Character's corresponding Byte in bytDataTohash vector
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next
        ' Create a new SHA512 Hash
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        Dim bytResult() As Byte
        ' Store resultant hash vector in TM(result)
        bytResult = SHA512.ComputeHash(bytDataToHash)

        ' Define vector to store the first 256 bits
        ' of the hash used as the Key
        Dim bytKey(31) As Byte

        For i = 0 To 31
            ' Copy the Byte at Index i of TM(result) to TM(Key) at Index i
            bytKey(i) = bytResult(i)
        Next
        ' Return the byte vector Key
        Return bytKey
    End Function

    'Derive a 128-bit Initialization Vector
    Public Function CreateIV(ByVal strPassword As String) As Byte()
        'Convert strPassword to an array and store in chrData
        Dim chrData() As Char = strPassword.ToCharArray
        ' Create new variable to store array bounds length
        Dim intLength As Integer = chrData.GetUpperBound(0)
        ' Declare new Byte array for bytes to store bytes
        Dim bytDataToHash(intLength) As Byte

        For i As Integer = 0 To chrData.GetUpperBound(0)
            ' Store each Character's corresponding Byte in bytDataToHash vector
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next

        ' Create a new SHA512 Hash
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        Dim bytResult() As Byte

        ' Store resultant hash vector in TM(result)
        bytResult = SHA512.ComputeHash(bytDataToHash)

        ' Define vector to store the bits 256 thru 383
        ' of the hash used as the IV(Initialization Vector)
        Dim bytIV(15) As Byte

        For i = 32 To 47
            'Copy Byte at index i of TM(result) to TM(IV) at index of i - 32
            bytIV(i - 32) = bytResult(i)
        Next
        ' Return the byte vector IV
        Return bytIV
    End Function

    Public Sub EncryptOrDecryptFile(ByVal strInputFile As String, ByVal strOutputFile As String,
                                    ByVal bytKey() As Byte, ByVal bytIV() As Byte, ByVal Direction As CryptoAction)

        Try

            ' Setup file streams to handle input and output.
            fsInput = New FileStream(strInputFile, FileMode.Open, FileAccess.Read)

            fsOutput = New FileStream(strOutputFile, FileMode.Create, FileAccess.Write)
            fsOutput.SetLength(0) 'make sure fsOutput is empty

            ' Store the total number of bytes written
            Dim bytBuffer() As Byte = New Byte(4096) {} 'blocksize is 4096 bytes.
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = fsInput.Length
            Dim intBytesInCurrentBlock As Integer


            ' Create variables to help with read and write.
            Dim csCryptoStream As CryptoStream ' Define the Declare cryptostream variable to be used for encrypting/decrypting

            ' When encrypting/decrypting a file, CryptoStream will be used to read from the Input file, perform the 
            ' encryption/decryption and then finally write the file to the Output file.
            Dim rmCryptoProvider As New RijndaelManaged

            ' I used this to prevent padding errors while decrypting on different computers.
            rmCryptoProvider.Padding = PaddingMode.ANSIX923
            Select Case Direction
                Case CryptoAction.ActionEncrypt
                    csCryptoStream = New CryptoStream(fsOutput,
                                  rmCryptoProvider.CreateEncryptor(bytKey, bytIV),
                                  CryptoStreamMode.Write)

                Case CryptoAction.ActionDecrypt
                    csCryptoStream = New CryptoStream(fsOutput,
                                  rmCryptoProvider.CreateDecryptor(bytKey, bytIV),
                                  CryptoStreamMode.Write)


            End Select

            Do Until lngBytesProcessed >= lngFileLength
                intBytesInCurrentBlock = fsInput.Read(bytBuffer, 0, 4096)
                csCryptoStream.Write(bytBuffer, 0, intBytesInCurrentBlock)
                lngBytesProcessed = lngBytesProcessed + intBytesInCurrentBlock
            Loop


            csCryptoStream.Close()
            fsInput.Close()
            fsOutput.Close()


        Catch ex As Exception
            ' A failure (a missing file, or a wrong key's padding error) goes to the caller.
            Throw
        Finally
            ' Closed on failure too, so that neither file stays locked.
            fsInput?.Close()
            fsOutput?.Close()
        End Try

    End Sub
    Public Function EncryptOrDecryptStream(ByVal strInputFile As String,
                                           ByVal bytKey() As Byte, ByVal bytIV() As Byte, ByVal Direction As CryptoAction) As MemoryStream

        ' Setup file streams to handle input and output.
        fsInput = New FileStream(strInputFile, FileMode.Open, FileAccess.Read)
        Try

            msOutput = New MemoryStream

            ' Store the total number of bytes written
            Dim bytBuffer() As Byte = New Byte(4096) {} 'blocksize is 4096 bytes.
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = fsInput.Length
            Dim intBytesInCurrentBlock As Integer

            ' Create variables to help with read and write.
            Dim csCryptoStream As CryptoStream ' Define the Declare cryptostream variable to be used for encrypting/decrypting

            ' When encrypting/decrypting a file, CryptoStream will be used to read from the Input file, perform the 
            ' encryption/decryption and then finally write the result to the Output stream.
            Dim rmCryptoProvider As New RijndaelManaged

            ' I used this to prevent padding errors while decrypting on different computers.
            rmCryptoProvider.Padding = PaddingMode.ANSIX923
            Select Case Direction
                Case CryptoAction.ActionEncrypt
                    csCryptoStream = New CryptoStream(msOutput,
                          rmCryptoProvider.CreateEncryptor(bytKey, bytIV),
                          CryptoStreamMode.Write)

                Case CryptoAction.ActionDecrypt
                    csCryptoStream = New CryptoStream(msOutput,
                          rmCryptoProvider.CreateDecryptor(bytKey, bytIV),
                          CryptoStreamMode.Write)


            End Select

            Do Until lngBytesProcessed >= lngFileLength
                intBytesInCurrentBlock = fsInput.Read(bytBuffer, 0, 4096)
                csCryptoStream.Write(bytBuffer, 0, intBytesInCurrentBlock)
                lngBytesProcessed = lngBytesProcessed + intBytesInCurrentBlock
            Loop


            csCryptoStream.Close()
            fsInput.Close()
            ' Closing the CryptoStream closed msOutput, so the caller gets a new stream over its bytes.
            EncryptOrDecryptStream = New MemoryStream(msOutput.ToArray)

            msOutput.Close()
        Finally
            ' Closed on failure too, so that the file stays unlocked.
            fsInput.Close()
        End Try

    End Function
    Public Sub EncryptOrDecryptByte(ByVal bytInput() As Byte, ByVal strOutputFile As String,
                                    ByVal bytKey() As Byte, ByVal bytIV() As Byte, ByVal Direction As CryptoAction)

        Try

            ' Setup file streams to handle input and output.
            msInput = New MemoryStream(bytInput)
            fsOutput = New FileStream(strOutputFile, FileMode.Create, FileAccess.Write)
            fsOutput.SetLength(0) 'make sure fsOutput is empty


            ' Store the total number of bytes written
            Dim bytBuffer() As Byte = New Byte(4096) {} 'blocksize is 4096 bytes.
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = msInput.Length
            Dim intBytesInCurrentBlock As Integer


            ' Create variables to help with read and write.
            Dim csCryptoStream As CryptoStream ' Define the Declare cryptostream variable to be used for encrypting/decrypting

            ' When encrypting/decrypting, CryptoStream will be used to read from the Input data, perform the 
            ' encryption/decryption and then finally write the file to the Output file.
            Dim rmCryptoProvider As New RijndaelManaged

            ' The same padding as the file and stream functions, so that either can read what this writes.
            rmCryptoProvider.Padding = PaddingMode.ANSIX923
            Select Case Direction
                Case CryptoAction.ActionEncrypt
                    csCryptoStream = New CryptoStream(fsOutput,
                                  rmCryptoProvider.CreateEncryptor(bytKey, bytIV),
                                  CryptoStreamMode.Write)

                Case CryptoAction.ActionDecrypt
                    csCryptoStream = New CryptoStream(fsOutput,
                                  rmCryptoProvider.CreateDecryptor(bytKey, bytIV),
                                  CryptoStreamMode.Write)


            End Select

            Do Until lngBytesProcessed >= lngFileLength
                intBytesInCurrentBlock = msInput.Read(bytBuffer, 0, 4096)
                csCryptoStream.Write(bytBuffer, 0, intBytesInCurrentBlock)
                lngBytesProcessed = lngBytesProcessed + intBytesInCurrentBlock
            Loop


            csCryptoStream.Close()
            msInput.Close()
            fsOutput.Close()

        Catch ex As Exception
            ' A failure (a path that can't be written, or a wrong key's padding error) goes to the caller.
            Throw
        Finally
            msInput?.Close()
            fsOutput?.Close()
        End Try
    End Sub
End Class
