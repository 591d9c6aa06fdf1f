Imports FolderTree

''' <summary>
''' Jobs 14 to 17: Options, the Tray Folder, The Closet and Browser.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Machine.Fresh deletes and rebuilds the registry keys and folders, so each test sees the same
    ''' first-start machine, whatever an earlier test wrote.
    ''' </summary>
    Public Sub New()
        Machine.Fresh()
    End Sub

    ''' <summary>
    ''' Returns Nothing when the value is absent, and the Assert.Null checks rely on that; the
    ''' Settings key itself is always recreated by Machine.Fresh.
    ''' </summary>
    Private Shared Function Setting(ByVal name As String) As Object
        Return Registry.CurrentUser.OpenSubKey(Settings).GetValue(name)
    End Function

    <Fact>
    Public Sub OptionsKeepTheirSettingsAndRemoveTheTrayFolderShortcut()
        Dim shortcut As String = Profile & "/Start Menu/Programs/Cabinets/Tray Folder.lnk"
        Dim main As MainForm = StartMain()
        Click(main, "OptionsBtn")
        Dim options As Options = OpenForm(Of Options)()
        ' Ticking the two boxes is enough to store "hid" and "cabtf" as "1", as the asserts show
        ' before any button is clicked.
        Find(Of CheckBox)(options, "OptionsCkBox1").Checked = True
        Find(Of CheckBox)(options, "OptionsCkBox3").Checked = True
        Assert.Equal("1", Setting("hid"))
        Assert.Equal("1", Setting("cabtf"))
        ' No replies are queued because both boxes expected here carry only OK, which Answers
        ' closes by itself.
        Using answers As New Answers()
            ' The first click finds no shortcut file and says so; the file is then made so that
            ' the second click finds it and deletes it.
            Click(options, "Button1")
            Directory.CreateDirectory(Path.GetDirectoryName(shortcut))
            File.WriteAllText(shortcut, "")
            Click(options, "Button1")
            Assert.Equal({"A Tray Folder shortcut was not found.", "The Tray Folder shortcut has been removed from the Start Menu."}, answers.Messages)
        End Using
        Assert.False(File.Exists(shortcut))
        main.Close()
    End Sub

    <Fact>
    Public Sub UseTrayFolderKeepsItsSettingsAndNoClearsThem()
        ' A TrayFolder entry under Run is set up front, and answering No later must leave the Run
        ' key with no values at all.
        Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True).SetValue("TrayFolder", "Tray Folder.exe")
        Dim main As MainForm = StartMain()
        ' The three replies answer the first click's questions in the order they come up; this run
        ' leaves TFpass "1" and cabtf "0".
        Using answers As New Answers(DialogResult.Yes, DialogResult.Yes, DialogResult.No)
            Click(main, "UseTFbtn")
        End Using
        Assert.Equal("1", Setting("TFpass"))
        Assert.Equal("0", Setting("cabtf"))
        ' A single No on the second click clears TFpass, sets closeTF to "1" and tfins to "0", and
        ' removes the Run entry.
        Using answers As New Answers(DialogResult.No)
            Click(main, "UseTFbtn")
        End Using
        Assert.Null(Setting("TFpass"))
        Assert.Equal("1", Setting("closeTF"))
        Assert.Equal("0", Setting("tfins"))
        Assert.Empty(Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValueNames())
        main.Close()
    End Sub

    <Fact>
    Public Sub TheClosetMakesItsFolderAndMenuAndNoRemovesTheMenu()
        Dim main As MainForm = StartMain()
        Using answers As New Answers(DialogResult.Yes)
            Click(main, "ClosetBtn")
        End Using
        Assert.True(Directory.Exists(Root & "/C:/The Closet"))
        ' The command names the Windows path C:\The Closet, while the folder checked above sits
        ' under Root/C:, the working folder that holds C:.
        Assert.Equal("C:\WINDOWS\explorer.exe C:\The Closet", Registry.ClassesRoot.OpenSubKey("Directory\shell\The Closet\command").GetValue(""))
        Using answers As New Answers(DialogResult.No)
            Click(main, "ClosetBtn")
        End Using
        ' No removes only the shell key, and the folder stays.
        Assert.Null(Registry.ClassesRoot.OpenSubKey("Directory\shell\The Closet"))
        Assert.True(Directory.Exists(Root & "/C:/The Closet"))
        main.Close()
    End Sub

    <Fact>
    Public Sub BrowserShowsHiddenFilesThenHidesThemAgain()
        File.WriteAllText(Work & "/a.txt", "a")
        Dim view As RegistryKey = Registry.CurrentUser.OpenSubKey(Advanced)
        Dim main As MainForm = StartMain()
        ' The path answers the file dialog and No answers the one question, so exactly one message
        ' is recorded.
        Using answers As New Answers(Work & "/a.txt", DialogResult.No)
            Click(main, "BrowserBtn")
            Assert.Equal(1, answers.Messages.Count)
        End Using
        Assert.Equal({0, 0, 1}, {view.GetValue("Hidden"), view.GetValue("ShowSuperHidden"), view.GetValue("HideFileExt")})
        main.Close()
    End Sub

    <Fact>
    Public Sub WithHidSetTheHiddenFilesAreHiddenAgainWithoutAsking()
        ' With "hid" at "1" the hidden files are hidden again without a question, so only one of
        ' the two dialogs is a message box.
        Registry.CurrentUser.OpenSubKey(Settings, True).SetValue("hid", "1")
        Dim main As MainForm = StartMain()
        Using answers As New Answers(DialogResult.Yes, DialogResult.Cancel)
            Click(main, "LockFileBtn")
            Assert.Equal(1, answers.Messages.Count)
        End Using
        Assert.Equal(0, Registry.CurrentUser.OpenSubKey(Advanced).GetValue("Hidden"))
        main.Close()
    End Sub

End Class
