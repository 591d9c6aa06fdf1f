' Shows a settings dialog whose four check boxes mirror four flag values, each stored as the
' string "1" or "0" in a registry subkey under the current user. The constructor opens that subkey
' once, and every handler shares the handle. The form reads the flags when it loads, and
' LoadingProcedure reads them again before showing the form. Each box's CheckedChanged handler
' writes its flag back. The fourth box also deletes or recreates a Readme shortcut in the user's
' Start Menu, choosing the profile folder layout from the Windows major version.
Imports IWshRuntimeLibrary
Imports Microsoft.Win32

Public Class Options

    ' registry key
    Dim optionz As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Used only by the fourth box's handler, to test for and delete the Readme shortcut file.
    ''' </summary>
    Dim fso As FileSystemObject

    Public Sub New()

        ' The True argument opens the subkey writable, which the SetValue calls in the handlers
        ' require.
        optionz = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
        fso = New FileSystemObjectClass

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Runs before the form is first displayed. The same four reads are repeated in
    ''' LoadingProcedure.
    ''' </summary>
    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next
        Dim hid As Object
        ' A missing value or one equal to 0 leaves the box at its current state. A stored "1"
        ' compares unequal to 0 through Visual Basic's string-to-number conversion, so it reaches
        ' the Else branch and checks the box. Only values other than missing, 0 or 1 (for example
        ' "2") reach the branch that clears it.
        If optionz.GetValue("hid") = Nothing Or optionz.GetValue("hid") = 0 Then
        Else
            hid = optionz.GetValue("hid", False)
            ' Changing Checked here raises the matching CheckedChanged handler, which writes the
            ' flag back and, for the fourth box, adds or removes the Readme shortcut.
            If hid = 1 Then
                OptionsCkBox1.Checked = True
            End If
            If Not (hid = 1) Then
                OptionsCkBox1.Checked = False
            End If
        End If

        On Error Resume Next
        Dim TFpass As Object
        If optionz.GetValue("TFpass") = Nothing Or optionz.GetValue("TFpass") = 0 Then
        Else
            TFpass = optionz.GetValue("TFpass", False)

            If TFpass = 1 Then
                OptionsCkBox2.Checked = True
            End If
            If Not (TFpass = 1) Then
                OptionsCkBox2.Checked = False
            End If
        End If

        On Error Resume Next
        Dim cabtf As Object
        If optionz.GetValue("cabtf") = Nothing Or optionz.GetValue("cabtf") = 0 Then
        Else
            cabtf = optionz.GetValue("cabtf", False)
            If cabtf = 1 Then
                OptionsCkBox3.Checked = True
            End If
            If Not (cabtf = 1) Then
                OptionsCkBox3.Checked = False
            End If
        End If

        On Error Resume Next
        Dim noread As Object
        If optionz.GetValue("noread") = Nothing Or optionz.GetValue("noread") = 0 Then
        Else
            noread = optionz.GetValue("noread", False)
            If noread = 1 Then
                OptionsCkBox4.Checked = True
            End If
            If Not (noread = 1) Then
                OptionsCkBox4.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats the Load reads on demand and then shows the form, so the boxes reflect the registry
    ''' each time it is called, not just at first load.
    ''' </summary>
    Public Sub LoadingProcedure()
        On Error Resume Next

        On Error Resume Next
        Dim hid As Object
        If optionz.GetValue("hid") = Nothing Or optionz.GetValue("hid") = 0 Then
        Else
            hid = optionz.GetValue("hid", False)
            If hid = 1 Then
                OptionsCkBox1.Checked = True
            End If
            If Not (hid = 1) Then
                OptionsCkBox1.Checked = False
            End If
        End If

        On Error Resume Next
        Dim TFpass As Object
        If optionz.GetValue("TFpass") = Nothing Or optionz.GetValue("TFpass") = 0 Then
        Else
            TFpass = optionz.GetValue("TFpass", False)

            If TFpass = 1 Then
                OptionsCkBox2.Checked = True
            End If
            If Not (TFpass = 1) Then
                OptionsCkBox2.Checked = False
            End If
        End If

        On Error Resume Next
        Dim cabtf As Object
        If optionz.GetValue("cabtf") = Nothing Or optionz.GetValue("cabtf") = 0 Then
        Else
            cabtf = optionz.GetValue("cabtf", False)
            If cabtf = 1 Then
                OptionsCkBox3.Checked = True
            End If
            If Not (cabtf = 1) Then
                OptionsCkBox3.Checked = False
            End If
        End If

        On Error Resume Next
        Dim noread As Object
        If optionz.GetValue("noread") = Nothing Or optionz.GetValue("noread") = 0 Then
        Else
            noread = optionz.GetValue("noread", False)
            If noread = 1 Then
                OptionsCkBox4.Checked = True
            End If
            If Not (noread = 1) Then
                OptionsCkBox4.Checked = False
            End If
        End If

        ' On the first call this also raises Load, so the four reads run a second time.
        Me.Show()

    End Sub

    ''' <summary>
    ''' Each box handler stores a string, so the values are written as text and later compared to
    ''' numbers by conversion when the form loads.
    ''' </summary>
    Private Sub OptionsCkBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsCkBox1.CheckedChanged
        On Error Resume Next

        ' Exactly one of the two If tests is true, so every change writes either "1" or "0".
        If OptionsCkBox1.Checked = True Then
            optionz.SetValue("hid", "1")
        End If

        If OptionsCkBox1.Checked = False Then
            optionz.SetValue("hid", "0")
        End If

    End Sub


    Private Sub OptionsCkBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsCkBox2.CheckedChanged
        On Error Resume Next

        If OptionsCkBox2.Checked = True Then
            optionz.SetValue("TFpass", "1")
        End If
        If OptionsCkBox2.Checked = False Then
            optionz.SetValue("TFpass", "0")
        End If
    End Sub

    Private Sub OptionsCkBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsCkBox3.CheckedChanged
        On Error Resume Next

        If OptionsCkBox3.Checked = True Then
            optionz.SetValue("cabtf", "1")
        End If

        If OptionsCkBox3.Checked = False Then
            optionz.SetValue("cabtf", "0")
        End If
    End Sub

    Private Sub OptionsCkBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsCkBox4.CheckedChanged
        On Error Resume Next

        ' Checking the fourth box records "1" and removes the Readme shortcut if it is present.
        If OptionsCkBox4.Checked = True Then
            On Error Resume Next
            optionz.SetValue("noread", "1")

            ' On any platform other than Win32NT, only the registry value changes and no shortcut
            ' file is touched.
            If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
                ' Major version 6 uses the profile layout under C:\Users; every other NT major
                ' version uses the Documents and Settings layout below.
                If System.Environment.OSVersion.Version.Major = 6 Then
                    If fso.FileExists("C:\Users\" & Environment.UserName & "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Readme.lnk") = True Then
                        fso.DeleteFile("C:\Users\" & Environment.UserName & "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Readme.lnk", False)
                    End If
                Else
                    On Error Resume Next
                    If fso.FileExists("C:\Documents and Settings\" & Environment.UserName & "\Start Menu\Programs\Cabinets\Readme.lnk") = True Then
                        fso.DeleteFile("C:\Documents and Settings\" & Environment.UserName & "\Start Menu\Programs\Cabinets\Readme.lnk", False)
                    End If
                End If
            End If

        End If


        ' Clearing the box records "0" and creates the shortcut only when it is absent, so an
        ' existing shortcut is never overwritten.
        If OptionsCkBox4.Checked = False Then
            On Error Resume Next
            optionz.SetValue("noread", "0")

            If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
                If System.Environment.OSVersion.Version.Major = 6 Then

                    Dim WshShell As New IWshRuntimeLibrary.WshShell
                    Dim MyShortcut As IWshRuntimeLibrary.IWshShortcut

                    If fso.FileExists("C:\Users\" & Environment.UserName & "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Readme.lnk") = False Then
                        On Error Resume Next
                        ' The target is built from the current user name and is not checked for
                        ' existence before the shortcut is saved.
                        MyShortcut = CType(WshShell.CreateShortcut("C:\Users\" & Environment.UserName & "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Readme.lnk"), IWshRuntimeLibrary.IWshShortcut)
                        With MyShortcut
                            .TargetPath = "C:\Users\" & Environment.UserName & "\AppData\Roaming\Garlarix\Cabinets\Readme.txt"
                            ' In the Windows Script Host shortcut object, a WindowStyle of 1 opens
                            ' the target in a normal window.
                            .WindowStyle = 1
                            .Description = "Readme"
                            .IconLocation = "C:\Program Files\Cabinets\icons\Readme.ico"
                            .Save()
                        End With

                    End If
                Else
                    On Error Resume Next
                    Dim WshShell As New IWshRuntimeLibrary.WshShell
                    Dim MyShortcut As IWshRuntimeLibrary.IWshShortcut

                    If fso.FileExists("C:\Documents and Settings\" & Environment.UserName & "\Start Menu\Programs\Cabinets\Readme.lnk") = False Then
                        On Error Resume Next
                        ' Uses the same steps as the C:\Users branch, with the Documents and
                        ' Settings paths, including Application Data for the target.
                        MyShortcut = CType(WshShell.CreateShortcut("C:\Documents and Settings\" & Environment.UserName & "\Start Menu\Programs\Cabinets\Readme.lnk"), IWshRuntimeLibrary.IWshShortcut)
                        With MyShortcut
                            .TargetPath = "C:\Documents and Settings\" & Environment.UserName & "\Application Data\Garlarix\Cabinets\Readme.txt"
                            .WindowStyle = 1
                            .Description = "Readme"
                            .IconLocation = "C:\Program Files\Cabinets\icons\Readme.ico"
                            .Save()
                        End With

                    End If

                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Deletes the Tray Folder Start Menu shortcut from the first of the two profile layouts where
    ''' it is found and reports the result. The "not found" message appears only when neither path
    ''' has the file.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next

        ' The Documents and Settings path is tried first. If the file is there, the handler exits
        ' after deleting it and never checks the C:\Users path.
        If IO.File.Exists("C:\Documents and Settings\" & Environment.UserName & "\Start Menu\Programs\Cabinets\Tray Folder.lnk") = True Then
            On Error Resume Next
            IO.File.Delete("C:\Documents and Settings\" & Environment.UserName & "\Start Menu\Programs\Cabinets\Tray Folder.lnk")
            MsgBox("The Tray Folder shortcut has been removed from the Start Menu.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If IO.File.Exists("C:\Users\" & Environment.UserName & "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Tray Folder.lnk") = True Then
            On Error Resume Next
            IO.File.Delete("C:\Users\" & Environment.UserName & "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Tray Folder.lnk")
            MsgBox("The Tray Folder shortcut has been removed from the Start Menu.", MsgBoxStyle.Information)
            Exit Sub
        Else
            MsgBox("A Tray Folder shortcut was not found.", MsgBoxStyle.Information)
        End If

    End Sub


    ''' <summary>
    ''' Flush forces the pending registry writes to be committed before the form is hidden.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        On Error Resume Next

        optionz.Flush()

        ' Hiding instead of closing keeps this instance and its open registry handle, so
        ' LoadingProcedure can show it again.
        Me.Hide()

        MsgBox("It would be best to restart the 'Cabinets' program.", MsgBoxStyle.Information)

    End Sub

End Class
