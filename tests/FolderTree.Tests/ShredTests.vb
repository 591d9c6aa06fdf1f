Imports FolderTree

''' <summary>
''' Jobs 10, 11, 12 and 18: Shred Selected Folder, Shred a File, File Encryption and the Secure
''' Deletion folder.
''' </summary>
Public Class ShredTests

    ''' <summary>
    ''' Each test begins from a freshly built machine.
    ''' </summary>
    Public Sub New()
        Machine.Fresh()
    End Sub

    <Fact>
    Public Sub ShredSelectedFolderRemovesTheFolderAndAllItHolds()
        ' The nested file checks that items in subfolders are removed too.
        Dim folder As String = MakeFolder("Taxes", "a.txt", "sub/b.txt")
        Dim main As MainForm = StartMain()
        ' Choose expands the tree from "/" one path part at a time, so the folder must be given as
        ' a full path.
        Choose(main, folder)
        Using answers As New Answers(DialogResult.No)
            Click(main, "ShredFolderBtn")
        End Using
        ' Work is empty afterwards, so the chosen folder itself is removed, not only what it
        ' holds.
        Assert.Empty(Directory.GetFileSystemEntries(Work))
        main.Close()
    End Sub

    <Fact>
    Public Sub WitnessingTheOverwriteStopsAtEachCheckpointAndCancelLeavesTheFolder()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        ' Yes chooses to witness the overwrite, and Cancel at the first checkpoint stops the
        ' shred.
        Using answers As New Answers(DialogResult.Yes, DialogResult.Cancel)
            Click(main, "ShredFolderBtn")
            Assert.StartsWith("You can check the items you are removing", answers.Messages.Last())
        End Using
        ' By then a.txt has been renamed to a.txt.txt, and the cancel leaves that file and its
        ' folder in place.
        Assert.Equal({folder & "/a.txt.txt"}, Directory.GetFiles(folder))
        Choose(main, folder)
        ' Yes and four OKs pass every checkpoint; the last message shown opens with the
        ' last-checkpoint text.
        Using answers As New Answers(DialogResult.Yes, DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK)
            Click(main, "ShredFolderBtn")
            Assert.StartsWith("You can check the items you are removing before clicking 'OK'." & vbCrLf & "     " & vbCrLf & "This is the last checkpoint.", answers.Messages.Last())
        End Using
        Assert.Empty(Directory.GetFileSystemEntries(Work))
        main.Close()
    End Sub

    <Fact>
    Public Sub WitnessingTheOverwriteTellsOfAFileThatCanNotBeOverwritten()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        ' The file is held with FileShare.None so it cannot be written while open; the message
        ' names a.txt.txt, so the rename still took place.
        Using holder As New FileStream(folder & "/a.txt", FileMode.Open, FileAccess.Read, FileShare.None)
            Using answers As New Answers(DialogResult.Yes, DialogResult.OK, DialogResult.Cancel)
                Click(main, "ShredFolderBtn")
                Assert.Contains(answers.Messages, Function(text) text.StartsWith("This file could not be overwritten... " & folder & "/a.txt.txt"))
            End Using
        End Using
        ' The renamed file keeps its first content, so nothing was written over it.
        Assert.Equal("content of a.txt", File.ReadAllText(folder & "/a.txt.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub ShredAFileRemovesOnlyTheChosenFile()
        ' An empty name puts both files straight into Work.
        MakeFolder("", "a.txt", "b.txt")
        Dim main As MainForm = StartMain()
        ' This opens the ShredFiles form; its Button1 brings up the file dialog, which is answered
        ' with a.txt, and then Yes confirms.
        Click(main, "ShredFileBtn")
        Using answers As New Answers(Work & "/a.txt", DialogResult.Yes)
            Click(OpenForm(Of ShredFiles)(), "Button1")
        End Using
        Assert.Equal({Work & "/b.txt"}, Directory.GetFiles(Work))
        Assert.Equal("content of b.txt", File.ReadAllText(Work & "/b.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub FileEncryptionReplacesTheFileWithItsEncryption()
        ' Two equal files, of a length that leaves a short last read.
        Dim plain As String = New String("x"c, 5136)
        File.WriteAllText(Work & "/a.txt", plain)
        File.WriteAllText(Work & "/b.txt", plain)
        Dim main As MainForm = StartMain()
        Click(main, "FileEncryptionBtn")
        ' Both files go through the same Encrypter form, which OpenForm returns as the last one
        ' opened.
        For Each name As String In New String() {"/a.txt", "/b.txt"}
            Using answers As New Answers(Work & name, DialogResult.Yes)
                Click(OpenForm(Of Encrypter)(), "Button1")
                Assert.Equal("Your file has been encrypted.", answers.Messages.Last())
            End Using
        Next
        Dim encrypted() As Byte = File.ReadAllBytes(Work & "/a.txt")
        ' The 5136 plain bytes come back as 5152, which is 16 bytes longer.
        Assert.Equal(5152, encrypted.Length)
        ' Two equal plain files give different encrypted contents.
        Assert.NotEqual(encrypted, File.ReadAllBytes(Work & "/b.txt"))
        Assert.False(File.Exists(Root & "/C:/00000001"))
        ' A file that another program holds open is reported and left as it was.
        File.WriteAllText(Work & "/c.txt", "Taxes")
        ' While the file is held open, the program reports the failure and leaves the text as it
        ' was.
        Using holder As New FileStream(Work & "/c.txt", FileMode.Open, FileAccess.Read, FileShare.None)
            Using answers As New Answers(Work & "/c.txt", DialogResult.Yes)
                Click(OpenForm(Of Encrypter)(), "Button1")
                Assert.StartsWith("Your file could not be encrypted.", answers.Messages.Last())
            End Using
        End Using
        Assert.Equal("Taxes", File.ReadAllText(Work & "/c.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub TheSecureDeletionFolderIsMadeThenShreddedWithItsItems()
        Dim secure As String = Profile & "/My Documents/Secure Deletion"
        Dim main As MainForm = StartMain()
        ' The first click makes the folder with Readme.txt inside; its boxes carry only OK.
        Using answers As New Answers()
            Click(main, "sdFolderBtn")
        End Using
        Assert.Equal({secure & "/Readme.txt"}, Directory.GetFiles(secure))
        Directory.CreateDirectory(secure & "/sub")
        File.WriteAllText(secure & "/sub/b.txt", "b")
        ' With the folder present, No leads to the folder and its subfolder being shredded, which
        ' leaves My Documents empty.
        Using answers As New Answers(DialogResult.No)
            Click(main, "sdFolderBtn")
        End Using
        Assert.Empty(Directory.GetFileSystemEntries(Profile & "/My Documents"))
        ' A third click makes the folder again, holding only Readme.txt.
        Using answers As New Answers()
            Click(main, "sdFolderBtn")
        End Using
        Assert.Equal({secure & "/Readme.txt"}, Directory.GetFileSystemEntries(secure))
        main.Close()
    End Sub

End Class
