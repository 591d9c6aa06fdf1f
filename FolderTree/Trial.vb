' Decides at start-up whether the trial is new, running, expiring or over, using registry values
' under the current user. The first run writes the start day and an install marker. Later runs
' compare that start day with today and show warnings. Once the run limit passes, a flag is set,
' and the next launch clears the stored values and ends the process. Every step runs under On
' Error Resume Next, so a missing key or value skips the failing call instead of stopping the
' sequence.
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading

Public Class Trial
  Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
  ''' <summary>
  ''' Folder of the running executable; the Purchase.url removed in the flag branch is looked for
  ''' here.
  ''' </summary>
  Dim AppPath As String = Application.StartupPath
  Private Const TRIAL_PERIOD_DAYS As Int16 = 14
  Public Sub New()

    ' With errors resumed, a missing TS1Zone key leaves registrykey as Nothing, GetValue fails,
    ' and cabload stays Nothing, which late-bound compares unequal to 1.
    On Error Resume Next
    Dim registrykey As Microsoft.Win32.RegistryKey
    Dim TheEndDateDiff As Int16
    Dim cab3test As Object
    Dim ins3cab3 As Object
    Dim cabload As Object

    Dim registrykey3 As Microsoft.Win32.RegistryKey

    registrykey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings\TS1Zone")

    On Error Resume Next
    cabload = registrykey.GetValue("cab3load", 0)
    If cabload = 1 Then
      On Error Resume Next
      On Error Resume Next
      File.Delete(AppPath & "\Purchase.url")
      Dim registrykey5 As Microsoft.Win32.RegistryKey
      registrykey5 = Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", _
      True)
      ' Passing False to DeleteValue lets an absent value be skipped quietly, so a partly written
      ' set of values is still cleared.
      registrykey5.DeleteValue("date", False)
      registrykey5.DeleteValue("DateEnd", False)
      registrykey5.DeleteValue("install2", False)
      registrykey5.DeleteValue("ins3", False)
      registrykey5.DeleteValue("time", False)
      registrykey5.DeleteValue("weekday", False)
      Dim registrykey6 As Microsoft.Win32.RegistryKey
      registrykey6 = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings\TS1Zone", _
      True)
      registrykey6.DeleteValue("cab3", False)
      registrykey6.DeleteValue("cab3load", False)
      End
    End If

    Dim registrykey1 As Microsoft.Win32.RegistryKey
    registrykey1 = Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets\Settings", _
    True)

    ' An absent ins3 gives the default 0, and a missing Settings key leaves ins3cab3 as Nothing.
    ' Both differ from 1, so either case counts as a first run.
    ins3cab3 = registrykey1.GetValue("ins3", 0)
    On Error Resume Next
    If ins3cab3 <> 1 Then
      Thread.Sleep(1000)
      MsgBox("                   Hope you like the 'Cabinets' program." & vbNewLine & "     " & _
      vbNewLine & "No splash screen?  And, another message box like this one will not be back" & vbNewLine & _
      "till the end of this 14 day trial period." & vbNewLine & "     " & vbNewLine & _
      "Purchase for $14.98. There was a Purchase shortcut created, by setup, in" & vbNewLine & _
      "File Cabinets' shortcut group located in the Start Menu." & vbNewLine & _
      "     " & vbNewLine & "If you purchase the 'Cabinets' program before the trial period ends," & vbNewLine & _
      "enter the Registration Code and the 14 day trial period will rejuvenate itself." & vbNewLine & _
      "A clean copy of the Registered Version will be made available to you at that" & vbNewLine & _
      "same time. This clean version will not include the Trial Version files in the" & vbNewLine & _
      "Setup file and you will be able to install it at your leisure." & vbNewLine & _
      "     " & vbNewLine & "Bye-by." & vbNewLine & "Garlarix Software", MsgBoxStyle.Information)


      MsgBox("This is a 14 day trial." & _
      vbNewLine & "     " & _
      vbNewLine & "Important: It is strongly recommended that you only use the " & _
      "'Cabinets' trial version with test folders. The contents of these " & _
      "test folders should consists of files and subfolders that are of little " & _
      "importance to you. Test folders should be used in order to avoid the " & _
      "circumstance where the trial period expires and you are left with " & _
      "folders that have been locked in a cabinet. ONCE THE TRIAL PERIOD " & _
      "HAS EXPIRED YOU MAY NOT BE ABLE TO UNLOCK THE LOCKED FOLDERS.", MsgBoxStyle.Exclamation, Nothing)

      Dim newkey0 As Microsoft.Win32.RegistryKey
      newkey0 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\", True)
      Dim newsubkey00 As Microsoft.Win32.RegistryKey
      ' CreateSubKey opens the key if it already exists, so repeating this on a later first run
      ' does not fail.
      newsubkey00 = newkey0.CreateSubKey("Garlarix\Cabinets")
      Dim newkey As Microsoft.Win32.RegistryKey
      newkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets", True)
      Dim newsubkey As Microsoft.Win32.RegistryKey
      newsubkey = newkey.CreateSubKey("Installation")
      newsubkey.SetValue("date", Date.Now)
      newsubkey.SetValue("success", "yes")

      Dim newkey2 As Microsoft.Win32.RegistryKey
      newkey2 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\Cabinets", True)
      Dim newsubkey2 As Microsoft.Win32.RegistryKey
      newsubkey2 = newkey2.CreateSubKey("Settings")
      ' These are fixed placeholder strings; the real start day is kept in cab3 below.
      newsubkey2.SetValue("weekday", "FromSetupDate")
      newsubkey2.SetValue("date", "FromSetupDate")
      newsubkey2.SetValue("time", "FromSetupDate")
      newsubkey2.SetValue("DateEnd", "******")
      newsubkey2.SetValue("ins3", "1")

      Dim newkey3 As Microsoft.Win32.RegistryKey
      newkey3 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings", True)
      Dim newsubkey3 As Microsoft.Win32.RegistryKey
      newsubkey3 = newkey3.CreateSubKey("TS1Zone")
      newsubkey3.SetValue("cab3", DateAndTime.Today)

      MsgBox("Files have been created and settings made. It would be a good idea to restart the 'Cabinets' program.", MsgBoxStyle.Information)

    End If


    On Error Resume Next
    registrykey3 = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings\TS1Zone")
    On Error Resume Next
    cab3test = registrykey3.GetValue("cab3", False)
    ' Example: cab3 is set on some day, and thirteen days later DateDiff returns 13. If cab3 is
    ' absent, GetValue returns False, the Date conversion fails, and TheEndDateDiff keeps 0, so no
    ' notice is shown.
    TheEndDateDiff = CShort(DateDiff(DateInterval.Day, CType(cab3test, Date), CType(DateAndTime.Today, Date)))
    ' Differences 13, 14 and 15 each show one escalating warning; 12 or less shows nothing.
    If TheEndDateDiff = 13 Then
      MsgBox("The 'Cabinets' trial ends in a few days." & vbNewLine & _
      "Be sure you do not have any locked folders or files.", MsgBoxStyle.Exclamation)

    End If
    If TheEndDateDiff = 14 Then
      MsgBox("The 'Cabinets' trial ends the day after tomorrow." & vbNewLine & _
      "Be sure you do not have any locked folders or files.", MsgBoxStyle.Exclamation)
    End If
    If TheEndDateDiff = 15 Then
      MsgBox("The 'Cabinets' trial ends tomorrow. Be sure you do not have any locked folders or files.", MsgBoxStyle.Exclamation)
    End If

    ' From a difference of 16 on, the expiry messages appear in order, and then the flag below is
    ' set.
    If TheEndDateDiff > 15 Then

      MsgBox("Be sure you do not have any locked folders or files before you click 'OK'. " & _
      "The Cabinets trial period is ending.")

      MsgBox("The trial period for " & Reflection.Assembly.GetExecutingAssembly().GetName().Name & _
      " has expired." & vbNewLine & "But it would like to stay a while longer.")

      MsgBox("You may have hurt my little program's feelings!  It feels like it would be best to just leave.", MsgBoxStyle.Exclamation)

      MsgBox("Would you like to purchase the software?", MsgBoxStyle.Question)

      MsgBox("       There was a Purchase shortcut created by setup in the" & vbNewLine & _
      "Start Menu's Program List..." & vbNewLine & "     " & vbNewLine & _
      "Or go to...    http://www.garlarix.example" & vbNewLine & "     " & vbNewLine & _
      "Bye-bye.  You have a good time.")

      MsgBox("The 'Cabinets' trial period has ended.")

      Dim registry3 As Microsoft.Win32.RegistryKey
      registry3 = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings", _
      True)
      Dim registrysubkey4 As Microsoft.Win32.RegistryKey
      registrysubkey4 = registry3.CreateSubKey("TS1Zone")
      registrysubkey4.SetValue("cab3load", "1")

      Exit Sub
    End If

  End Sub
End Class
