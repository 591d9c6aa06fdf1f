' Hides, locks, unlocks and shreds the user's folders and files from one window, driven by the
' folder picked in a tree control. Each tree selection is copied into folderpath, which the
' cabinet, lock and shred handlers read. A handler first checks that the path is a folder on a
' drive that is not a CD drive, then renames or archives it, and usually ends with Reset, which
' rebuilds the tree. A cabinet is made by appending a fixed bracketed marker to a folder's name
' and is removed by stripping that marker, while a lock zips the item into a hidden .cab archive
' and an unlock extracts it again. Handlers that open a file dialog first make Explorer show
' hidden files, system files and extensions, then restore or keep that view according to the "hid"
' setting.
Imports System
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Security


Public Class MainForm
    ''' <summary>
    ''' ANSI shell32 entry point, called with hwnd 0 so no owner window is given. Tray Folder.exe
    ''' and the Readme are opened through it with the "Open" verb and SW_SHOWNORMAL.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Const HKEY_CURRENT_USER As Integer = &H80000001
    Private Const ERROR_SUCCESS As Long = 0
    ''' <summary>
    ''' Receives a drive root such as "D:", which fso.GetDriveName produces from folderpath, and
    ''' returns one of the type codes declared below. Every handler in this form compares the result
    ''' only with CD, so removable, network and RAM drives are all accepted.
    ''' </summary>
    Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer
    ''' <summary>
    ''' These values mirror the GetDriveType return codes 0 to 6. Only CD is compared anywhere in
    ''' the shown code.
    ''' </summary>
    Private Const Unknown As Integer = 0
    Private Const NoRootDrive As Integer = 1
    Private Const Removable As Integer = 2
    Private Const LocalDisk As Integer = 3
    Private Const Network As Integer = 4
    Private Const CD As Integer = 5
    Private Const RAMDrive As Integer = 6
    Const SW_SHOWNORMAL As Short = 1
    ''' <summary>
    ''' Form-level handle to the Settings key. MainForm_Load and UseTFbtn_Click assign it, and
    ''' GoToTrial declares its own local RegKey that hides this one.
    ''' </summary>
    Dim RegKey As Microsoft.Win32.RegistryKey
    ''' <summary>
    ''' Folder of the running executable. GoToTrial deletes Purchase.url from it before ending the
    ''' process.
    ''' </summary>
    Dim AppPath As String = Application.StartupPath
    ''' <summary>
    ''' Full path and node text of the current tree selection, set only by
    ''' FolderTreeTool1_SelectionChanged. Reset clears the text boxes but not these fields, so
    ''' folderpath keeps the last selection until the rebuilt tree raises SelectionChanged again.
    ''' </summary>
    Dim folderpath As String
    Dim thefolder As String
    ''' <summary>
    ''' A Windows Script Host FileSystemObject that the whole form shares for its existence checks,
    ''' moves, deletes and drive queries.
    ''' </summary>
    Dim fso As New IWshRuntimeLibrary.FileSystemObject
    ''' <summary>
    ''' z is a scratch counter. Several handlers count it up without doing any other work, and
    ''' UnlockFileBtn_Click uses it to count extracted files.
    ''' </summary>
    Dim z As Integer
    Dim p As Integer
    ''' <summary>
    ''' One progress window reused by the lock and unlock handlers, which drive its ProgressBar1
    ''' from 0 up to 100. After a failed folder lock it is closed and replaced by a new instance, so
    ''' later handlers always get a window that is still open.
    ''' </summary>
    Dim theProgressBar As New ProgressBar
    ''' <summary>
    ''' The Settings key must exist before this form is created. OpenSubKey returns Nothing for a
    ''' missing key, and hideWithoutAsking below reads through optionz during construction.
    ''' </summary>
    Dim optionz As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
    ''' <summary>
    ''' Explorer's Advanced key, opened writable when the form is built, holds the Hidden,
    ''' ShowSuperHidden and HideFileExt values that the dialog handlers switch. Field initializers
    ''' run in declaration order, so optionz has to stay above hideWithoutAsking, which reads
    ''' through it.
    ''' </summary>
    Dim Akey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
    ''' <summary>
    ''' A single Options form is created together with this form, and OptionsBtn_Click reuses it on
    ''' every click.
    ''' </summary>
    Dim optionsForm As New Options
    ''' <summary>
    ''' hideWithoutAsking is read once, when the form is constructed. A value of 1 makes every
    ''' handler re-hide hidden files, system files and extensions without asking, and any other value
    ''' asks the user first. A later change to "hid" is not seen until restart.
    ''' </summary>
    Dim hideWithoutAsking = optionz.GetValue("hid")

    Public Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Long, ByVal lpSubKey As String, ByVal phkResult As Long) As Long
    ' Make a change to a values of a key
    Public Declare Function RegFlushKey Lib "advapi32.dll" (ByVal hKey As Long) As Long
    ' Write any changes that happen
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Long) As Long
    ' Close the key

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Runs in this order: refuse a second running copy, stop at once if the trial marker file
    ''' exists, do the first-run Readme work one time, then check the trial in GoToTrial.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' GetProcessesByName includes this process too. With one other copy running, the array has
        ' two entries and UBound is 1, so the test is true; a lone copy gives UBound 0.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            MsgBox("This program is already running !", MsgBoxStyle.Critical, "Fallout[File Cabinets]")
            Application.Exit()
            Exit Sub
        End If
        On Error Resume Next
        ' cab10001.tmp is the marker that GoToTrial writes when the trial ends. If it is present,
        ' End stops the process before any window appears. The check looks under both profile
        ' layouts.
        If System.IO.File.Exists("C:\Users\" + System.Environment.UserName + "\AppData\Local\Temp\cab10001.tmp") Then
            End
            Exit Sub
        End If
        If System.IO.File.Exists("C:\Documents and Settings\" + System.Environment.UserName + "\Local Settings\Temp\cab10001.tmp") Then
            End
            Exit Sub
        End If
        ' The GetPassword form is created and then closed without ever being shown.
        Dim passwordForm As New GetPassword
        passwordForm.Close()
        passwordForm = Nothing
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
        ' GetValue returns 0 when "ins1" is missing. The value is later stored as the string "1",
        ' and the late-bound comparison with the number 1 converts the string, so a stored "1"
        ' counts as equal.
        Dim ins1 = RegKey.GetValue("ins1", 0)
        If ins1 <> 1 Then
            If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
                ' Only major version 6 selects the C:\Users profile paths. Any other major version
                ' takes the Documents and Settings paths in the Else branch.
                If System.Environment.OSVersion.Version.Major = 6 Then
                    On Error Resume Next
                    MsgBox("Click the file cabinet, located near the bottom of the Cabinets window, to open the Readme.", MsgBoxStyle.Information)
                    Dim WShell As New IWshRuntimeLibrary.WshShell
                    ' The Start Menu shortcut is created only when it is missing. It points at the
                    ' Readme in the roaming application data folder and takes its icon from the
                    ' install folder under Program Files.
                    If fso.FileExists("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Readme.lnk") = False Then
                        On Error Resume Next
                        Dim myShortcut As IWshRuntimeLibrary.IWshShortcut
                        myShortcut = WShell.CreateShortcut("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Readme.lnk")
                        With myShortcut
                            .TargetPath = "C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets\Readme.txt"
                            .WindowStyle = SW_SHOWNORMAL
                            .Description = "Readme"
                            .IconLocation = "C:\Program Files\Cabinets\icons\Readme.ico"
                            .Save()
                        End With

                    End If
                    'end fso.XP
                Else

                    MsgBox("Click the file cabinet, located near the bottom of the Cabinets window, to open the Readme.", MsgBoxStyle.Information)
                    Dim WShell As New IWshRuntimeLibrary.WshShell
                    If fso.FileExists("C:\Documents and Settings\" + System.Environment.UserName + "\Start Menu\Programs\Cabinets\Readme.lnk") = False Then
                        On Error Resume Next
                        Dim myShortcut As IWshRuntimeLibrary.IWshShortcut
                        myShortcut = WShell.CreateShortcut("C:\Documents and Settings\" + System.Environment.UserName + "\Start Menu\Programs\Cabinets\Readme.lnk")
                        With myShortcut
                            .TargetPath = "C:\Documents and Settings\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets\Readme.txt"
                            .WindowStyle = SW_SHOWNORMAL
                            .Description = "Readme"
                            .IconLocation = "C:\Program Files\Cabinets\icons\Readme.ico"
                            .Save()
                        End With
                    End If
                    'End if win2000
                End If
            End If
            ' ins1 is written after the shortcut attempt whether or not that attempt worked, so
            ' the first-run message and shortcut step run only once per user.
            RegKey.SetValue("ins1", "1")
        End If
        ' GoToTrial runs on every start, after the first-run work.
        GoToTrial()
    End Sub

    ''' <summary>
    ''' Checks the trial period. When "ins3" is not 1, the method returns early until 14 whole days
    ''' have passed since the date stored in "cab3". After that, it builds the Trial form, and if
    ''' "cab3load" equals 1 it clears the trial values, writes the cab10001.tmp marker and ends the
    ''' process.
    ''' </summary>
    Private Sub GoToTrial()
        On Error Resume Next
        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
        ' When "ins3" is missing, the default False makes the comparison with 1 true, so the day
        ' count below runs.
        Dim ins3 = RegKey.GetValue("ins3", False)
        If ins3 <> 1 Then
            On Error Resume Next
            Dim RegKey1 As Microsoft.Win32.RegistryKey
            RegKey1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings\TS1Zone")
            On Error Resume Next
            Dim newdate As Object
            ' Example: if "cab3" holds a date 3 days ago, numdays is 3 and the method returns. If
            ' it holds a date 20 days ago, numdays is 20 and the method goes on to the Trial form.
            ' If the date can not be converted, DateDiff raises an error that On Error Resume Next
            ' skips, numdays stays 0, and the method returns.
            newdate = RegKey1.GetValue("cab3", False)
            Dim numdays As Int16 = DateDiff(DateInterval.Day, newdate, Today)
            If numdays >= 14 Then
            Else
                Exit Sub
            End If
        End If
        On Error Resume Next
        ' The Trial form is only constructed here. No Show is called on it in this method.
        Dim cxz As New Trial
        cxz.GetType()
        cxz = Nothing
        Dim RegKey2 As Microsoft.Win32.RegistryKey
        RegKey2 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings\TS1Zone")
        ' Only a stored value of 1 triggers the shutdown branch. A 0, a missing value or any other
        ' number leaves the method without further work. Because Or does not short-circuit, both
        ' sides of the test are always evaluated.
        Dim kcclh = RegKey2.GetValue("cab3load", 0)
        If kcclh = 0 Or kcclh Is Nothing Then
            Exit Sub
        Else
            If kcclh = 1 Then
                On Error Resume Next
                Dim RegKey3 As Microsoft.Win32.RegistryKey
                RegKey3 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
                ' DeleteValue with throwOnMissingValue False does nothing when a value is absent,
                ' so these calls can run in any state of the key.
                RegKey3.DeleteValue("date", False)
                RegKey3.DeleteValue("DateEnd", False)
                RegKey3.DeleteValue("ins", False)
                RegKey3.DeleteValue("ins3", False)
                RegKey3.DeleteValue("time", False)
                RegKey3.DeleteValue("weekday", False)
                Dim RegKey2A As Microsoft.Win32.RegistryKey
                RegKey2A = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings\TS1Zone", True)
                RegKey2A.DeleteValue("cab3", False)
                RegKey2A.DeleteValue("cab3load", False)
                Dim RegKey5 As Microsoft.Win32.RegistryKey
                RegKey5 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings", True)
                On Error Resume Next
                If fso.FolderExists("C:\Documents and Settings\" + System.Environment.UserName + "\Local Settings\Temp") = True Then
                    ' Writes the cab10001.tmp marker into each temp folder that exists.
                    ' MainForm_Load checks for this file and refuses to start while it is there.
                    Dim objWriter As New System.IO.StreamWriter("C:\Documents and Settings\" + System.Environment.UserName + "\Local Settings\Temp\cab10001.tmp")
                    objWriter.WriteLine("     ")
                    objWriter.WriteLine("     ")
                    objWriter.WriteLine("     ")
                    objWriter.WriteLine("     ")
                    objWriter.WriteLine("     ")
                    objWriter.WriteLine("Delete this file.")
                    objWriter.Close()
                End If
                If fso.FolderExists("E:\Users\" + System.Environment.UserName + "\AppData\Local\Temp") = True Then
                    Dim objWriter1 As New System.IO.StreamWriter("E:\Users\" + System.Environment.UserName + "\AppData\Local\Temp\cab10001.tmp")
                    objWriter1.WriteLine("     ")
                    objWriter1.WriteLine("     ")
                    objWriter1.WriteLine("     ")
                    objWriter1.WriteLine("     ")
                    objWriter1.WriteLine("     ")
                    objWriter1.WriteLine("Delete this file.")
                    objWriter1.Close()
                End If
                ' A 200 millisecond pause comes before Purchase.url is deleted and the process
                ' stops.
                System.Threading.Thread.Sleep(200)
                On Error Resume Next
                System.IO.File.Delete(AppPath + "\Purchase.url")
                ' Application.Exit only asks the message loops to close. The End that follows
                ' stops the process at once, so nothing after this call runs.
                Application.Exit()
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' The only place where folderpath and thefolder are set. The two text boxes show the node name
    ''' and the full path that the other handlers will act on.
    ''' </summary>
    Private Sub FolderTreeTool1_SelectionChanged(ByVal SelectedIndex As Integer, ByVal SelectedNode As String, ByVal FullPath As String) Handles FolderTreeTool1.SelectionChanged
        On Error Resume Next
        folderpath = FullPath
        thefolder = SelectedNode
        Me.TextBox1.Text = SelectedNode
        Me.TextBox2.Text = FullPath
    End Sub

    ''' <summary>
    ''' Puts the selected folder into a cabinet by renaming it with the marker suffix. Answering Yes
    ''' at the rename prompt hands the work to RenameBtn1_Click through RenamePanel1. Any exception
    ''' in the Try block ends in the catch message and a Reset.
    ''' </summary>
    Private Sub ProtectCabBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ProtectCabBtn.Click
        Dim ThisDriveName As String = fso.GetDriveName(folderpath)
        If GetDriveType(ThisDriveName) = CD Then
            MsgBox("CD-ROM drive. Can not complete the procedure.")
            Panel1TextBox.Text = ""
            Exit Sub
        End If
        ' DriveExists is true for a drive root such as "D:\", so whole drives are refused before
        ' the folder test runs.
        If fso.DriveExists(folderpath) = True Then
            MsgBox("The selected path appears to be a Drive.")
            Panel1TextBox.Text = ""
            Exit Sub
        End If
        If fso.FolderExists(folderpath) = False Then
            MsgBox("The selected path does not appear to be a folder.")
            Panel1TextBox.Text = ""
            Exit Sub
        End If
        Try
            ' Yes only shows the panel and returns. The rename itself waits until the user types a
            ' name and clicks RenameBtn1.
            If MessageBox.Show("Do you want to rename the Cabinet folder to a name other than that of the folder?", "Rename ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.Show()
                RenamePanel1.Show()
            Else
                Me.Hide()
                ' Example: D:\Work\Taxes becomes D:\Work\Taxes followed by the marker suffix. If a
                ' cabinet with that exact name already exists, the user has to agree before it is
                ' shredded.
                If fso.FolderExists(folderpath + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}") = True Then
                    If MessageBox.Show("A cabinet folder already exists with the same name as the one you are about to create. If you continue, the existing cabinet folder will be overwritten and destroyed. It is suggested that you click 'No' to exit this procedure and start the procedure over in order to give the cabinet folder you are about to create another name." & vbNewLine & vbNewLine & "Do you want to continue?", "Continue ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Reset()
                        Me.Show()
                        Exit Sub
                    Else
                        Dim Shredder As New TheNoErrorShredder
                        ' The old cabinet has to be gone first, because Rename raises an error
                        ' when the target name already exists.
                        Shredder.ShredFolder(folderpath + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}", 2)
                    End If
                End If
                ' A failed Rename raises an exception here, which sends control to the Catch block
                ' and its error message.
                Rename(folderpath, folderpath + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}")

                If MessageBox.Show("Your folder has been placed in a Cabinet. Do you want to work with another item?", "Protected", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    RenamePanel1.Hide()
                    Panel1TextBox.Text = ""
                    Reset()
                    Me.Show()
                    Exit Sub
                Else
                    Application.Exit()
                End If
            End If
        Catch Ex As Exception
            MsgBox("There was an error. Make sure the folder you want protected is highlighted and visible in the 'Folder' textbox and try again.", MsgBoxStyle.Exclamation)
            Reset()
            Panel1TextBox.Text = ""
            WindowState = FormWindowState.Normal
        End Try
    End Sub
    ''' <summary>
    ''' Makes a cabinet under a name the user typed, beside the original folder. Example: with
    ''' folderpath D:\Work\Taxes and "Box" in Panel1TextBox, the folder becomes D:\Work\Box with the
    ''' marker suffix appended.
    ''' </summary>
    Private Sub RenameBtn1_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles RenameBtn1.Click
        On Error Resume Next
        Dim thename As String = Panel1TextBox.Text
        ' GetParentFolderName returns the folder without its last segment and with no trailing
        ' backslash, which is why a "\" is added before the new name.
        Dim theparent As String = fso.GetParentFolderName(folderpath)
        If fso.FolderExists(theparent + "\" + thename + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}") = True Then
            If MessageBox.Show("A cabinet folder already exists with the same name as the one you are about to create. If you continue, the existing cabinet folder will be overwritten and destroyed. It is suggested that you click 'No' to exit this procedure and start the procedure over in order to give the cabinet folder you are about to create another name." & vbNewLine & vbNewLine & "Do you want to continue?", "Continue ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Reset()
                Me.Show()
                Exit Sub
            Else
                Dim Shredder As New TheNoErrorShredder
                Shredder.ShredFolder(theparent + "\" + thename + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}", 2)
            End If
        End If
        ' Runs under On Error Resume Next, so a failed rename still goes on to the success prompt
        ' below.
        Rename(folderpath, theparent + "\" + thename + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}")
        RenamePanel1.Hide()
        Panel1TextBox.Text = ""
        Me.Hide()
        If MessageBox.Show("Your folder has been placed in a Cabinet. Do you want to work with another item?", "Protected", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Reset()
            Me.Show()
            Panel1TextBox.Text = ""
            Exit Sub
        Else
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Takes the selected folder out of its cabinet. Answering Yes shows RenamePanel2 so
    ''' RenameBtn2_Click can use a new name; answering No strips the marker at once through
    ''' Unsecure.
    ''' </summary>
    Private Sub UnprotectCabBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles UnprotectCabBtn.Click
        ' The rename box is cleared before validation, so an earlier entry never carries over.
        Panel2TextBox.Text = ""
        On Error Resume Next
        Dim ThisDriveName As String = fso.GetDriveName(folderpath)
        If GetDriveType(ThisDriveName) = CD Then
            MsgBox("CD-ROM drive. Can not complete the procedure.")
            Exit Sub
        End If
        If fso.DriveExists(folderpath) = True Then
            MsgBox("The selected path appears to be a Drive.")
            Exit Sub
        End If
        If fso.FolderExists(folderpath) = False Then
            MsgBox("The selected path does not appear to be a folder.")
            Exit Sub
        End If
        If MessageBox.Show("Do you want to rename the folder to a name other than that of the Cabinet?", "Rename ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            RenamePanel2.Show()
        Else
            Unsecure(folderpath)
        End If
    End Sub
    ''' <summary>
    ''' Strips the marker from a cabinet folder's name and renames the folder back. When fPath is
    ''' Nothing, the current folderpath is used instead. The caller does the drive and CD checks
    ''' before calling.
    ''' </summary>
    Private Sub Unsecure(ByVal fPath As String)
        Try
            Me.Hide()
            Dim CabMarker As String = ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}"
            Dim theParentFolder As String
            Dim thename, theOutcome As String
            Dim thefolder As String
            ' In Visual Basic a string comparison with Nothing is also true for "", so an empty
            ' argument falls back to folderpath as well.
            If fPath = Nothing Then
                thefolder = folderpath
            Else
                thefolder = fPath
                fPath = Nothing
            End If
            ' A path that is blank after trimming matches Nothing here, so no folder is renamed.
            If Trim(thefolder) = Nothing Then
            Else
                If fso.FolderExists(thefolder) = False Then
                    RenamePanel2.Hide()
                    Panel2TextBox.Text = ""
                    MsgBox("Either the folder does not exist or it has already been unsecured.", MsgBoxStyle.Information, "Unable to remove secutity.")
                    Reset()
                    Exit Sub
                End If
                thefolder = Trim(thefolder)
                ' lastSegment is the last path segment. For example, for
                ' D:\Work\Misc.{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}, lastSegment is the whole
                ' "Misc.{...}" segment, thename is "Misc", theParentFolder is "D:\Work\" and
                ' theOutcome is "D:\Work\Misc".
                Dim lastSegment As String = Mid(thefolder, InStrRev(thefolder, "\") + 1, Len(thefolder))
                ' The name is cut at the first ".{" in the last segment. A folder that has no
                ' marker gives InStr 0, Left then receives a length of -1 and raises an
                ' ArgumentException, and the Catch block shows the "Unable to remove security"
                ' message.
                thename = Microsoft.VisualBasic.Left(lastSegment, InStr(lastSegment, ".{") - 1)
                theParentFolder = Microsoft.VisualBasic.Left(thefolder, Len(thefolder) - Len(lastSegment))
                theOutcome = theParentFolder & thename
                ' If a plain folder already has the restored name, it is shredded only after the
                ' user agrees, because Rename can not overwrite it.
                If fso.FolderExists(theOutcome) = True Then
                    If MessageBox.Show("A folder already exists with the same name as the one you are about to create. If you continue, the existing folder will be overwritten and destroyed. It is suggested that you click 'No' to exit this procedure and start the procedure over in order to give the folder you are about to create another name." & vbNewLine & vbNewLine & "Do you want to continue?", "Continue ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Reset()
                        Me.Show()
                        Exit Sub
                    Else
                        Dim Shredder As New TheNoErrorShredder
                        Shredder.ShredFolder(theOutcome, 2)
                    End If
                End If
                ' On success, the prompt lets the user continue with a rebuilt tree or end the
                ' application.
                Rename(thefolder, theOutcome)
                If MessageBox.Show("Your folder has been taken out of the Cabinet. Do you want to work with another item.?", "Unprotected", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    RenamePanel2.Hide()
                    Panel2TextBox.Text = ""
                    Reset()
                    Me.Show()
                    Exit Sub
                Else
                    Application.Exit()
                End If
            End If
        Catch ex As Exception
            RenamePanel2.Hide()
            Panel2TextBox.Text = ""
            MsgBox("Unable to remove security. Security may already have been removed.", MsgBoxStyle.Exclamation)
            Reset()
            Me.Show()
        End Try
    End Sub
    ''' <summary>
    ''' Unprotects a cabinet under a new name in two renames. Example: the cabinet D:\Work\Box with
    ''' its marker and "Taxes" in Panel2TextBox is first renamed to D:\Work\Taxes with the marker.
    ''' folderpath is then pointed at that cabinet, and Unsecure strips the marker to give
    ''' D:\Work\Taxes.
    ''' </summary>
    Private Sub RenameBtn2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles RenameBtn2.Click
        On Error Resume Next
        Dim thename As String = Panel2TextBox.Text
        Dim theparent As String = fso.GetParentFolderName(folderpath)
        Rename(folderpath, theparent + "\" + thename + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}")
        ' folderpath has to follow the renamed cabinet, because Unsecure is called with it and
        ' would otherwise look for the old name.
        folderpath = theparent + "\" + thename + ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}"
        ' Shows the plain folder path that the unprotect is about to create.
        MsgBox(theparent + "\" + thename)
        If fso.FolderExists(theparent + "\" + thename) = True Then
            If MessageBox.Show("A folder already exists with the same name as the one you are about to create. If you continue, the existing folder will be overwritten and destroyed. It is suggested that you click 'No' to exit this procedure and start the procedure over in order to give the folder you are about to create another name." & vbNewLine & vbNewLine & "Do you want to continue?", "Continue ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Reset()
                Me.Show()
                Exit Sub
            Else
                Dim Shredder As New TheNoErrorShredder
                Shredder.ShredFolder(theparent + "\" + thename, 2)
            End If
        End If
        ' Unsecure repeats the existence check on the restored name. After the shred above, that
        ' folder is gone, so no second prompt appears.
        Unsecure(folderpath)

    End Sub
    ''' <summary>
    ''' Locks a folder into a hidden archive beside it. The folder is zipped to name.zip, the zip is
    ''' hidden, the original is moved aside and shredded, and the zip is renamed to name.cab. If no
    ''' .cab exists at the end, the error branch resets the window and the progress form.
    ''' </summary>
    Private Sub LockFolderBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles LockFolderBtn.Click
        Dim ThisDriveName As String = fso.GetDriveName(folderpath)
        If GetDriveType(ThisDriveName) = CD Then
            MsgBox("CD-ROM drive. Can not complete the procedure.")
            Exit Sub
        End If
        If fso.DriveExists(folderpath) = True Then
            MsgBox("The selected path appears to be a Drive.", MsgBoxStyle.Exclamation, "Nothing Removed")
            Exit Sub
        End If
        If fso.FolderExists(folderpath) = False Then
            MsgBox("The selected path does not appear to be a valid path.", MsgBoxStyle.Exclamation, "Procedure Cancelled")
            Exit Sub
        End If
        If MessageBox.Show("Do you want to lock the selected folder ?", "Lock ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        Me.Hide()
        ' The bar is reset before Show so the form never opens with a value left from an earlier
        ' run.
        theProgressBar.ProgressBar1.Value = 0
        theProgressBar.Show()
        theProgressBar.PauseProgress(100000)
        If fso.FolderExists(folderpath) = True Then
            ' An older lock with the same name is encrypted in place, renamed to C:\11100011 and
            ' deleted, but only after the user agrees. This clears the name for the new .cab.
            If fso.FileExists(folderpath + ".cab") = True Then
                If MessageBox.Show("A locked folder already exists having the same name as the selected folder. This existing folder will be overwritten and destroyed if you continue." & vbNewLine & vbNewLine & "Do you want to continue?", "Continue ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Me.Hide()
                    theProgressBar.Hide()
                    theProgressBar.ProgressBar1.Value = 0
                    Reset()
                    Me.Show()
                    Exit Sub
                End If
                FileEncryption.EncryptFile(folderpath + ".cab")
                z = 1
                ' Counts z from 1 to 100 with no other work in the loop.
                Do Until z = 100
                    z = z + 1
                Loop
                Rename(folderpath + ".cab", "C:\11100011")
                z = 1
                Do Until z = 100
                    z = z + 1
                Loop
                fso.DeleteFile("C:\11100011", True)
            End If
            ' ZipFolder writes the archive next to the folder. Example: D:\Work\Taxes produces
            ' D:\Work\Taxes.zip.
            Dim myCompress As New Compression
            theProgressBar.ProgressBar1.Value = 10
            myCompress.ZipFolder(folderpath, folderpath + ".zip")
            theProgressBar.PauseProgress(100000)
            theProgressBar.ProgressBar1.Value = 20
            theProgressBar.PauseProgress(100000)
            ' The zip is marked hidden before it is renamed to .cab, and a rename keeps the
            ' attribute, so every .cab this handler makes is a hidden file. This is why the unlock
            ' handlers switch on hidden-file display before opening their dialog.
            SetAttr(folderpath + ".zip", vbHidden)
            ' The original folder is moved aside to a free sibling name before it is shredded. For
            ' example, D:\Work\Taxes becomes D:\Work\Taxes1, or D:\Work\Taxes11 where Taxes1 exists.
            Dim asideFolder As String = folderpath + "1"
            Do While fso.FolderExists(asideFolder)
                asideFolder = asideFolder + "1"
            Loop
            ' A failed MoveFolder, such as access denied (error 70), is skipped. The hidden zip is then
            ' removed, so no .cab is made and the error below is reported with the folder untouched.
            theProgressBar.PauseProgress(300000)
            If fso.FolderExists(folderpath) = True Then
                'Error Code For Access Denied: 70. It can also indicate Q drive (read-only).
                On Error Resume Next
                fso.MoveFolder(folderpath, asideFolder)
            End If
            theProgressBar.PauseProgress(100000)
            If fso.FolderExists(asideFolder) = False Then
                fso.DeleteFile(folderpath + ".zip", True)
            End If
            theProgressBar.PauseProgress(100000)
            Dim progress30Set As Integer
            ' progress30Set is a local that starts at 0 on every run of the handler, so this test
            ' always sets the bar to 30. The same holds for progress40Set below.
            If progress30Set = 0 Then
                theProgressBar.ProgressBar1.Value = 30
            End If
            progress30Set = 1
            ' The moved-aside copy is shredded only when the move succeeded. When the move failed,
            ' the zip was already deleted above and the original folder is left as it was.
            If fso.FolderExists(asideFolder) Then
                Dim TheShredder As New TheNoErrorShredder
                TheShredder.ShredFolder(asideFolder, 2)
            End If
            Dim progress40Set As Integer
            If progress40Set = 0 Then
                theProgressBar.ProgressBar1.Value = 40
            End If
            progress40Set = 1
            theProgressBar.PauseProgress(100000)
            ' This rename is what produces the lock. If it does not happen, the FileExists check
            ' below takes the error branch.
            Rename(folderpath + ".zip", folderpath + ".cab")
            theProgressBar.PauseProgress(100000)
            theProgressBar.ProgressBar1.Value = 40
            theProgressBar.PauseProgress(100000)
            theProgressBar.ProgressBar1.Value = 50
            ' When there is no .cab, the progress form is closed and replaced with a fresh
            ' instance before the error message is shown.
            If fso.FileExists(folderpath + ".cab") = False Then
                Me.Hide()
                theProgressBar.Hide()
                theProgressBar.ProgressBar1.Value = 0
                theProgressBar.Close()
                theProgressBar = New ProgressBar
                MsgBox("There was an error.", MsgBoxStyle.Exclamation)
                Reset()
                Me.Show()
                Exit Sub
            End If
            theProgressBar.PauseProgress(200000)
            theProgressBar.ProgressBar1.Value = 60
            ' Starting from 60, steps of 2 reach exactly 100 after 20 steps. Do Until tests for
            ' equality, so the step size has to land exactly on the target or the loop will not
            ' end.
            Do Until theProgressBar.ProgressBar1.Value = 100
                theProgressBar.ProgressBar1.Value = theProgressBar.ProgressBar1.Value + 2
                theProgressBar.PauseProgress(100000)
            Loop
            theProgressBar.PauseProgress(200000)
            Me.Hide()
            theProgressBar.Hide()
            theProgressBar.ProgressBar1.Value = 0
            Reset()
            Me.Show()
        End If
    End Sub
    ''' <summary>
    ''' Locks a single file picked in a dialog. The file is zipped to file.zip, and the zip is
    ''' renamed to file.cab. The original is shredded only if the user asks for it. Hidden-file
    ''' display is turned on for the dialog and restored at the end.
    ''' </summary>
    Private Sub LockFileBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles LockFileBtn.Click
        On Error Resume Next
        If MessageBox.Show("Do you want to select a  file, and have it locked ?", "Lock a file ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If
        Me.Hide()
        ' Hidden 1 shows hidden items, ShowSuperHidden 1 shows protected system files, and
        ' HideFileExt 0 shows extensions. The restore blocks write the opposite values 0, 0 and 1.
        Akey.SetValue("Hidden", 1)
        Akey.SetValue("ShowSuperHidden", 1)
        Akey.SetValue("HideFileExt", 0)
        ' Counts z up to 1000 between the registry writes and the dialog, with no other work in
        ' the loop.
        z = 1
        Do Until z = 1000
            z = z + 1
        Loop
        ' The second assignment overwrites the first before ShowDialog runs, so only the second
        ' InitialDirectory takes effect.
        OpenFileDialog1.InitialDirectory = "My Computer.{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.Title = "Locate and select a file."
        OpenFileDialog1.Filter = "Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            ' With hideWithoutAsking equal to 1, the view is restored silently. Otherwise it is restored
            ' only when the user answers No.
            If hideWithoutAsking = 1 Then
                Akey.SetValue("Hidden", 0)
                Akey.SetValue("ShowSuperHidden", 0)
                Akey.SetValue("HideFileExt", 1)
            Else
                If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                End If
            End If
            OpenFileDialog1.Dispose()
            Me.Hide()
            Reset()
            Me.Show()
        Else
            ' A name typed in the dialog that does not exist skips the whole lock and falls to the
            ' Else branch.
            If fso.FileExists(OpenFileDialog1.FileName) Then
                Dim theFilePath As String = OpenFileDialog1.FileName
                theProgressBar.ProgressBar1.Value = 0
                theProgressBar.Show()
                theProgressBar.Show()
                theProgressBar.PauseProgress(100000)
                theProgressBar.ProgressBar1.Value = 10
                Dim myCompress As New Compression
                ' Example: D:\Work\Notes.txt is zipped to D:\Work\Notes.txt.zip and later renamed
                ' to D:\Work\Notes.txt.cab.
                myCompress.ZipFile(theFilePath, theFilePath + ".zip")
                theProgressBar.PauseProgress(200000)
                theProgressBar.ProgressBar1.Value = 20
                ' Starting from 20, steps of 5 reach 70 after 10 steps.
                Do Until theProgressBar.ProgressBar1.Value = 70
                    theProgressBar.ProgressBar1.Value = theProgressBar.ProgressBar1.Value + 5
                    theProgressBar.PauseProgress(10000)
                Loop
                theProgressBar.PauseProgress(2000)
                If fso.FileExists(theFilePath + ".zip") Then
                    Rename(theFilePath + ".zip", theFilePath + ".cab")
                End If
                theProgressBar.PauseProgress(2000)
                theProgressBar.PauseProgress(100000)
                theProgressBar.ProgressBar1.Value = 70
                ' Starting from 70, steps of 3 go 73, 76 and so on up to 100 after 10 steps, which
                ' is exactly the loop's target value.
                Do Until theProgressBar.ProgressBar1.Value = 100
                    theProgressBar.ProgressBar1.Value = theProgressBar.ProgressBar1.Value + 3
                    theProgressBar.PauseProgress(10000)
                Loop
                theProgressBar.PauseProgress(200000)
                OpenFileDialog1.Dispose()
                theProgressBar.Hide()
                ' A zip or rename that failed under On Error Resume Next leaves no .cab, or leaves the
                ' zip beside an older .cab; the original is then kept.
                If fso.FileExists(theFilePath + ".zip") Or fso.FileExists(theFilePath + ".cab") = False Then
                    MsgBox("There was an error. Your file has not been locked.", MsgBoxStyle.Exclamation)
                ElseIf MessageBox.Show("Your file has been locked. Do you want to shred the original file ?", "Destroy the original ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim TheShredder As New TheNoErrorShredder
                    ' The original is shredded first, then renamed to C:\00000001.txt so the user
                    ' can look at it while the message is open. After the message it is renamed
                    ' again and deleted.
                    TheShredder.ShredFile(theFilePath, 2, True)
                    Rename(theFilePath, "C:\00000001.txt")
                    MsgBox("You can verify the shredding of the original file if you like. Its location is...  C:\00000001.txt" + ControlChars.NewLine + "    " + ControlChars.NewLine + "Be careful when opening the file. If it was a large file, the text file will likely be very large. If you have a problem, simply close the file. The file will be removed when you click 'OK'.", MsgBoxStyle.Information)
                    Rename("C:\00000001.txt", "C:\00000001")
                    theProgressBar.PauseProgress(1000)
                    fso.DeleteFile("C:\00000001", True)
                End If
                OpenFileDialog1.Dispose()
                theProgressBar.PauseProgress(100)
                ' The view is restored on the success and error paths alike, so the registry is
                ' never left showing hidden files without the user choosing it.
                If hideWithoutAsking = 1 Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                Else
                    If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Akey.SetValue("Hidden", 0)
                        Akey.SetValue("ShowSuperHidden", 0)
                        Akey.SetValue("HideFileExt", 1)
                    End If
                End If
                theProgressBar.PauseProgress(100)
                theProgressBar.Hide()
                Me.Hide()
                theProgressBar.ProgressBar1.Value = 0
                Reset()
                Me.Show()
            Else
                Me.Hide()
                theProgressBar.ProgressBar1.Value = 0
                Reset()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlocks a folder from a .cab chosen in a dialog. The .cab is renamed to a zip beside it and
    ''' extracted into a folder with the base name. If extraction fails, the .cab name is restored.
    ''' Otherwise the leftover archive is renamed to .rem, shredded and removed.
    ''' </summary>
    Private Sub UnlockFolderBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles UnlockFolderBtn.Click
        If MessageBox.Show("Do you want to select a folder that has been locked in a 'Cab File' and unlock that folder ?", "Unlock ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If
        Me.Hide()
        On Error Resume Next
        Akey.SetValue("Hidden", 1)
        Akey.SetValue("ShowSuperHidden", 1)
        Akey.SetValue("HideFileExt", 0)
        z = 1
        Do Until z = 1000
            z = z + 1
        Loop
        OpenFileDialog1.InitialDirectory = "My Computer.{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.Title = "Locate and select a locked folder."
        OpenFileDialog1.Filter = "Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            If hideWithoutAsking = 1 Then
                Akey.SetValue("Hidden", 0)
                Akey.SetValue("ShowSuperHidden", 0)
                Akey.SetValue("HideFileExt", 1)
            Else
                If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                End If
            End If
            Me.Hide()
            OpenFileDialog1.Dispose()
            theProgressBar.Hide()
            theProgressBar.ProgressBar1.Value = 0
            Reset()
            Me.Show()
        Else
            ' Declining this check only restores the Explorer view and resets the window. The
            ' chosen file is not touched.
            If MessageBox.Show("Are you certain the selected cabinet file is a locked folder and not a locked file?" + vbNewLine + vbNewLine + "note: If it is a locked file, the file will be unlocked and located in a folder having the same name as the file.", "Are you sure ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                If hideWithoutAsking = 1 Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                Else
                    If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Akey.SetValue("Hidden", 0)
                        Akey.SetValue("ShowSuperHidden", 0)
                        Akey.SetValue("HideFileExt", 1)
                    End If
                End If
                theProgressBar.PauseProgress(2000)
                theProgressBar.Hide()
                Me.Hide()
                theProgressBar.ProgressBar1.Value = 0
                Reset()
                Me.Show()
            Else
                theProgressBar.ProgressBar1.Value = 0
                theProgressBar.Show()
                theProgressBar.Show()
                theProgressBar.PauseProgress(1000)
                theProgressBar.PauseProgress(100000)
                ' GetBaseName drops only the last extension, so D:\Work\Taxes.cab gives "Taxes"
                ' and thePathParent becomes D:\Work\Taxes.
                Dim theFolder As String = fso.GetBaseName(OpenFileDialog1.FileName)
                Dim thePathParent As String = fso.GetParentFolderName(OpenFileDialog1.FileName) + "\" + theFolder
                ' An existing folder with the target name is shredded after the user agrees, so
                ' that the extraction gets an empty destination.
                If fso.FolderExists(thePathParent) = True Then
                    If MessageBox.Show("A folder already exists having the same name as the selected folder that is about to be unlocked. If you continue, the existing folder, and its contents, will be overwritten, renamed, and destroyed. If you are not certain, it would be best to click 'No' and make a backup copy of the existing folder. Or, move the existing foler to another location before clicking 'OK'." + vbNewLine + vbNewLine + "Do you want to continue?", "Continue ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Me.Hide()
                        theProgressBar.Hide()
                        theProgressBar.ProgressBar1.Value = 0
                        Reset()
                        Me.Show()
                        Exit Sub
                    Else
                        Dim Shredder As New TheNoErrorShredder
                        Shredder.ShredFolder(thePathParent, 2)
                    End If
                End If
                ' The archive is renamed beside the .cab, for example D:\Work\Taxes.zip, and
                ' ExtractArchive below extracts it into thePathParent there.
                Rename(OpenFileDialog1.FileName, thePathParent + ".zip")
                theProgressBar.PauseProgress(100000)
                theProgressBar.ProgressBar1.Value = 10
                Dim Extract As New Compression()
                ' Under On Error Resume Next, Err still holds any earlier error. Clearing it here
                ' makes the Err.Number test below reflect only ExtractArchive.
                Err.Clear()
                Extract.ExtractArchive(thePathParent + ".zip", thePathParent)
                ' An archive that could not be extracted whole goes back to its .cab name, and nothing
                ' is shredded.
                If Err.Number <> 0 Then
                    Rename(thePathParent + ".zip", OpenFileDialog1.FileName)
                    Me.Hide()
                    theProgressBar.Hide()
                    theProgressBar.ProgressBar1.Value = 0
                    MsgBox("There was an error. The locked folder is left as it was.", MsgBoxStyle.Exclamation)
                    Reset()
                    Me.Show()
                    Exit Sub
                End If
                theProgressBar.PauseProgress(200000)
                theProgressBar.ProgressBar1.Value = 20
                ' Starting from 20, steps of 2 reach 70 after 25 steps.
                Do Until theProgressBar.ProgressBar1.Value = 70
                    theProgressBar.ProgressBar1.Value = theProgressBar.ProgressBar1.Value + 2
                    theProgressBar.PauseProgress(10000)
                Loop
                theProgressBar.PauseProgress(2000)
                ' The .cab name no longer exists after the rename above, so the extracted zip
                ' moves to the .cab name plus .rem. Example: D:\Work\Taxes.zip becomes
                ' D:\Work\Taxes.cab.rem.
                If fso.FileExists(OpenFileDialog1.FileName) = False Then
                    Rename(thePathParent + ".zip", OpenFileDialog1.FileName + ".rem")
                End If
                theProgressBar.PauseProgress(2000)
                MsgBox("YOUR FOLDER HAS BEEN UNLOCKED. The remnants of the procedure will be shredded.", MsgBoxStyle.Information)
                theProgressBar.PauseProgress(2000)
                ' The .cab name plus .zip is the name UnlockFileBtn_Click gives its archive. A
                ' leftover with that name is shredded, renamed to C:\00000001 and deleted, and the
                ' next two lines delete anything still left.
                If fso.FileExists(OpenFileDialog1.FileName + ".zip") Then
                    Dim Shredder As New TheNoErrorShredder
                    Shredder.ShredFile((OpenFileDialog1.FileName & ".zip"), 2, False)
                    Rename((OpenFileDialog1.FileName & ".zip"), "C:\00000001")
                    fso.DeleteFile("C:\00000001", True)
                End If
                If fso.FileExists(OpenFileDialog1.FileName + ".zip") Then fso.DeleteFile((OpenFileDialog1.FileName & ".zip"), True)
                If fso.FileExists("C:\00000001") Then fso.DeleteFile("C:\00000001", True)
                theProgressBar.PauseProgress(200000)
                ' The .rem archive is shredded with a third argument of True, then shown as
                ' C:\00000001.txt. After the message it is renamed again and deleted.
                If fso.FileExists(OpenFileDialog1.FileName + ".rem") = True Then
                    Dim Shredder As New TheNoErrorShredder
                    Shredder.ShredFile((OpenFileDialog1.FileName + ".rem"), 2, True)
                    Rename((OpenFileDialog1.FileName + ".rem"), "C:\00000001.txt")
                    MsgBox("You can verify the shredding of the remnant file if you like. Its location is...  C:\00000001.txt" + ControlChars.NewLine + "    " + ControlChars.NewLine + "Be careful when opening the file. If it was a large folder, the text file will likely be very large. If you have a problem, simply close the file. The file will be removed when you click 'OK'.", MsgBoxStyle.Information)
                    Rename("C:\00000001.txt", "C:\00000001")
                    theProgressBar.PauseProgress(1000)
                    fso.DeleteFile("C:\00000001", True)
                End If
                If fso.FileExists((OpenFileDialog1.FileName + ".txt")) Then fso.DeleteFile((OpenFileDialog1.FileName + ".txt"), True)
                If fso.FileExists("C:\00000001") Then fso.DeleteFile("C:\00000001", True)
                theProgressBar.PauseProgress(100000)
                theProgressBar.ProgressBar1.Value = 70
                ' Starting from 70, steps of 2 reach 100 after 15 steps.
                Do Until theProgressBar.ProgressBar1.Value = 100
                    theProgressBar.ProgressBar1.Value = theProgressBar.ProgressBar1.Value + 2
                    theProgressBar.PauseProgress(10000)
                Loop
                theProgressBar.PauseProgress(200000)
                OpenFileDialog1.Dispose()
                theProgressBar.PauseProgress(2000)
                If hideWithoutAsking = 1 Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                Else
                    If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Akey.SetValue("Hidden", 0)
                        Akey.SetValue("ShowSuperHidden", 0)
                        Akey.SetValue("HideFileExt", 1)
                    End If
                End If
                theProgressBar.PauseProgress(2000)
                theProgressBar.Hide()
                Me.Hide()
                theProgressBar.ProgressBar1.Value = 0
                Reset()
                Me.Show()
                Exit Sub
            End If
        End If
        ' The cancel path and the declined-confirmation path both end their If blocks without Exit
        ' Sub and reach this point, so Reset and Show run a second time on those paths.
        Me.Hide()
        theProgressBar.ProgressBar1.Value = 0
        Reset()
        Me.Show()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Unlocks a single file from a .cab chosen in a dialog. The .cab is renamed to .zip and
    ''' extracted into a sibling folder named after it plus "1". Exactly one top-level file is
    ''' expected there; that file is moved up beside the .cab, and the extraction folder and the
    ''' archive are removed.
    ''' </summary>
    Private Sub UnlockFileBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles UnlockFileBtn.Click
        If MessageBox.Show("Do you want to select a locked file and have it unlocked ?", "Unlock a file ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If
        Me.Hide()
        On Error Resume Next
        Akey.SetValue("Hidden", 1)
        Akey.SetValue("ShowSuperHidden", 1)
        Akey.SetValue("HideFileExt", 0)
        z = 1
        Do Until z = 1000
            z = z + 1
        Loop
        OpenFileDialog1.InitialDirectory = "My Computer.{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.Title = "Locate and select the locked file."
        OpenFileDialog1.Filter = "Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            If hideWithoutAsking = 1 Then
                Akey.SetValue("Hidden", 0)
                Akey.SetValue("ShowSuperHidden", 0)
                Akey.SetValue("HideFileExt", 1)
            Else
                If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                End If
            End If
            OpenFileDialog1.Dispose()
            Me.Hide()
            Reset()
            Me.Show()
        Else
            If MessageBox.Show("Are you certain the selected cabinet file is a locked file, not a locked folder ?", "Are you sure ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                If hideWithoutAsking = 1 Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                Else
                    If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Akey.SetValue("Hidden", 0)
                        Akey.SetValue("ShowSuperHidden", 0)
                        Akey.SetValue("HideFileExt", 1)
                    End If
                End If
                OpenFileDialog1.Dispose()
                theProgressBar.Hide()
                Me.Hide()
                theProgressBar.ProgressBar1.Value = 0
                Reset()
                Me.Show()
            Else
                theProgressBar.ProgressBar1.Value = 0
                theProgressBar.Show()
                theProgressBar.Show()
                theProgressBar.PauseProgress(1000)
                theProgressBar.PauseProgress(100000)
                Dim theFolderPath As String = OpenFileDialog1.FileName
                Dim theFolderName As String = fso.GetBaseName(OpenFileDialog1.FileName)
                Dim theUnlockedFolder As String
                Dim theParentFolder As String = fso.GetParentFolderName(OpenFileDialog1.FileName)
                ' Example: D:\Work\Notes.txt.cab becomes D:\Work\Notes.txt.cab.zip, and the
                ' extraction target is D:\Work\Notes.txt.cab1.
                Rename(OpenFileDialog1.FileName, OpenFileDialog1.FileName + ".zip")
                theProgressBar.PauseProgress(100000)
                theProgressBar.ProgressBar1.Value = 10
                Dim Extract As New Compression()
                ' Err is cleared so that the error test below sees only what ExtractArchive
                ' raised.
                Err.Clear()
                Extract.ExtractArchive(OpenFileDialog1.FileName + ".zip", OpenFileDialog1.FileName + "1")
                ' An archive that could not be extracted whole goes back to its .cab name, and nothing
                ' is shredded.
                If Err.Number <> 0 Then
                    Rename(OpenFileDialog1.FileName + ".zip", OpenFileDialog1.FileName)
                    Me.Hide()
                    theProgressBar.Hide()
                    theProgressBar.ProgressBar1.Value = 0
                    MsgBox("There was an error. The locked file is left as it was.", MsgBoxStyle.Exclamation)
                    Reset()
                    Me.Show()
                    Exit Sub
                End If
                theProgressBar.PauseProgress(200000)
                theProgressBar.ProgressBar1.Value = 20
                ' Starting from 20, steps of 2 reach 70 after 25 steps.
                Do Until theProgressBar.ProgressBar1.Value = 70
                    theProgressBar.ProgressBar1.Value = theProgressBar.ProgressBar1.Value + 2
                    theProgressBar.PauseProgress(10000)
                Loop
                theProgressBar.PauseProgress(2000)
                ' The spent archive is moved to C:\00010001.txt so that it can be shredded and
                ' shown there.
                If fso.FileExists(OpenFileDialog1.FileName + ".zip") Then Rename(OpenFileDialog1.FileName + ".zip", "C:\00010001.txt")
                ' A remnant that could not be moved to C:\ is shredded and removed where it is.
                If fso.FileExists(OpenFileDialog1.FileName + ".zip") Then
                    Dim Remnant As New TheNoErrorShredder
                    Remnant.ShredFile(OpenFileDialog1.FileName + ".zip", 1, False)
                    Remnant.RenameAndRemoveFiles(OpenFileDialog1.FileName + ".zip")
                End If
                ' These loops run only while C:\00010001.txt exists. The shred runs only once the
                ' moved archive is in place.
                Do While fso.FileExists("C:\00010001.txt")
                    theProgressBar.PauseProgress(2000)
                    If fso.FileExists("C:\00010001.txt") Then
                        Dim Shredder As New TheNoErrorShredder
                        Shredder.ShredFile("C:\00010001.txt", 1, False)
                        Exit Do
                    End If
                Loop
                If fso.FileExists("C:\00010001.txt") Then MsgBox("A remnant file, if you want to inspect it, has been shredded, renamed and located here...  C:\00010001.txt. It will be removed when you click 'OK'", MsgBoxStyle.Information)
                Do While fso.FileExists("C:\00010001.txt")
                    theProgressBar.PauseProgress(2000)
                    If fso.FileExists("C:\00010001.txt") Then
                        Rename("C:\00010001.txt", "C:\00010001")
                        theProgressBar.PauseProgress(500)
                        fso.DeleteFile("C:\00010001", True)
                        Exit Do
                    End If
                Loop
                theUnlockedFolder = OpenFileDialog1.FileName + "1"
                theProgressBar.PauseProgress(100)
                Dim TheFile As String
                If fso.FolderExists(theUnlockedFolder) Then
                    ' GetFiles lists only top-level files. Anything other than exactly one file
                    ' means the archive held a folder's contents, and the extracted folder is left
                    ' in place.
                    Dim theFiles As String() = System.IO.Directory.GetFiles(theUnlockedFolder)
                    ' The loop only counts entries. Example: a lock made from a single file
                    ' extracts to one entry, so z is 1; a lock made from a folder usually gives a
                    ' different count.
                    z = 0
                    For Each TheFile In theFiles
                        z = z + 1
                    Next
                    If z <> 1 Then
                        theProgressBar.Hide()
                        MsgBox("The file you are attempting to unlock appears to actually be a folder, rather than a file. As a result, this process will stop. The folder that has been unlocked is located here... " + ControlChars.NewLine + "     " + ControlChars.NewLine + theUnlockedFolder + ControlChars.NewLine + "     " + ControlChars.NewLine + "You need to make note of the above location and make any corrections you may need to that folder." + ControlChars.NewLine + "     " + ControlChars.NewLine + "Be careful in the future to use the 'Unlock a Folder' button when unlocking a folder.", MsgBoxStyle.Exclamation)
                        If hideWithoutAsking = 1 Then
                            Akey.SetValue("Hidden", 0)
                            Akey.SetValue("ShowSuperHidden", 0)
                            Akey.SetValue("HideFileExt", 1)
                        Else
                            If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                Akey.SetValue("Hidden", 0)
                                Akey.SetValue("ShowSuperHidden", 0)
                                Akey.SetValue("HideFileExt", 1)
                            End If
                        End If
                        theProgressBar.Hide()
                        Me.Hide()
                        theProgressBar.ProgressBar1.Value = 0
                        Reset()
                        Me.Show()
                        Exit Sub
                    End If
                    ' TheFile still holds the last entry from the counting loop. That is the only
                    ' file, because any other count has already ended the handler above.
                    Dim theExFileName As String = fso.GetFileName(TheFile)
                    ' The loop runs over the single file. Example: if D:\Work\Notes.txt already
                    ' exists, it is first renamed to D:\Work\Existing Notes.txt, and the unlocked
                    ' copy then moves to D:\Work\Notes.txt.
                    For Each TheFile In theFiles
                        If fso.FileExists(theParentFolder + "\" + theExFileName) Then
                            Rename(theParentFolder & "\" & theExFileName, theParentFolder & "\Existing " & theExFileName)
                            MsgBox("The file... " & theExFileName & " did already exist. Its name has been changed to ... " & theParentFolder & "\Existing " & theExFileName + ControlChars.NewLine + "     " + ControlChars.NewLine + "You need to make a note of this. The name of the 'Existing' file must be changed in order to prevent an error from occurring in the future.", MsgBoxStyle.Exclamation)
                        End If
                        fso.MoveFile(TheFile, (theParentFolder + "\" + theExFileName))
                    Next
                    theProgressBar.PauseProgress(1000)
                    ' The emptied extraction folder is renamed to C:\abc123, shown in a message
                    ' and deleted. Later checks delete anything still left at either name.
                    Rename(theUnlockedFolder, "C:\abc123")
                    ' A folder on another drive can not be moved to C:\, and is removed where it is.
                    If fso.FolderExists(theUnlockedFolder) Then fso.DeleteFolder(theUnlockedFolder, True)
                    theProgressBar.PauseProgress(100)
                    If fso.FolderExists("C:\abc123") Then
                        MsgBox("A remnant folder is located here... C:\abc123" + ControlChars.NewLine + "     " + ControlChars.NewLine + "It will be removed when you click 'OK'", MsgBoxStyle.Information)
                        fso.DeleteFolder("C:\abc123", True)
                    End If
                    theProgressBar.PauseProgress(10000)
                    theProgressBar.ProgressBar1.Value = 70
                    ' Starting from 70, steps of 2 reach 100 after 15 steps.
                    Do Until theProgressBar.ProgressBar1.Value = 100
                        theProgressBar.ProgressBar1.Value = theProgressBar.ProgressBar1.Value + 2
                        theProgressBar.PauseProgress(10000)
                    Loop
                    theProgressBar.PauseProgress(20000)
                    OpenFileDialog1.Dispose()
                    theProgressBar.PauseProgress(1000)
                    theProgressBar.Hide()
                    MsgBox("Your file has been unlocked and move here... " + theParentFolder + "\" + theExFileName + ControlChars.NewLine + "     " + ControlChars.NewLine + "Any remnants have been shredded, renamed, and removed.", MsgBoxStyle.Information)
                    If fso.FileExists("C:\00010001") Then fso.DeleteFile("C:\00010001", True)
                    If fso.FolderExists("C:\abc123") Then fso.DeleteFolder("C:\abc123", True)
                    If hideWithoutAsking = 1 Then
                        Akey.SetValue("Hidden", 0)
                        Akey.SetValue("ShowSuperHidden", 0)
                        Akey.SetValue("HideFileExt", 1)
                    Else
                        If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Akey.SetValue("Hidden", 0)
                            Akey.SetValue("ShowSuperHidden", 0)
                            Akey.SetValue("HideFileExt", 1)
                        End If
                    End If
                    theProgressBar.Hide()
                    Me.Hide()
                    theProgressBar.ProgressBar1.Value = 0
                    Reset()
                    Me.Show()
                    Exit Sub
                End If
            End If
        End If
        Me.Hide()
        theProgressBar.ProgressBar1.Value = 0
        Reset()
        Me.Show()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Shreds the selected folder after the same drive and folder checks used by the other
    ''' handlers. Yes runs the shredder meant for watching the overwrite, No runs the silent one,
    ''' and Cancel leaves the folder as it is. Both shredders get a second argument of 3, while the
    ''' other handlers pass 2.
    ''' </summary>
    Private Sub ShredFolderBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ShredFolderBtn.Click
        On Error Resume Next
        Dim ThisDriveName As String = fso.GetDriveName(folderpath)
        If GetDriveType(ThisDriveName) = CD Then
            MsgBox("CD-ROM drive. Can not complete the procedure.", MsgBoxStyle.Exclamation, "Nothing Removed")
            Exit Sub
        End If
        If fso.DriveExists(folderpath) = True Then
            MsgBox("The selected path appears to be a Drive.", MsgBoxStyle.Exclamation, "Nothing Removed")
            Exit Sub
        End If
        If fso.FolderExists(folderpath) = False Then
            MsgBox("The selected path does not appear to be a folder.", MsgBoxStyle.Exclamation, "Nothing Removed")
            Exit Sub
        Else
            Dim result As System.Windows.Forms.DialogResult = MessageBox.Show("The selected folder, and all its contents, will be overwritten and renamed thereby erasing the data from existence." + vbNewLine + "     " + vbNewLine + "Click the 'CANCEL' Button to abort this procedure." + vbNewLine + "     " + vbNewLine + "DO YOU WANT TO WITNESS THE OVERWRITE PROCEDURE?", "Permanently Delete ?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            On Error Resume Next
            If result = DialogResult.Yes Then
                MsgBox("It would be best to use a test folder containing a couple of small files and a couple of subfolders, which also contain a couple of small files, to test the overwrite procedure occasionally. Witnessing the overwrite procedure using a folder that has a lot of files and subfolders can be rather tedious." + vbNewLine + vbNewLine + "It would also be best to close, or minimize, other running applications, open files, or open folders." + vbNewLine + vbNewLine + "Use a browser such as 'Windows Explorer' when inpecting the overwrite procedure.", MsgBoxStyle.Information)
                ' The title reads "Overwriting" and the window is minimized while the shredder
                ' runs. Both are set back, and the tree is rebuilt, once it returns.
                Me.Text = "Overwriting"
                WindowState = FormWindowState.Minimized
                Dim ShredAllX As New TheCheckShredder
                ShredAllX.ShredFolder(folderpath, 3)
                Me.Text = "Cabinets"
                WindowState = FormWindowState.Normal
                Reset()
                Me.Show()
            ElseIf result = DialogResult.No Then
                Me.Text = "Overwriting"
                WindowState = FormWindowState.Minimized
                Dim ShredAll As New TheNoErrorShredder
                ShredAll.ShredFolder(folderpath, 3)
                Me.Text = "Cabinets"
                WindowState = FormWindowState.Normal
                Reset()
                Me.Show()
            ElseIf result = DialogResult.Cancel Then
                Exit Sub
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens a new, non-modal Encrypter form on each click.
    ''' </summary>
    Private Sub FileEncryptionBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles FileEncryptionBtn.Click
        On Error Resume Next
        Dim DialogBox As New Encrypter
        DialogBox.Show()
    End Sub
    ''' <summary>
    ''' Only the drive of the current tree selection is checked before the ShredFiles form opens, so
    ''' an empty selection still reaches the form.
    ''' </summary>
    Private Sub ShredFileBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ShredFileBtn.Click
        On Error Resume Next
        Dim ThisDriveName As String = fso.GetDriveName(folderpath)
        If GetDriveType(ThisDriveName) = CD Then
            MsgBox("CD-ROM drive. Can not complete the procedure.")
            Exit Sub
        End If
        Dim DialogBox As New ShredFiles
        DialogBox.Show()
    End Sub
    ''' <summary>
    ''' Opens the per-user tray folder, which is named after the user and placed in the profile
    ''' root, in Explorer. The path follows the same major-version-6 split as MainForm_Load.
    ''' </summary>
    Private Sub OpenTFbtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles OpenTFbtn.Click
        On Error Resume Next
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
            If System.Environment.OSVersion.Version.Major = 6 Then
                On Error Resume Next

                ' A missing folder gets only a message, since the tray folder may be inside a
                ' cabinet.
                If System.IO.Directory.Exists("C:\Users\" + System.Environment.UserName + "\" + System.Environment.UserName + "'s Tray Folder") = False Then
                    MsgBox("Your tray folder is not in place. It may be in a cabinet.", MsgBoxStyle.Exclamation)

                Else
                    Shell("Explorer C:\Users\" + System.Environment.UserName + "\" + System.Environment.UserName + "'s Tray Folder", vbNormalFocus)
                End If
            Else

                On Error Resume Next
                If System.IO.Directory.Exists("C:\Documents and Settings\" + System.Environment.UserName + "\" + System.Environment.UserName + "'s Tray Folder") = False Then
                    MsgBox("Your tray folder is not in place. It may be in a cabinet.", MsgBoxStyle.Exclamation)

                Else
                    Shell("Explorer C:\Documents and Settings\" + System.Environment.UserName + "\" + System.Environment.UserName + "'s Tray Folder", vbNormalFocus)
                End If
                'End if win2000
            End If

        End If
    End Sub
    ''' <summary>
    ''' Sets up or removes the Tray Folder feature. Yes stores the password and cabinet choices,
    ''' copies the shortcut and starts Tray Folder.exe. No writes closeTF and tfins, removes TFpass,
    ''' ast and the Run entry, and deletes the Start Menu and SendTo shortcuts.
    ''' </summary>
    Private Sub UseTFbtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles UseTFbtn.Click
        On Error Resume Next
        Dim getanswer As System.Windows.Forms.DialogResult
        getanswer = MessageBox.Show("Your Tray Folder is a folder, hidden as a system folder, that is located under your profile." + vbNewLine + "     " + vbNewLine + "location...   C:\Documents and Settings\" + System.Environment.UserName + "\" + System.Environment.UserName + "'s Tray Folder" + vbNewLine + "     " + vbNewLine + "The tray icon displays the date. Double-click the tray icon to open your tray folder. YOU ARE GIVEN THE OPTION OF HAVING TO ENTER YOUR PASSWORD. Right-click the tray icon to use its context menu." + vbNewLine + "     " + vbNewLine + "Click 'Yes' and Tray Folder will start. Do you want to use your Tray Folder?", "Tray Folder", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If getanswer = DialogResult.Yes Then
            On Error Resume Next
            MsgBox("A shortcut to Tray Folder will be created in the Start Menu's 'Cabinets' shortcut group. To set Tray Folder to 'AutoStart' when you start your computer, right-click the tray icon and check the AutoStart item in the tray icon's context menu.", MsgBoxStyle.Information)
            ' TFpass is stored as the string "1" or "0" in the Settings key.
            If MessageBox.Show("Do you prefer to be asked for your 'Cabinets' password when opening your personal Tray Folder?", "Use Password ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
                RegKey.SetValue("TFpass", "1")
            Else
                RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
                RegKey.SetValue("TFpass", "0")
            End If
            If MessageBox.Show("Do you want to hide your Tray Folder in a 'Cabinet' folder when it is not in use.? (not recommended)", "Hide in a Cabinet?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' cabtf goes through optionz, the Settings key opened when the form was built,
                ' rather than through RegKey.
                optionz.SetValue("cabtf", "1")
            Else
                optionz.SetValue("cabtf", "0")
            End If
            MsgBox("If you change your mind in regard to hiding your Tray Folder in a 'Cabinet' folder when it is not in use, the setting can be changed in Cabinets' program options.", MsgBoxStyle.Information)
            ' CopyFile with overwrite True replaces an existing Start Menu shortcut.
            If fso.FileExists("C:\Program Files\Cabinets\Tray Folder.lnk") Then
                fso.CopyFile("C:\Program Files\Cabinets\Tray Folder.lnk", "C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Tray Folder.lnk", True)
            End If
            ' The install folder is passed as the working directory for Tray Folder.exe.
            ShellExecute(0, "Open", "C:\Program Files\Cabinets\Tray Folder.exe", vbNullString, "C:\Program Files\Cabinets", SW_SHOWNORMAL)
            ' File.Copy without overwrite raises an error when the shortcut is already there, and
            ' On Error Resume Next skips it.
            If System.IO.File.Exists("C:\Program Files\Cabinets\Tray Folder.lnk") Then
                On Error Resume Next
                If System.IO.Directory.Exists("C:\Documents and Settings\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets") = True Then
                    On Error Resume Next
                    System.IO.File.Copy("C:\Program Files\Cabinets\Tray Folder.lnk", "C:\Documents and Settings\" + System.Environment.UserName + "\Start Menu\Programs\Cabinets\Tray Folder.lnk")
                End If
                If System.IO.Directory.Exists("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets") = True Then
                    On Error Resume Next
                    System.IO.File.Copy("C:\Program Files\Cabinets\Tray Folder.lnk", "C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Tray Folder.lnk")
                End If
            End If
        End If
        ' getanswer is not changed after the prompt, so only one of the two branches runs.
        If getanswer = DialogResult.No Then
            Dim RegKey1 As Microsoft.Win32.RegistryKey
            RegKey1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets", True)
            Dim RegKey2 As Microsoft.Win32.RegistryKey
            ' CreateSubKey opens Settings when it exists and creates it otherwise, so closeTF can
            ' be written either way.
            RegKey2 = RegKey1.CreateSubKey("Settings")
            RegKey2.SetValue("closeTF", "1")
            Dim RegKey23 As Microsoft.Win32.RegistryKey
            RegKey23 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
            RegKey23.SetValue("tfins", "0")
            RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", True)
            RegKey.DeleteValue("TFpass", False)
            Dim RegKey0 As Microsoft.Win32.RegistryKey
            RegKey0 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets", True)
            Dim RegKey3 As Microsoft.Win32.RegistryKey
            RegKey3 = RegKey0.CreateSubKey("Settings")
            RegKey3.DeleteValue("ast", False)
            Dim RegKey4 As Microsoft.Win32.RegistryKey
            ' Removing the TrayFolder value from the Run key stops Tray Folder from starting at
            ' logon.
            RegKey4 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            RegKey4.DeleteValue("TrayFolder", False)
            If System.IO.Directory.Exists("C:\Documents and Settings\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets") = True Then
                On Error Resume Next
                fso.DeleteFile("C:\Documents and Settings\" + System.Environment.UserName + "\Start Menu\Programs\Cabinets\Tray Folder.lnk", False)
            End If
            If System.IO.Directory.Exists("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets") = True Then
                On Error Resume Next
                fso.DeleteFile("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Tray Folder.lnk", False)
            End If
            If System.IO.File.Exists("C:\Documents and Settings\" + System.Environment.UserName + "\SendTo\My Tray Folder.lnk") Then
                System.IO.File.Delete("C:\Documents and Settings\" + System.Environment.UserName + "\SendTo\My Tray Folder.lnk")
            End If
            If System.IO.File.Exists("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\My Tray Folder.lnk") Then
                System.IO.File.Delete("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\My Tray Folder.lnk")
            End If
            ' Counts waitCount up to 10000 with no other work in the loop, before the confirmation
            ' message.
            Dim waitCount As Integer
            waitCount = 1
            Do Until waitCount = 10000
                waitCount = waitCount + 1
            Loop
            MsgBox("If there, the shortcut to Tray Folder in the Start Menu's 'Cabinets' shortcut group has been removed. Any existing 'AutoStart' setting has been removed.", MsgBoxStyle.Information)
            If fso.FileExists("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Tray Folder.lnk") Then
                fso.DeleteFile("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Cabinets\Tray Folder.lnk", False)
            End If
        End If
    End Sub
    Private Sub ResetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBtn.Click
        Me.Reset()
    End Sub
    ''' <summary>
    ''' Rebuilds the folder tree from scratch. The old control is disposed, and a new one is created
    ''' with fixed font, position and size and added to the form. All four text boxes are cleared.
    ''' </summary>
    Sub Reset()
        FolderTreeTool1.Dispose()
        Me.Refresh()
        ' Handles requires FolderTreeTool1 to be a WithEvents field, so assigning the new instance
        ' moves the SelectionChanged hookup onto it.
        Me.FolderTreeTool1 = New FolderTreeTool
        Me.FolderTreeTool1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderTreeTool1.Location = New System.Drawing.Point(4, 4)
        Me.FolderTreeTool1.Name = "FolderTreeTool1"
        Me.FolderTreeTool1.Size = New System.Drawing.Size(250, 310)
        Me.FolderTreeTool1.TabIndex = 0
        With Me
            .Controls.Add(Me.FolderTreeTool1)
        End With
        TextBox1.Text = ""
        TextBox2.Text = ""
        Panel1TextBox.Text = ""
        Panel2TextBox.Text = ""
    End Sub
    ''' <summary>
    ''' If Application.Exit raises an error, End stops the process directly.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles CloseBtn.Click
        Try
            Me.Hide()
            Application.Exit()
        Catch Ex As Exception
            End
        End Try
    End Sub
    Private Sub MinimizeBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeBtn.Click
        On Error Resume Next
        Me.WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' Yes creates C:\The Closet and registers a "The Closet" verb on every folder's context menu
    ''' that opens it in Explorer. No removes that verb and leaves the folder on disk. Errors from
    ''' either path are swallowed.
    ''' </summary>
    Private Sub ClosetBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ClosetBtn.Click
        Dim result As System.Windows.Forms.DialogResult = MessageBox.Show("'The Closet' serves the same purpose as about any other closet... storage space that is easily accessible. A folder, named The Closet, will be ceated on your C:\ drive. The Closet folder can be opened by right-clicking the 'Start' button, or about any folder, and clicking on The Closet in the context menu that appears." + vbNewLine + "     " + vbNewLine + "DO YOU WANT TO USE THE CLOSET FEATURE?", "The Closet", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            Try
                System.IO.Directory.CreateDirectory("C:\The Closet")
                ' Writing under HKEY_CLASSES_ROOT\Directory\shell can fail without enough rights,
                ' and the empty Catch then hides the failure.
                Dim keyCtxMenu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Directory", True)
                Dim key1 As Microsoft.Win32.RegistryKey = keyCtxMenu.CreateSubKey("shell\The Closet")
                key1.SetValue("", "The Closet")
                Dim key2 As Microsoft.Win32.RegistryKey = keyCtxMenu.CreateSubKey("shell\The Closet\command")
                key2.SetValue("", "C:\WINDOWS\explorer.exe C:\The Closet")
            Catch ex As Exception
            End Try
            Exit Sub
        ElseIf result = DialogResult.No Then
            Try
                ' DeleteSubKeyTree raises an error when the key is missing, which skips the
                ' message. The message appears only after a real removal.
                Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("Directory\shell\The Closet")
                MsgBox("If in place, the Start menu's context menu shortcut, and other shortcuts, to 'The Closet' have been removed. In order to avoid any risk to personal items you may have located in The Closet folder, it should be removed manually from the C:\ drive.", MsgBoxStyle.Information)
            Catch ex As Exception
            End Try
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Opens a new, non-modal SetPassword form on each click.
    ''' </summary>
    Private Sub PasswordBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles PasswordBtn.Click
        On Error Resume Next
        Dim DialogBox As New SetPassword
        DialogBox.Show()
    End Sub
    ''' <summary>
    ''' Shows hidden items, lets the user pick one, opens that path in Explorer, and then restores
    ''' or keeps the view according to hideWithoutAsking. Cancelling restores the view without
    ''' opening anything.
    ''' </summary>
    Private Sub BrowserBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BrowserBtn.Click
        On Error Resume Next
        Akey.SetValue("Hidden", 1)
        Akey.SetValue("ShowSuperHidden", 1)
        Akey.SetValue("HideFileExt", 0)
        z = 1
        Do Until z = 1000
            z = z + 1
        Loop
        OpenFileDialog1.InitialDirectory = "My Computer.{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
        OpenFileDialog1.Title = "Locate hidden and system files or folders."
        OpenFileDialog1.Filter = "Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            If hideWithoutAsking = 1 Then
                Akey.SetValue("Hidden", 0)
                Akey.SetValue("ShowSuperHidden", 0)
                Akey.SetValue("HideFileExt", 1)
            Else
                If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders, and the file extensions to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Akey.SetValue("Hidden", 0)
                    Akey.SetValue("ShowSuperHidden", 0)
                    Akey.SetValue("HideFileExt", 1)
                End If
            End If
            OpenFileDialog1.Dispose()
            Exit Sub
        End If
        ' Explorer receives the chosen path as its command-line argument.
        Shell("Explorer " + (OpenFileDialog1.FileName), vbNormalFocus)
        If hideWithoutAsking = 1 Then
            Akey.SetValue("Hidden", 0)
            Akey.SetValue("ShowSuperHidden", 0)
            Akey.SetValue("HideFileExt", 1)
        Else
            If MessageBox.Show("Do you want your 'Hidden' and 'System' files/folders, and the file extensions to remain visible ?" + vbNewLine + "('No' -is the suggested answer.)", "Remain Visible ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Akey.SetValue("Hidden", 0)
                Akey.SetValue("ShowSuperHidden", 0)
                Akey.SetValue("HideFileExt", 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the Secure Deletion folder when it is missing and returns. When the folder exists,
    ''' it shows the sdFolder form instead. A version-6 system with the folder already present falls
    ''' through to the older-profile check, and reaches the form when that My Documents folder has
    ''' no missing Secure Deletion folder.
    ''' </summary>
    Private Sub sdFolderBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles sdFolderBtn.Click
        On Error Resume Next
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
            If System.Environment.OSVersion.Version.Major = 6 Then
                If fso.FolderExists("C:\Users\" + System.Environment.UserName + "\Documents\Secure Deletion") = False Then
                    CreateSDfolder()
                    Exit Sub
                End If
            End If
        End If
        On Error Resume Next
        If fso.FolderExists("C:\Documents and Settings\" + System.Environment.UserName + "\My Documents") = True Then
            If fso.FolderExists("C:\Documents and Settings\" + System.Environment.UserName + "\My Documents\Secure Deletion") = False Then
                CreateSDfolder()
                Exit Sub
            End If
        End If

        ' The sdFolder form is shown and then closed within the same handler.
        Me.Hide()
        Dim DialogBox2 As New sdFolder
        DialogBox2.Show()
        Me.Show()
        DialogBox2.Close()
        DialogBox2 = Nothing
    End Sub
    ''' <summary>
    ''' Creates the Secure Deletion folder with a Readme under the profile's documents folder while
    ''' the window is minimized. After a creation it rebuilds the tree and restores the window. If
    ''' nothing is created, it only restores the window.
    ''' </summary>
    Sub CreateSDfolder()
        Me.WindowState = FormWindowState.Minimized
        On Error Resume Next
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
            If System.Environment.OSVersion.Version.Major = 6 Then
                If fso.FolderExists("C:\Users\" + System.Environment.UserName + "\Documents") = True Then
                    On Error Resume Next
                    If fso.FolderExists("C:\Users\" + System.Environment.UserName + "\Documents\Secure Deletion") = False Then
                        fso.CreateFolder("C:\Users\" + System.Environment.UserName + "\Documents\Secure Deletion")
                        ' A 500 millisecond pause separates creating the folder from writing its
                        ' Readme.
                        System.Threading.Thread.Sleep(500)
                        Dim objWriter3 As New System.IO.StreamWriter("C:\Users\" + System.Environment.UserName + "\Documents\Secure Deletion\Readme.txt")
                        objWriter3.WriteLine("")
                        objWriter3.WriteLine("")
                        objWriter3.WriteLine("")
                        objWriter3.WriteLine("")
                        objWriter3.WriteLine("Move a file, or a folder, to this 'Secure Deletion' folder and the item will be securely removed. You will be given the option of inspecting the overwrite procedure as the Secure Deletion folder, and its contents, are being securely removed.")
                        objWriter3.WriteLine("")
                        objWriter3.WriteLine("Note: If an item is rather small in size it may not trigger the firing mechanism that will result in the 'Secure Deletion' folder being overwritten. If the overwrite procedure does not start after you have placed a file, or folder, in the 'Secure Deletion' folder simply add something else to the Secure Deletion folder. For instance, create a new Windows Briefcase in the Secure Deletion folder or place a copy of some other file or folder in the Secure Deletion folder.")
                        objWriter3.WriteLine("")
                        objWriter3.Close()
                        MsgBox("A 'Secure Deletion' folder was created in your 'Docuents' folder.")
                        Reset()
                        WindowState = FormWindowState.Normal
                        Exit Sub
                    End If
                End If
            End If
        Else
            On Error Resume Next
            If fso.FolderExists("C:\Documents and Settings\" + System.Environment.UserName + "\My Documents") = True Then
                If fso.FolderExists("C:\Documents and Settings\" + System.Environment.UserName + "\My Documents\Secure Deletion") = False Then
                    fso.CreateFolder("C:\Documents and Settings\" + System.Environment.UserName + "\My Documents\Secure Deletion")
                    System.Threading.Thread.Sleep(500)
                    Dim objWriter2 As New System.IO.StreamWriter("C:\Documents and Settings\" + System.Environment.UserName + "\My Documents\Secure Deletion\Readme.txt")
                    objWriter2.WriteLine("")
                    objWriter2.WriteLine("")
                    objWriter2.WriteLine("")
                    objWriter2.WriteLine("")
                    objWriter2.WriteLine("Move a file, or a folder, to this 'Secure Deletion' folder and the item will be securely removed. You will be given the option of inspecting the overwrite procedure as the Secure Deletion folder, and its contents, are being securely removed.")
                    objWriter2.WriteLine("")
                    objWriter2.WriteLine("Note: If an item is rather small in size it may not trigger the firing mechanism that will result in the 'Secure Deletion' folder being overwritten. If the overwrite procedure does not start after you have placed a file, or folder, in the 'Secure Deletion' folder simply add something else to the Secure Deletion folder. For instance, create a new Windows Briefcase in the Secure Deletion folder or place a copy of some other file or folder in the Secure Deletion folder.")
                    objWriter2.WriteLine("")
                    objWriter2.Close()
                    MsgBox("A 'Secure Deletion' folder was created in your 'My Docuents' folder.")
                    Reset()
                    WindowState = FormWindowState.Normal
                    Exit Sub
                End If
            End If
        End If
        WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Adds up the byte lengths of the files in DirPath, and of all nested folders when
    ''' IncludeSubFolders is True. Example: two files of 100 and 300 bytes plus a subfolder holding
    ''' 50 bytes give 450. An error in a folder ends the loop at that level, and the sum reached so
    ''' far is returned.
    ''' </summary>
    Function GetFolderSize(ByVal DirPath As String, ByVal IncludeSubFolders As Boolean) As Long
        Dim TheDirectory As New IO.DirectoryInfo(DirPath)
        Dim Fl As IO.FileInfo
        Dim Dr As IO.DirectoryInfo
        Dim TotSize As Long
        Try
            For Each Fl In TheDirectory.GetFiles
                TotSize += Fl.Length
            Next
            If IncludeSubFolders Then
                For Each Dr In TheDirectory.GetDirectories
                    TotSize += GetFolderSize(Dr.FullName, IncludeSubFolders)
                Next
            End If
        Catch ex As Exception
        End Try
        Return TotSize
    End Function

    ''' <summary>
    ''' Opens the Readme with its associated program, choosing the profile path by the same
    ''' major-version-6 test as MainForm_Load. A missing Readme does nothing.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox1.DoubleClick
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
            If System.Environment.OSVersion.Version.Major = 6 Then
                On Error Resume Next
                If fso.FileExists("C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets\Readme.txt") Then
                    ShellExecute(0, "Open", "C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets\Readme.txt", _
                    vbNullString, "C:\Users\" + System.Environment.UserName + "\AppData\Roaming\Garlarix\Cabinets", SW_SHOWNORMAL)
                End If
            Else
                On Error Resume Next
                If fso.FileExists("C:\Documents and Settings\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets\Readme.txt") Then
                    ShellExecute(0, "Open", "C:\Documents and Settings\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets\Readme.txt", _
                    vbNullString, "C:\Documents and Settings\" + System.Environment.UserName + "\Application Data\Garlarix\Cabinets", SW_SHOWNORMAL)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' LoadingProcedure is called on the one Options instance created with this form, so any state
    ''' on that form carries over between clicks.
    ''' </summary>
    Private Sub OptionsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsBtn.Click
        optionsForm.LoadingProcedure()
    End Sub
    ''' <summary>
    ''' Opens a new decryptCode form on each click.
    ''' </summary>
    Private Sub RegisterBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RegisterBtn.Click
        Dim kkickj As New decryptCode
        kkickj.Show()
    End Sub
End Class
