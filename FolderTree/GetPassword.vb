Imports Microsoft.Win32
Imports System
Imports System.IO
Imports System.Resources
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip

Public Class GetPassword
    Dim winroot As String = System.Environment.GetEnvironmentVariable("SystemRoot")
    Dim z As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub GetPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If File.Exists(winroot + "\pltQr01w.sys") = False Then
            MsgBox("Leave the entry box for the password blank.")
            Dim s1 As New StreamWriter(winroot + "\pltQr01w.sys")
            s1.Close()
        End If
        Dim reg As Microsoft.Win32.RegistryKey
        reg = Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
        Dim ins As Object
        ins = reg.GetValue("ins", 0)
        If ins = 1 Then
            Exit Sub
        End If
        On Error Resume Next
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso System.Environment.OSVersion.Version.Major = 6 Then
            On Error Resume Next
            If Directory.Exists("C:\Users" + "\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets") = True Then
                On Error Resume Next
                If File.Exists("C:\Program Files\Cabinets\EULA.rtf") = True Then
                    File.Move("C:\Program Files\Cabinets\EULA.rtf", "C:\Users" + "\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets\" + "EULA.rtf")
                    z = 1
                    Do Until z = 10000
                        z = z + 1
                    Loop
                    File.Create("C:\Program Files\Cabinets\EULA.rtf").Close()
                End If
                If File.Exists("C:\Program Files\Cabinets\Readme.txt") = True Then
                    File.Move("C:\Program Files\Cabinets\Readme.txt", "C:\Users" + "\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets\" + "Readme.txt")
                    z = 1
                    Do Until z = 10000
                        z = z + 1
                    Loop
                    File.Create("C:\Program Files\Cabinets\Readme.txt").Close()
                End If
                File.Copy("C:\Program Files\Cabinets\Interop.IWshRuntimeLibrary.dll", "C:\Users" + "\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets\" + "Interop.IWshRuntimeLibrary.dll")
                File.Copy("C:\Program Files\Cabinets\ICSharpCode.SharpZipLib.dll", "C:\Users" + "\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets\" + "ICSharpCode.SharpZipLib.dll")
            End If
            If File.Exists("C:\Program Files\Cabinets\Purchase.txt") = True Then
                On Error Resume Next
                File.Copy("C:\Program Files\Cabinets\Purchase.txt", "C:\Program Files\Cabinets\Purchase.url")
                If Directory.Exists("C:\Users" + "\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets") = True Then
                    On Error Resume Next
                    File.Copy("C:\Program Files\Cabinets\Purchase.url", "C:\Users" + "\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Purchase.url")
                End If
                File.Delete("C:\Program Files\Cabinets\Purchase.url")
            End If
            If Directory.Exists("C:\Program Files\Common Files\Garlarix\Cabinets\00011101") = True Then
                SetAttr("C:\Program Files\Common Files\Garlarix\Cabinets\00011101", vbHidden)
            End If
        Else
            On Error Resume Next
            If Directory.Exists("C:\Documents and Settings" + "\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets") = True Then
                On Error Resume Next
                If File.Exists("C:\Program Files\Cabinets\EULA.rtf") = True Then
                    File.Move("C:\Program Files\Cabinets\EULA.rtf", "C:\Documents and Settings" + "\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets\" + "EULA.rtf")
                    z = 1
                    Do Until z = 10000
                        z = z + 1
                    Loop
                    File.Create("C:\Program Files\Cabinets\EULA.rtf").Close()
                End If
                If File.Exists("C:\Program Files\Cabinets\Readme.txt") = True Then
                    File.Move("C:\Program Files\Cabinets\Readme.txt", "C:\Documents and Settings" + "\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets\" + "Readme.txt")
                    z = 1
                    Do Until z = 10000
                        z = z + 1
                    Loop
                    File.Create("C:\Program Files\Cabinets\Readme.txt").Close()
                End If
                File.Copy("C:\Program Files\Cabinets\Interop.IWshRuntimeLibrary.dll", "C:\Documents and Settings" + "\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets\" + "Interop.IWshRuntimeLibrary.dll")
                File.Copy("C:\Program Files\Cabinets\ICSharpCode.SharpZipLib.dll", "C:\Documents and Settings" + "\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets\" + "ICSharpCode.SharpZipLib.dll")
            End If
            If File.Exists("C:\Program Files\Cabinets\Purchase.txt") = True Then
                On Error Resume Next
                File.Copy("C:\Program Files\Cabinets\Purchase.txt", "C:\Program Files\Cabinets\Purchase.url")
                On Error Resume Next
                If Directory.Exists("C:\Documents and Settings" + "\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets") = True Then
                    File.Copy("C:\Program Files\Cabinets\Purchase.url", "C:\Documents and Settings" + "\" + System.Environment.UserName + "\Start Menu\Programs\Cabinets" + "\Purchase.url")
                End If
                On Error Resume Next
                File.Delete("C:\Program Files\Cabinets\Purchase.txt")
                z = 1
                Do Until z = 10000
                    z = z + 1
                Loop
                On Error Resume Next
                File.Create("C:\Program Files\Cabinets\Purchase.txt").Close()
                On Error Resume Next
                File.Delete("C:\Program Files\Cabinets\Purchase.url")
            End If
            If Directory.Exists("C:\Program Files\Common Files\Garlarix\Cabinets\00011101") = True Then
                SetAttr("C:\Program Files\Common Files\Garlarix\Cabinets\00011101", vbHidden)
            End If
        End If
        On Error Resume Next
        MsgBox("There is a 'Set Password' button in the lower left of the 'Cabinets' window. Until you have set your password, leave the password entry box blank.", MsgBoxStyle.Information)
        reg.SetValue("ins", "1")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CheckPassword()
    End Sub

    ''' <summary>
    ''' With no password file (GetPassword_Load could not make it) the password is blank, as in
    ''' the empty file that GetPassword_Load makes.
    ''' </summary>
    Private Sub CheckPassword()
        Dim pwd As String = ""
        If File.Exists(winroot + "\pltQr01w.sys") Then
            Dim sr As StreamReader = File.OpenText(winroot + "\pltQr01w.sys")
            pwd = sr.ReadToEnd
            sr.Close()
        End If
        If txtPassword.Text = pwd Then
            Me.Hide()
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("Invalid Password")
            txtPassword.Focus()
        End If

    End Sub

End Class
