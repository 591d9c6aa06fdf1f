Imports Microsoft.Win32
Imports IWshRuntimeLibrary
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Module FileEncryption
    Private fso As New FileSystemObject

    ''' <summary>
    ''' Each file is encrypted with a key and IV of its own that RijndaelManaged makes at random and
    ''' nothing keeps. False, with the file left as it was, when it could not be encrypted.
    ''' </summary>
    Function EncryptFile(ByVal strFile As String) As Boolean
        Dim size As Long
        Dim bytesProcessed As Long = 0
        Dim fsIn As FileStream = Nothing
        Dim fsOut As FileStream = Nothing
        Try
            Dim TempFile As String
            TempFile = "C:\00000001"
            fsIn = New FileStream(strFile, FileMode.Open, FileAccess.Read)
            fsOut = New FileStream(TempFile, FileMode.OpenOrCreate, FileAccess.Write)
            fsOut.SetLength(0)
            Dim bytebuffer(5128) As Byte
            Dim bytesRead As Integer
            size = fsIn.Length
            Dim rijndaelManaged As RijndaelManaged = New RijndaelManaged
            Dim transform As ICryptoTransform = rijndaelManaged.CreateEncryptor()
            Dim cryptostream As CryptoStream = New CryptoStream(fsOut, transform, CryptoStreamMode.Write)
            Do While bytesProcessed < size
                bytesRead = fsIn.Read(bytebuffer, 0, 5128)
                cryptostream.Write(bytebuffer, 0, bytesRead)
                bytesProcessed = bytesProcessed + (bytesRead / rijndaelManaged.BlockSize) * rijndaelManaged.BlockSize
            Loop
            cryptostream.Close()
            fsIn.Close()
            fsOut.Close()
            FileCopy(TempFile, strFile)
            fso.DeleteFile(TempFile, True)
            Return True
        Catch ex As Exception
            If Not (fsIn Is Nothing) Then fsIn.Close()
            If Not (fsOut Is Nothing) Then fsOut.Close()
            Return False
        End Try
    End Function

End Module
