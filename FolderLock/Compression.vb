' Builds and unpacks zip archives with SharpZipLib: a folder tree is packed by walking it
' recursively, a single file is packed on its own, and an archive is unpacked under a target
' folder. ZipFolder and ZipFile create the archive and pass entries to WriteFileData, which
' streams each file's bytes. ZipCurrent recurses into subfolders and carries the root so that
' entry names stay relative to it. ExtractArchive reads entries in archive order, checks each
' resolved path with IsInsideFolder, and creates directories before writing files. The class keeps
' no state between calls.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Public Class Compression
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Entry names are relative to source, so the archive holds the folder's contents without the
    ''' folder itself. The archive stream is closed even when zipping fails, and close errors are
    ''' swallowed so that the first error propagates.
    ''' </summary>
    Public Sub ZipFolder(ByVal source As String, ByVal dest As String)
        'Zip every thing that exists inside the given folder.
        Dim output As ZipOutputStream
        Try
            output = New ZipOutputStream(File.Create(dest))
            ZipCurrent(output, source, "")
        Finally
            Try
                output.Close()
            Catch
                ' Ignore close errors
            End Try
        End Try
    End Sub ' ZipFolder
    ''' <summary>
    ''' Files in the current folder are written before the code recurses into its subfolders. No
    ''' directory entries are written, so an empty folder leaves nothing in the archive.
    ''' </summary>
    Protected Sub ZipCurrent(ByVal output As ZipOutputStream, ByVal root As String, _
    ByVal subFolder As String)
        'Zip all the files an folders that exist in the given folder (recusivly), 
        'the root is provided to calculate zip entry names carefully
        For Each filename As String In Directory.GetFiles(root + "\" + subFolder)
            ' Get a FileStream for this file
            Dim input As FileStream = File.OpenRead(filename)

            Dim innerName As String
            ' An empty subFolder marks the root level, where names are bare file names; deeper
            ' down, subFolder "a\b" and file x.txt give the entry "a\b\x.txt".
            If subFolder <> "" Then
                innerName = subFolder + "\" + Path.GetFileName(filename)
            Else
                innerName = Path.GetFileName(filename)
            End If
            ' Write the file to the Zip file
            Dim ent As ZipEntry = New ZipEntry(innerName)
            Dim finfo As FileInfo
            finfo = New FileInfo(filename)
            ' Attributes, timestamp and length come from the file on disk, and Size is set before
            ' any data is written.
            ent.ExternalFileAttributes = finfo.Attributes
            ent.DateTime = finfo.LastWriteTime
            ent.Size = finfo.Length
            Try
                Me.WriteFileData(output, input, ent)
            Finally
                ' Close the file
                input.Close()
            End Try
        Next
        For Each folder As String In Directory.GetDirectories(root + "\" + subFolder)
            Dim newFolder As String = folder
            ' Strips the root and its separator from the folder path. With root C:\data and folder
            ' C:\data\a\b, 11 minus 8 leaves the right 3 characters, "a\b", which becomes the next
            ' subFolder.
            newFolder = Microsoft.VisualBasic.Right(newFolder, newFolder.Length - _
            (root.Length + 1))
            Me.ZipCurrent(output, root, newFolder)
        Next
    End Sub
    ''' <summary>
    ''' Starts the entry, then copies in 8 KB chunks until Read returns 0. Only the bytes actually
    ''' read are written, so a short last chunk is not padded. The caller owns and closes both
    ''' streams.
    ''' </summary>
    Protected Sub WriteFileData(ByVal output As ZipOutputStream, ByVal input As FileStream, ByVal entry As ZipEntry)
        output.PutNextEntry(entry)
        Dim buffer(8191) As Byte
        Dim bytesRead As Integer
        Do
            bytesRead = input.Read(buffer, 0, buffer.Length)
            If bytesRead > 0 Then
                output.Write(buffer, 0, bytesRead)
            End If
        Loop While bytesRead <> 0
    End Sub
    ''' <summary>
    ''' The entry name is the bare file name. The source is opened before dest is created, so a
    ''' missing source fails before the archive file is touched.
    ''' </summary>
    Public Sub ZipFile(ByVal source As String, ByVal dest As String) ' Usefull to compress only one file
        Dim ent As ZipEntry = New ZipEntry(Path.GetFileName(source))
        Dim finfo As FileInfo = New FileInfo(source)
        ent.ExternalFileAttributes = finfo.Attributes
        ent.DateTime = finfo.LastWriteTime
        ent.Size = finfo.Length
        Dim input As FileStream = File.OpenRead(source)
        Dim output As ZipOutputStream
        Try
            output = New ZipOutputStream(File.Create(dest))
            WriteFileData(output, input, ent)
        Finally
            Try
                output.Close()
            Catch
                ' Ignore close errors
            End Try
            Try
                input.Close()
            Catch
                ' Ignore close errors
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Entries whose resolved path leaves ExtractDir are skipped rather than ending the extraction.
    ''' Errors creating directories are ignored, while errors opening the archive or writing a file
    ''' close the streams and are rethrown.
    ''' </summary>
    Public Sub ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String)
        Dim outputStream As FileStream
        Dim entry As ZipEntry = Nothing ' Initial value
        Dim buffer(4096) As Byte ' Temp buffer
        Dim z As ZipInputStream
        Try
            z = New ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
            entry = z.GetNextEntry()
            ' Create base extraction directory
            Directory.CreateDirectory(ExtractDir)
            ' Extract entries
            Do While Not (entry Is Nothing)
                ' Both paths are resolved with GetFullPath before they are compared, so a name
                ' such as ..\x that climbs out of ExtractDir is skipped.
                If Not IsInsideFolder(ExtractDir, ExtractDir + "\" + entry.Name) Then
                    GoTo NextFile
                End If
                If entry.IsDirectory Then
                    Try
                        Directory.CreateDirectory(ExtractDir + "\" + entry.Name)
                    Catch ex As Exception
                        Dim errorMessage As String = ex.Message.ToString()
                    End Try
                Else
                    ' A file entry may arrive before any directory entry for its folder, so its
                    ' parent folder is created on demand. For a bare name, GetDirectoryName is
                    ' empty and the check finds ExtractDir itself.
                    If Not Directory.Exists(ExtractDir + "\" + Path.GetDirectoryName(entry.Name)) Then
                        Try
                            Directory.CreateDirectory(ExtractDir + "\" + Path.GetDirectoryName(entry.Name))
                        Catch ex As Exception
                            Dim errorMessage As String = ex.Message.ToString()
                        End Try
                    End If
                    Try
                        ' Create output stream
                        outputStream = New FileStream(ExtractDir + "\" + entry.Name, FileMode.Create, FileAccess.Write)
                        ' Dump file to new output stream
                        Dim i As Integer = z.Read(buffer, 0, 4096)
                        ' ZipInputStream returns 0 at the end of the current entry, so this loop
                        ' copies one entry only.
                        Do While i > 0
                            outputStream.Write(buffer, 0, i)
                            i = z.Read(buffer, 0, 4096)
                        Loop
                        outputStream.Close()
                    Catch ex As Exception
                        ' A file that can't be written or read whole fails the extraction; the
                        ' Catch below closes its stream.
                        Dim errorMessage As String = ex.Message.ToString()
                        Throw
                    End Try
                End If
NextFile:
                Try
                    ' A failure reading the next entry header ends the loop as if the archive were
                    ' finished, and files already extracted are kept.
                    entry = z.GetNextEntry()
                Catch ex As Exception
                    Dim errorMessage As String = ex.Message.ToString()
                    entry = Nothing
                End Try
            Loop
        Catch ex As Exception
            Dim errorMessage As String = ex.Message.ToString()
            ' Either stream may still be open when an exception escapes, so both are closed here
            ' before rethrowing.
            If Not (z Is Nothing) Then
                z.Close()
            End If
            If Not (outputStream Is Nothing) Then
                outputStream.Close()
            End If
            Throw
        End Try
        ' Release streams
        If Not (z Is Nothing) Then
            z.Close()
        End If
        If Not (outputStream Is Nothing) Then
            outputStream.Close()
        End If
    End Sub
    ''' <summary>
    ''' The trailing separator stops C:\out from matching C:\outside\x. The comparison ignores case,
    ''' and any path that GetFullPath rejects counts as outside.
    ''' </summary>
    Private Function IsInsideFolder(ByVal baseFolder As String, ByVal target As String) As Boolean
        Try
            Dim basePath As String = Path.GetFullPath(baseFolder)
            If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                basePath += Path.DirectorySeparatorChar
            End If
            Dim fullPath As String = Path.GetFullPath(target)
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
End Class
