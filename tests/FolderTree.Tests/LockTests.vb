Imports FolderTree
Imports FolderLock
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Jobs 6 to 9: Lock and Unlock a Folder, Lock and Unlock a File.
''' </summary>
Public Class LockTests

    Public Sub New()
        Machine.Fresh()
    End Sub

    Private Shared Function Entries(ByVal archive As String) As List(Of String)
        Using zip As New ZipFile(archive)
            Return zip.Cast(Of ZipEntry)().Select(Function(entry) entry.Name).ToList()
        End Using
    End Function

    <Fact>
    Public Sub LockAFolderLeavesACabAndUnlockAFolderGivesTheFolderBack()
        Dim folder As String = MakeFolder("Taxes", "a.txt", "sub/b.txt")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        Using answers As New Answers(DialogResult.Yes)
            Click(main, "LockFolderBtn")
        End Using
        Assert.False(Directory.Exists(folder))
        Assert.Equal({"a.txt", "sub/b.txt"}, Entries(folder & ".cab"))
        Using answers As New Answers(DialogResult.Yes, folder & ".cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFolderBtn")
        End Using
        Assert.Equal("content of sub/b.txt", File.ReadAllText(folder & "/sub/b.txt"))
        Assert.Equal({folder}, Directory.GetFileSystemEntries(Work))
        main.Close()
    End Sub

    <Fact>
    Public Sub LockAFileLeavesACabAndUnlockAFileGivesTheFileBack()
        MakeFolder("", "a.txt")
        Dim main As MainForm = StartMain()
        Using answers As New Answers(DialogResult.Yes, Work & "/a.txt", DialogResult.Yes, DialogResult.No)
            Click(main, "LockFileBtn")
        End Using
        Assert.Equal({Work & "/a.txt.cab"}, Directory.GetFileSystemEntries(Work))
        Assert.Equal({"a.txt"}, Entries(Work & "/a.txt.cab"))
        Using answers As New Answers(DialogResult.Yes, Work & "/a.txt.cab", DialogResult.Yes, DialogResult.No)
            Click(main, "UnlockFileBtn")
        End Using
        Assert.Equal({Work & "/a.txt"}, Directory.GetFileSystemEntries(Work))
        Assert.Equal("content of a.txt", File.ReadAllText(Work & "/a.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub NoToOverwritingALockedFolderChangesNothing()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        File.WriteAllText(folder & ".cab", "old")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        Using answers As New Answers(DialogResult.Yes, DialogResult.No)
            Click(main, "LockFolderBtn")
        End Using
        Assert.True(File.Exists(folder & "/a.txt"))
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
        Assert.Equal(2, Directory.GetFiles(folder & ".cab1").Length)
        main.Close()
    End Sub

End Class
