Imports Microsoft.Win32
Imports IWshRuntimeLibrary
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Module FileEncryption
    Private fso As New FileSystemObject
    Private iv() As Byte = New Byte() {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
    Private sKey As String = "REPLACE-WITH-YOUR-32-BYTE-KEY!!!"

    Function EncryptFile(ByVal strFolder As String)
        Dim inputFileName As String = strFolder
        Dim outputFileName As String = strFolder
        Dim bKey() As Byte = System.Text.Encoding.ASCII.GetBytes(sKey.ToCharArray)
        Dim size As Long
        Dim bytesProcessed As Long = 0
        Try
            Dim Index() As String = outputFileName.Split("\")
            Dim maximum As Integer = UBound(Index)
            Dim TempFile As String
            TempFile = "C:\00000001"
            Dim fsIn As FileStream = New FileStream(inputFileName, FileMode.Open, FileAccess.Read)
            Dim fsOut As FileStream = New FileStream(TempFile, FileMode.OpenOrCreate, FileAccess.Write)
            fsOut.SetLength(0)
            Dim bytebuffer(5128) As Byte
            Dim bytesRead As Integer
            size = fsIn.Length
            Dim rijndaelManaged As RijndaelManaged = New RijndaelManaged
            Dim transform As ICryptoTransform = rijndaelManaged.CreateEncryptor(bKey, iv)
            Dim cryptostream As CryptoStream = New CryptoStream(fsOut, transform, CryptoStreamMode.Write)
            Do While bytesProcessed < size
                bytesRead = fsIn.Read(bytebuffer, 0, 5128)
                cryptostream.Write(bytebuffer, 0, bytesRead)
                bytesProcessed = bytesProcessed + (bytesRead / rijndaelManaged.BlockSize) * rijndaelManaged.BlockSize
            Loop
            cryptostream.Close()
            fsIn.Close()
            fsOut.Close()
            FileCopy(TempFile, strFolder)
            fso.DeleteFile(TempFile, True)
        Catch ex As Exception
        End Try
    End Function

End Module
