Imports System.IO
Imports System.Threading

''' <summary>
''' Hidden form with zero size and zero opacity that only hosts the shredding routines. Nothing is
''' displayed.
''' </summary>
Public Class TheNoErrorShredder

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Dim OneFile As String
  Dim TheFiles() As String
  Dim SubFolder As String
  Dim SubFolders() As String
  Dim strFile2 As String
  Dim fso As New IWshRuntimeLibrary.FileSystemObject

  ''' <summary>
  ''' The contents are shredded before the folder itself is renamed and deleted. Any exception is
  ''' swallowed and nothing is returned.
  ''' </summary>
  Public Function ShredFolder(ByVal strFolder As String, _
    ByVal intOverwriteNum As Integer)
    Try

      SetAttr(strFolder, FileAttribute.Normal)
      ShredSubFolder(strFolder, intOverwriteNum)
      Thread.Sleep(100)

      RenameAndRemoveFolder(strFolder)

    Catch ex As Exception
    End Try
  End Function

  ''' <summary>
  ''' For each folder: clear attributes, encrypt, overwrite, then rename and delete every file.
  ''' After that, recurse into subfolders and finally remove the ones left behind.
  ''' </summary>
  Private Function ShredSubFolder(ByVal strFolder As String, _
      ByVal intOverwriteNum As Integer)

    On Error Resume Next

    TheFiles = Directory.GetFiles(strFolder)

    For Each OneFile In TheFiles
      ' Read-only files would refuse the ReadWrite open and the delete.
      SetAttr(OneFile, FileAttribute.Normal)
    Next OneFile

    For Each OneFile In TheFiles
      EncryptFile(OneFile)
      Thread.Sleep(10)
    Next OneFile

    On Error Resume Next
    Thread.Sleep(10)
    For Each OneFile In TheFiles
      On Error Resume Next
      ShredFile(OneFile, intOverwriteNum, True)
      Thread.Sleep(10)
    Next OneFile

    On Error Resume Next
    Thread.Sleep(10)
    For Each OneFile In TheFiles
      On Error Resume Next
      RenameAndRemoveFiles(OneFile)

      Thread.Sleep(10)
    Next OneFile

    On Error Resume Next
    For Each SubFolder In SubFolders
      SetAttr(SubFolder, FileAttribute.Normal)
    Next SubFolder

    SubFolders = Directory.GetDirectories(strFolder)
    Thread.Sleep(10)

    ' For Each takes the array once, so the recursive calls that reassign SubFolders do not
    ' disturb this loop. That is why the list is read again below.
    For Each SubFolder In SubFolders
      ShredSubFolder(SubFolder, intOverwriteNum)
    Next SubFolder

    Thread.Sleep(10)
    SubFolders = Directory.GetDirectories(strFolder)
    Thread.Sleep(10)

    'If any sub-subfolders still exist after (the recursive call to this sub
    ', these additional sub-
    ' subfolders must be empty, and therefore do not require shredding.
    'Then, just rename and delete them AFTER the recursive shred on the 
    'folders that do have sub-subfolders

    On Error Resume Next ' Some folders may not delete because their at the system prohibited dead end
    For Each SubFolder In SubFolders
      RenameAndRemoveFolder(SubFolder)
    Next SubFolder

  End Function

  Public Function ShredFile(ByVal strFile As String, _
      ByVal intOverwriteNum As Integer, ByVal blnDisplayError As Boolean)

    Thread.Sleep(10)

    Dim FileLength As Long = 0
    Dim FileCounter As Integer = 0
    Dim CharCounter As Long = 0
    ' One byte per pass, for passes 0 To intOverwriteNum. With intOverwriteNum = 2 there are three
    ' passes, writing "1", "2" and "3" (0x31 to 0x33) over the whole file.
    Dim inputbyte(intOverwriteNum) As Byte
    Dim fs As FileStream
    Dim i As Integer = 0

    Try

      SetAttr(strFile, FileAttribute.Normal)
      FileLength = FileLen(strFile) 'size of current file

      'This loop is to prepare the bytes for overwriting the file.
      'The inputbyte variable represents the number of times a
      'single non-zero byte would need to be written on top of
      'itself in order to verify that the file has been completely
      'overwritten.

      For i = 0 To intOverwriteNum
        inputbyte(i) = CByte(Asc(CStr(1 + i)))
      Next i
      Thread.Sleep(10)

      For FileCounter = 0 To intOverwriteNum
        ' The file is reopened each pass with FileShare.None, so no other handle can use it while
        ' it is overwritten. Each pass is flushed and closed before the next begins.
        fs = New FileStream(strFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        fs.Seek(0, SeekOrigin.Begin)
        Thread.Sleep(10)
        For CharCounter = 0 To FileLength - 1
          fs.Write(inputbyte, FileCounter, 1)
        Next CharCounter
        Thread.Sleep(10)
        fs.Flush()
        fs.Close()
        Application.DoEvents()
      Next FileCounter
      Thread.Sleep(100)

    Catch ex As Exception
      If blnDisplayError Then MsgBox("This file could not be overwritten... " & strFile & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
    End Try

  End Function

  ''' <summary>
  ''' The folder is first renamed to the first free numeric name, starting at 10000001 (10000002 if
  ''' that exists). It is then deleted with force, so read-only contents are removed too.
  ''' </summary>
  Public Function RenameAndRemoveFolder(ByVal strFolder As String)

    On Error Resume Next
    Dim strPath As String = fso.GetParentFolderName(strFolder)
    Dim p As Integer
    Dim intPos As Integer = 10000001
    For p = 1 To 2
      Thread.Sleep(10)
      If p = 1 Then
        Do While fso.FolderExists(strPath & "\" & intPos)
          intPos = intPos + 1
        Loop
        If Not fso.FolderExists(strPath & "\" & intPos) Then
          Rename(strFolder, strPath & "\" & intPos)
          strFolder = strPath & "\" & intPos
          p = 2
          ' Meaning delete next instead of Delete this time.
          On Error Resume Next
          fso.DeleteFolder(strFolder, True)
        End If
      End If
    Next

  End Function

  Public Function RenameAndRemoveFiles(ByVal strFile As String)

    On Error Resume Next
    Dim strPath As String = fso.GetParentFolderName(strFile)
    Dim intPos As Integer = 10000001
    Dim p As Integer
    For p = 1 To 2
      Thread.Sleep(10)
      If p = 1 Then
        Do While fso.FileExists(strPath & "\" & intPos)
          intPos = intPos + 1
        Loop
        If Not fso.FileExists(strPath & "\" & intPos) Then
          Rename(strFile, strPath & "\" & intPos)
          p = 2
          On Error Resume Next
          File.Delete(strPath & "\" & intPos)
        End If
      End If
    Next

  End Function


End Class
