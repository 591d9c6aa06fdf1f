Imports FolderLock
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' FolderLock's Compression, on which the lock and unlock jobs rest.
''' </summary>
Public Class CompressionTests

    Public Sub New()
        Machine.Fresh()
    End Sub

    <Fact>
    Public Sub ExtractingSkipsAnEntryThatClimbsOutOfTheFolder()
        ' Two one-byte entries, one of whose names climbs to the parent folder with "..".
        Using zip As New ZipOutputStream(File.Create(Work & "/a.zip"))
            For Each name As String In New String() {"..\out.txt", "in.txt"}
                zip.PutNextEntry(New ZipEntry(name))
                zip.Write(New Byte() {65}, 0, 1)
            Next
        End Using
        Call New Compression().ExtractArchive(Work & "/a.zip", Work & "/a")
        Assert.Equal({Work & "/a/in.txt"}, Directory.GetFiles(Work & "/a"))
        ' Work holding nothing but a.zip shows that the climbing entry was not written beside the
        ' archive either.
        Assert.Equal({Work & "/a.zip"}, Directory.GetFiles(Work))
    End Sub

    <Fact>
    Public Sub ExtractingOverALongerFileLeavesOnlyTheEntry()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        Call New Compression().ZipFolder(folder, Work & "/Taxes.zip")
        ' The new text, 25 characters, is longer than the 16 of the archived entry.
        File.WriteAllText(folder & "/a.txt", "a longer content of a.txt")
        Call New Compression().ExtractArchive(Work & "/Taxes.zip", folder)
        ' Exactly the entry's text remains, so extraction replaces the file rather than writing
        ' over its start and leaving the tail.
        Assert.Equal("content of a.txt", File.ReadAllText(folder & "/a.txt"))
    End Sub

End Class
