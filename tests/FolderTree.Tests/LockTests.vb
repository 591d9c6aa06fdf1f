Imports FolderTree
Imports FolderLock
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Jobs 6 to 9: Lock and Unlock a Folder, Lock and Unlock a File.
''' </summary>
Public Class LockTests

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test starts from Machine.Fresh.
    ''' </summary>
    Public Sub New()
        Machine.Fresh()
    End Sub

    Private Shared Function Entries(ByVal archive As String) As List(Of String)
        Using zip As New ZipFile(archive)
            ' ToList runs the lazy Select while the ZipFile is still open; returning the bare
            ' query would read it after End Using had closed it.
            Return zip.Cast(Of ZipEntry)().Select(Function(entry) entry.Name).ToList()
        End Using
    End Function

    <Fact>
    Public Sub LockAFolderLeavesACabAndUnlockAFolderGivesTheFolderBack()
        Dim folder As String = MakeFolder("Taxes", "a.txt", "sub/b.txt")
        ' A neighbour whose name starts with the same text, to show that locking Taxes leaves
        ' Taxes1 alone.
        Dim sibling As String = MakeFolder("Taxes1", "keep.txt")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        Using answers As New Answers(DialogResult.Yes)
            Click(main, "LockFolderBtn")
        End Using
        Assert.False(Directory.Exists(folder))
        Assert.Equal("content of keep.txt", File.ReadAllText(sibling & "/keep.txt"))
        ' Entry names are relative to the locked folder and use "/" in nested paths.
        Assert.Equal({"a.txt", "sub/b.txt"}, Entries(folder & ".cab"))
        Using answers As New Answers(DialogResult.Yes, folder & ".cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFolderBtn")
        End Using
        Assert.Equal("content of sub/b.txt", File.ReadAllText(folder & "/sub/b.txt"))
        ' Sorting makes the comparison independent of listing order; the result shows the .cab is
        ' gone once the folder is back.
        Assert.Equal({folder, sibling}, Directory.GetFileSystemEntries(Work).OrderBy(Function(entry) entry))
        main.Close()
    End Sub

    <Fact>
    Public Sub LockAFileLeavesACabAndUnlockAFileGivesTheFileBack()
        ' An empty folder name puts a.txt straight into Work.
        MakeFolder("", "a.txt")
        Dim main As MainForm = StartMain()
        Using answers As New Answers(DialogResult.Yes, Work & "/a.txt", DialogResult.Yes, DialogResult.No)
            Click(main, "LockFileBtn")
        End Using
        ' The .cab is the only entry left, so locking removes the original file.
        Assert.Equal({Work & "/a.txt.cab"}, Directory.GetFileSystemEntries(Work))
        Assert.Equal({"a.txt"}, Entries(Work & "/a.txt.cab"))
        Using answers As New Answers(DialogResult.Yes, Work & "/a.txt.cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFileBtn")
        End Using
        ' Unlocking in turn leaves only the restored file, with the .cab removed.
        Assert.Equal({Work & "/a.txt"}, Directory.GetFileSystemEntries(Work))
        Assert.Equal("content of a.txt", File.ReadAllText(Work & "/a.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub UnlockingAFileWithNoWayToDriveCStillRemovesTheRemnants()
        MakeFolder("", "a.txt")
        ' The cab is built directly with Compression, so only the unlock job runs through the
        ' form.
        Call New Compression().ZipFile(Work & "/a.txt", Work & "/a.txt.cab")
        File.Delete(Work & "/a.txt")
        Dim main As MainForm = StartMain()
        ' Root's C: folder goes only after StartMain, so the form starts with it and the unlock
        ' job runs without it.
        Directory.Delete(Root & "/C:", True)
        Using answers As New Answers(DialogResult.Yes, Work & "/a.txt.cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFileBtn")
        End Using
        Assert.Equal({Work & "/a.txt"}, Directory.GetFileSystemEntries(Work))
        Assert.Equal("content of a.txt", File.ReadAllText(Work & "/a.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub LockingAFileBesideItsOlderCabKeepsTheOriginal()
        MakeFolder("", "a.txt")
        Dim main As MainForm = StartMain()
        Using answers As New Answers(DialogResult.Yes, Work & "/a.txt", DialogResult.No, DialogResult.No)
            Click(main, "LockFileBtn")
        End Using
        ' WriteAllText makes a.txt whether or not the first lock left it, with text that differs
        ' from the archived copy.
        File.WriteAllText(Work & "/a.txt", "new content")
        Using answers As New Answers(DialogResult.Yes, Work & "/a.txt", DialogResult.No)
            Click(main, "LockFileBtn")
            ' The error is among the messages, and a.txt still holds the new text, so the failed
            ' lock leaves the original as it is.
            Assert.Contains("There was an error. Your file has not been locked.", answers.Messages)
        End Using
        Assert.Equal("new content", File.ReadAllText(Work & "/a.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub UnlockingADamagedCabKeepsIt()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        Call New Compression().ZipFolder(folder, folder & ".cab")
        Directory.Delete(folder, True)
        ' The first entry's CRC in its local header.
        Dim archive() As Byte = File.ReadAllBytes(folder & ".cab")
        ' Byte 14 is the first byte of that CRC-32 field in the zip local header; Xor 255 flips
        ' all its bits, so the stored CRC cannot match the data.
        archive(14) = archive(14) Xor CByte(255)
        File.WriteAllBytes(folder & ".cab", archive)
        Dim main As MainForm = StartMain()
        Using answers As New Answers(DialogResult.Yes, folder & ".cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFolderBtn")
            Assert.Equal("There was an error. The locked folder is left as it was.", answers.Messages.Last())
        End Using
        ' The damaged .cab must survive byte for byte, so a failed unlock does not remove it.
        Assert.Equal(archive, File.ReadAllBytes(folder & ".cab"))
        main.Close()
    End Sub

    <Fact>
    Public Sub NoToOverwritingALockedFolderChangesNothing()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        File.WriteAllText(folder & ".cab", "old")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        ' The second answer, No, declines overwriting the existing .cab.
        Using answers As New Answers(DialogResult.Yes, DialogResult.No)
            Click(main, "LockFolderBtn")
        End Using
        Assert.True(File.Exists(folder & "/a.txt"))
        ' The folder keeps its file and the .cab keeps "old", so declining changes neither.
        Assert.Equal("old", File.ReadAllText(folder & ".cab"))
        main.Close()
    End Sub

    <Fact>
    Public Sub UnlockingALockedFolderAsAFileLeavesItUnlockedInAFolder()
        Dim folder As String = MakeFolder("Taxes", "a.txt", "b.txt")
        Call New Compression().ZipFolder(folder, folder & ".cab")
        Directory.Delete(folder, True)
        Dim main As MainForm = StartMain()
        Using answers As New Answers(DialogResult.Yes, folder & ".cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFileBtn")
            Assert.Contains(answers.Messages, Function(text) text.StartsWith("The file you are attempting to unlock appears to actually be a folder"))
        End Using
        ' The two files land in a new folder named after the .cab with "1" appended.
        Assert.Equal(2, Directory.GetFiles(folder & ".cab1").Length)
        ' A folder that holds only a subfolder is left unlocked in its folder too.
        Dim other As String = MakeFolder("Bills", "sub/b.txt")
        Call New Compression().ZipFolder(other, other & ".cab")
        Directory.Delete(other, True)
        Using answers As New Answers(DialogResult.Yes, other & ".cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFileBtn")
            Assert.Contains(answers.Messages, Function(text) text.StartsWith("The file you are attempting to unlock appears to actually be a folder"))
        End Using
        ' The nested path survives, so the subfolder is extracted whole under Bills.cab1.
        Assert.Equal("content of sub/b.txt", File.ReadAllText(other & ".cab1/sub/b.txt"))
        main.Close()
    End Sub

End Class
