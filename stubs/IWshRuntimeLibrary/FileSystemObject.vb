' Stand-in for the Windows Script Host's FileSystemObject: the members Cabinets calls, doing the
' work with System.IO. Both "\" and "/" separate path parts.
Public Class FileSystemObject

    Private Shared ReadOnly Separators() As Char = {"\"c, "/"c}

    Public Function FileExists(ByVal path As String) As Boolean
        Return File.Exists(path)
    End Function

    Public Function FolderExists(ByVal path As String) As Boolean
        Return Directory.Exists(path)
    End Function

    ''' <summary>
    ''' True only for a drive itself: "C:", "C:\", "/" or another root that this machine lists as a
    ''' drive. A folder on a drive is not a drive.
    ''' </summary>
    Public Function DriveExists(ByVal path As String) As Boolean
        If path Like "[A-Za-z]:" OrElse path Like "[A-Za-z]:[\/]" Then Return Directory.Exists(path)
        For Each drive As String In Directory.GetLogicalDrives()
            If path = drive OrElse path = drive.TrimEnd(Separators) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The drive part of a path: "C:" of "C:\Work"; "" where the path names no drive.
    ''' </summary>
    Public Function GetDriveName(ByVal path As String) As String
        If path Like "[A-Za-z]:*" Then Return path.Substring(0, 2)
        Return ""
    End Function

    ''' <summary>
    ''' "D:\Work" of "D:\Work\Taxes"; a root keeps its separator ("C:\" of "C:\Work", "/" of "/home").
    ''' </summary>
    Public Function GetParentFolderName(ByVal path As String) As String
        Dim trimmed As String = path.TrimEnd(Separators)
        Dim cut As Integer = trimmed.LastIndexOfAny(Separators)
        If cut < 0 Then Return ""
        Dim parent As String = trimmed.Substring(0, cut)
        If parent = "" OrElse parent Like "[A-Za-z]:" Then parent = trimmed.Substring(0, cut + 1)
        Return parent
    End Function

    Public Function GetFileName(ByVal path As String) As String
        Dim trimmed As String = path.TrimEnd(Separators)
        Return trimmed.Substring(trimmed.LastIndexOfAny(Separators) + 1)
    End Function

    ''' <summary>
    ''' The last part of the path less its last extension: "Taxes" of "D:\Work\Taxes.cab".
    ''' </summary>
    Public Function GetBaseName(ByVal path As String) As String
        Dim name As String = GetFileName(path)
        Dim dot As Integer = name.LastIndexOf("."c)
        If dot < 0 Then Return name
        Return name.Substring(0, dot)
    End Function

    Public Sub CreateFolder(ByVal path As String)
        If Directory.Exists(path) Then Throw New IOException("The folder already exists: " & path)
        Directory.CreateDirectory(path)
    End Sub

    Public Sub CopyFile(ByVal source As String, ByVal destination As String, Optional ByVal overwrite As Boolean = True)
        File.Copy(source, destination, overwrite)
    End Sub

    Public Sub MoveFile(ByVal source As String, ByVal destination As String)
        File.Move(source, destination)
    End Sub

    Public Sub MoveFolder(ByVal source As String, ByVal destination As String)
        Directory.Move(source, destination)
    End Sub

    ''' <summary>
    ''' With force, a read-only file is deleted too.
    ''' </summary>
    Public Sub DeleteFile(ByVal path As String, Optional ByVal force As Boolean = False)
        If force Then File.SetAttributes(path, FileAttributes.Normal)
        File.Delete(path)
    End Sub

    ''' <summary>
    ''' Removes the folder with all it holds; with force, read-only items go too.
    ''' </summary>
    Public Sub DeleteFolder(ByVal path As String, Optional ByVal force As Boolean = False)
        If force Then
            For Each item As String In Directory.GetFileSystemEntries(path, "*", SearchOption.AllDirectories)
                File.SetAttributes(item, FileAttributes.Normal)
            Next
        End If
        Directory.Delete(path, True)
    End Sub

End Class

' The class name that Options creates; it is the same object.
Public Class FileSystemObjectClass
    Inherits FileSystemObject
End Class
