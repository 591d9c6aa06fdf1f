Imports FolderTree

''' <summary>
''' Jobs 3 to 5: the folder tree, Put in a Cabinet and Take out of the Cabinet.
''' </summary>
Public Class CabinetTests

    ''' <summary>
    ''' The suffix that Put in a Cabinet appends to the folder's path and Take out strips, as the
    ''' paths asserted below show.
    ''' </summary>
    Private Const Marker As String = ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}"

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so Machine.Fresh runs before each test here.
    ''' </summary>
    Public Sub New()
        Machine.Fresh()
    End Sub

    <Fact>
    Public Sub ChoosingAFolderFillsFolderAndPathAndResetKeepsTheTreeWorking()
        Dim folder As String = MakeFolder("Taxes")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        ' TextBox1 gets only the last part of the chosen path, and TextBox2 the whole path.
        Assert.Equal("Taxes", Find(Of TextBox)(main, "TextBox1").Text)
        Assert.Equal(folder, Find(Of TextBox)(main, "TextBox2").Text)
        Click(main, "ResetBtn")
        Assert.Equal("", Find(Of TextBox)(main, "TextBox2").Text)
        ' Choosing again after the reset shows that ResetBtn clears the path without breaking the
        ' tree.
        Choose(main, Work)
        Assert.Equal(Work, Find(Of TextBox)(main, "TextBox2").Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub PutInACabinetAddsTheSuffixAndTakeOutRemovesIt()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        ' The first No declines the rename offer that a first Yes takes up in
        ' YesToRenameTakesTheNameTypedInThePanel.
        Using answers As New Answers(DialogResult.No, DialogResult.Yes)
            Click(main, "ProtectCabBtn")
        End Using
        ' The file sits under the suffixed name and the old path is gone, so the folder was
        ' renamed with its contents.
        Assert.True(File.Exists(folder & Marker & "/a.txt"))
        Assert.False(Directory.Exists(folder))
        Choose(main, folder & Marker)
        Using answers As New Answers(DialogResult.No, DialogResult.Yes)
            Click(main, "UnprotectCabBtn")
        End Using
        Assert.True(File.Exists(folder & "/a.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub PutInACabinetRefusesADrive()
        Dim main As MainForm = StartMain()
        Choose(main, "/")
        Using answers As New Answers()
            Click(main, "ProtectCabBtn")
            ' No answers are queued, and the refusal must be the only message, so the job stops
            ' before it asks anything.
            Assert.Equal({"The selected path appears to be a Drive."}, answers.Messages)
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub YesToRenameTakesTheNameTypedInThePanel()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        ' Yes here leads to the panel whose Panel1TextBox supplies the new name for RenameBtn1.
        Using answers As New Answers(DialogResult.Yes)
            Click(main, "ProtectCabBtn")
        End Using
        Find(Of TextBox)(main, "Panel1TextBox").Text = "Misc"
        Using answers As New Answers(DialogResult.Yes)
            Click(main, "RenameBtn1")
        End Using
        ' The only folder left in Work is the typed name plus the suffix, so nothing remains under
        ' the old name Taxes.
        Assert.Equal({Work & "/Misc" & Marker}, Directory.GetDirectories(Work))
        Choose(main, Work & "/Misc" & Marker)
        Using answers As New Answers(DialogResult.Yes)
            Click(main, "UnprotectCabBtn")
        End Using
        Find(Of TextBox)(main, "Panel2TextBox").Text = "Bills"
        Using answers As New Answers(DialogResult.Yes)
            Click(main, "RenameBtn2")
        End Using
        ' Take out uses the second panel the same way: the file lands under the typed name Bills
        ' and a single folder is left.
        Assert.True(File.Exists(Work & "/Bills/a.txt"))
        Assert.Single(Directory.GetDirectories(Work))
        main.Close()
    End Sub

    <Fact>
    Public Sub NoToOverwritingAnExistingCabinetLeavesBothFolders()
        Dim folder As String = MakeFolder("Taxes", "a.txt")
        MakeFolder("Taxes" & Marker, "old.txt")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        ' The second No answers the question about the cabinet that already exists.
        Using answers As New Answers(DialogResult.No, DialogResult.No)
            Click(main, "ProtectCabBtn")
        End Using
        ' Both folders keep their files, so this No leaves the source and the existing cabinet
        ' untouched.
        Assert.True(File.Exists(folder & "/a.txt"))
        Assert.True(File.Exists(folder & Marker & "/old.txt"))
        main.Close()
    End Sub

    <Fact>
    Public Sub TakingOutAFolderThatIsNoCabinetIsRefused()
        Dim folder As String = MakeFolder("Taxes")
        Dim main As MainForm = StartMain()
        Choose(main, folder)
        Using answers As New Answers(DialogResult.No)
            Click(main, "UnprotectCabBtn")
            ' A folder without the suffix is refused, and the refusal is the last message shown.
            Assert.Equal("Unable to remove security. Security may already have been removed.", answers.Messages.Last())
        End Using
        Assert.True(Directory.Exists(folder))
        main.Close()
    End Sub

End Class
