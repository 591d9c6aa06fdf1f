Imports FolderTree

''' <summary>
''' Jobs 1, 2, 13, 19 and 20: the password window, the trial check, Set Password, Register, and
''' Minimize and Close.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' The password is kept as plain text in this file, as the later reads of its whole content
    ''' show.
    ''' </summary>
    Private ReadOnly PasswordFile As String = Root & "/C:/WINDOWS/pltQr01w.sys"

    ''' <summary>
    ''' Each test starts from the same first-start machine.
    ''' </summary>
    Public Sub New()
        Machine.Fresh()
    End Sub

    ''' <summary>
    ''' Shows the password window as SubMainModule does, types the entry and clicks OK.
    ''' </summary>
    Private Shared Function TryPassword(ByVal entry As String, ByVal answers As Answers) As DialogResult
        ' The window is shown without ShowDialog so that Click returns at once; the result set by
        ' the OK click can still be read after Close.
        Dim password As New GetPassword
        password.Show()
        Application.DoEvents()
        Find(Of TextBox)(password, "txtPassword").Text = entry
        Click(password, "Button1")
        password.Close()
        Return password.DialogResult
    End Function

    <Fact>
    Public Sub TheFirstStartMakesAnEmptyPasswordThatOpensTheMainWindow()
        Using answers As New Answers()
            ' On a first start a wrong entry raises three messages, and the last of them is
            ' "Invalid Password".
            Assert.NotEqual(DialogResult.OK, TryPassword("wrong", answers))
            Assert.Equal(3, answers.Messages.Count)
            Assert.Equal("Invalid Password", answers.Messages(2))
            ' An empty entry is accepted and shows nothing new, so the count stays at 3.
            Assert.Equal(DialogResult.OK, TryPassword("", answers))
            Assert.Equal(3, answers.Messages.Count)
        End Using
        Assert.Equal("", File.ReadAllText(PasswordFile))
        ' Opening the main window is what writes ins1 as "1".
        StartMain().Close()
        Assert.Equal("1", Registry.CurrentUser.OpenSubKey(Settings).GetValue("ins1"))
    End Sub

    <Fact>
    Public Sub AFirstStartThatCanNotMakeThePasswordFileOpensWithABlankPassword()
        ' Without the C:/WINDOWS folder the password file cannot be made, yet a blank entry still
        ' gives OK.
        Directory.Delete(Root & "/C:/WINDOWS")
        Using answers As New Answers()
            Assert.Equal(DialogResult.OK, TryPassword("", answers))
        End Using
    End Sub

    <Fact>
    Public Sub SetPasswordKeepsTheNewPasswordForTheNextStart()
        Dim main As MainForm = StartMain()
        Click(main, "PasswordBtn")
        Dim form As SetPassword = OpenForm(Of SetPassword)()
        Find(Of TextBox)(form, "txtPassword").Text = "abc"
        Find(Of TextBox)(form, "txtConfirm").Text = "abc"
        Using answers As New Answers()
            Click(form, "Button1")
            Assert.Equal({"Your password has been set."}, answers.Messages)
        End Using
        main.Close()
        Assert.Equal("abc", File.ReadAllText(PasswordFile))
        Using answers As New Answers()
            ' The next start refuses the empty entry that worked before and accepts abc.
            Assert.NotEqual(DialogResult.OK, TryPassword("", answers))
            Assert.Equal("Invalid Password", answers.Messages.Last())
            Assert.Equal(DialogResult.OK, TryPassword("abc", answers))
        End Using
    End Sub

    <Fact>
    Public Sub SetPasswordWritesNothingWhenTheTwoEntriesDiffer()
        File.WriteAllText(PasswordFile, "old")
        ' The form is used without the main window, and the old file content must survive a
        ' mismatched confirmation.
        Dim form As New SetPassword
        form.Show()
        Find(Of TextBox)(form, "txtPassword").Text = "abc"
        Find(Of TextBox)(form, "txtConfirm").Text = "abd"
        Using answers As New Answers()
            Click(form, "Button1")
            Assert.Equal({"The two entries do not match. Nothing has been changed."}, answers.Messages)
        End Using
        form.Close()
        Assert.Equal("old", File.ReadAllText(PasswordFile))
    End Sub

    <Fact>
    Public Sub EveryStartChecksTheTrialAndWarnsNearItsEnd()
        ' With ins3 set and cab3 dated 13 days back, a start shows a single near-the-end warning.
        Registry.CurrentUser.CreateSubKey(Settings).SetValue("ins3", "1")
        Registry.CurrentUser.CreateSubKey(TS1Zone).SetValue("cab3", Today.AddDays(-13))
        Using answers As New Answers()
            StartMain().Close()
            Assert.Equal({"The 'Cabinets' trial ends in a few days." & vbNewLine & "Be sure you do not have any locked folders or files."}, answers.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AnExpiredTrialIsMarkedForTheCleanupAtTheNextStart()
        Registry.CurrentUser.CreateSubKey(Settings).SetValue("ins3", "1")
        ' With cab3 dated 16 days back, making a Trial is enough to show the ended message and set
        ' cab3load to "1".
        Registry.CurrentUser.CreateSubKey(TS1Zone).SetValue("cab3", Today.AddDays(-16))
        Using answers As New Answers()
            Dim trial As New Trial
            Assert.Equal("The 'Cabinets' trial period has ended.", answers.Messages.Last())
        End Using
        Assert.Equal("1", Registry.CurrentUser.OpenSubKey(TS1Zone).GetValue("cab3load"))
    End Sub

    <Fact>
    Public Sub RegisterRefusesEveryCodeAndWritesNothing()
        Dim main As MainForm = StartMain()
        Click(main, "RegisterBtn")
        Dim form As decryptCode = OpenForm(Of decryptCode)()
        Using answers As New Answers()
            ' The first click, with an empty code, asks for one; the second click refuses the
            ' typed code.
            Click(form, "Button1")
            Find(Of TextBox)(form, "txtCode").Text = "1234-5678"
            Click(form, "Button1")
            Assert.Equal({"Enter the Registration Code that you received with your purchase.", "The Registration Code is not valid. The trial period remains in force."}, answers.Messages)
        End Using
        form.Close()
        main.Close()
        ' Neither try creates TS1Zone, and Settings holds only ins1, which the main window wrote.
        Assert.Null(Registry.CurrentUser.OpenSubKey(TS1Zone))
        Assert.Equal({"ins1"}, Registry.CurrentUser.OpenSubKey(Settings).GetValueNames())
    End Sub

    <Fact>
    Public Sub MinimizeAndCloseTheMainWindow()
        Dim main As MainForm = StartMain()
        Click(main, "MinimizeBtn")
        ' With no window manager on the test display nothing iconifies the window, so the state
        ' the form was given is read.
        Dim given As Reflection.FieldInfo = GetType(Form).GetField("window_state", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' window_state is the private field in which Form keeps the state it was asked for.
        Assert.Equal(FormWindowState.Minimized, given.GetValue(main))
        Click(main, "CloseBtn")
        ' Close leaves the form no longer visible.
        Assert.False(main.Visible)
    End Sub

End Class
