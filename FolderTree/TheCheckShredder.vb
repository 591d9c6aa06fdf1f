' Removes a folder tree in stages, pausing at message-box checkpoints where the user may cancel.
' ShredFolder starts the run through ShredSubFolder, which encrypts, overwrites, renames and
' deletes each folder's files, recurses into subfolders, then renames and deletes those
' subfolders. ShredFile, RenameFiles and RenameFolders do the per-item steps. The cancelled field
' is the shared stop flag, checked at the start of every method so the recursion unwinds. The list
' and loop fields are also shared, so each recursive call overwrites them.
#Region " Namespaces used "

Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Diagnostics.StackTrace
Imports System.Net.Mail
Imports VB = Microsoft.VisualBasic
Imports IWshRuntimeLibrary
'Lines above were template code. Lines below added by me.
Imports FolderLock
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

#End Region

Public Class TheCheckShredder

#Region " Variables declared "

    ''' <summary>
    ''' These are fields rather than locals, so a recursive ShredSubFolder call reassigns them;
    ''' callers re-read their lists after steps that change names.
    ''' </summary>
    Private OneFile As String
    Private TheFiles() As String
    Private SubFolder As String
    Private SubFolders() As String
    Private strFile2 As String
    Private fso As New FileSystemObject
    Private theContainer As String
    ''' <summary>
    ''' Stop flag, 1 after Cancel at any checkpoint. Nothing in this class resets it to 0, so
    ''' afterwards every method on this instance returns at once.
    ''' </summary>
    Dim cancelled As Integer
    Dim x As Integer
    Dim n As Integer
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " The overwriting functions "

    ''' <summary>
    ''' Shreds the folder's contents, renames the folder itself to a free number, and deletes it
    ''' after a last confirmation. Any exception ends the run with a message that names it.
    ''' </summary>
    Public Function ShredFolder(ByVal strFolder As String, ByVal intOverwriteNum As Integer)
        Try
            SetAttr(strFolder, vbNormal) 'Fixes bug which caused errors with wimpy folders.
            ShredSubFolder(strFolder, intOverwriteNum)
            ' A cancel inside the recursion skips the rename and deletion, leaving the folder
            ' under its original name.
            If cancelled = 1 Then
                GoTo Leave
            End If
            Dim intOverwriteThis As Integer
            Dim newUnique As Integer
            'Rename last folder. Keep renaming to next unique number if file exists
            theContainer = fso.GetParentFolderName(strFolder)
            ' The search for a free numeric name starts here. Example: with 10000001 and 10000002
            ' taken, the first pass moves to 10000002 and skips renaming; the second moves to
            ' 10000003 and renames.
            newUnique = 10000001
            intOverwriteThis = 1
            Thread.Sleep(10)
            While Not intOverwriteThis = 2
                If fso.FolderExists(theContainer & "\" & newUnique) Then
                    newUnique = newUnique + 1
                End If
                If Not fso.FolderExists(theContainer & "\" & newUnique) Then
                    VB.Rename(strFolder, theContainer & "\" & newUnique)
                    strFolder = theContainer & "\" & newUnique
                    intOverwriteThis = 2
                End If
            End While
            ' This box has no Cancel button, so once it is dismissed the delete steps below run.
            MessageBox.Show("You can check the items you are removing before clicking 'OK'." & vbCrLf & "     " + vbCrLf + "This is the last checkpoint. At this checkpoint, the folder should be empty and renamed to a number such as '10010011' or '00000010'. See if you find a folder having such a name. If found, make sure it is empty." & vbCrLf & "     " + vbCrLf + "Your folder, or what's left of it, is located here:      " & vbCrLf & theContainer & "\" & newUnique & vbCrLf & "     " + vbCrLf + "The folder will not be deleted till you click 'OK'.", "Final Checkpoint!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If fso.FolderExists(strFolder) Then
                fso.DeleteFolder(strFolder, True)
            End If
            If fso.FolderExists(theContainer & "\" & newUnique) Then
                fso.DeleteFolder(theContainer & "\" & newUnique, True)
            End If
        Catch ex As Exception
            ' An error that escapes ShredSubFolder or the rename loop ends the run here, before
            ' the folder is deleted.
            MsgBox("The procedure has stopped. " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
Leave:
    End Function
    ''' <summary>
    ''' Works on one folder in a fixed order: clear attributes, encrypt, add .txt, overwrite,
    ''' rename, delete files, recurse, then rename and delete subfolders. A checkpoint Cancel sets
    ''' cancelled and returns.
    ''' </summary>
    Private Function ShredSubFolder(ByVal strFolder As String, ByVal intOverwriteNum As Integer)
        If cancelled = 1 Then
            Exit Function
        End If
        ' Attributes are cleared on every file before any encryption, so read-only files can be
        ' written.
        TheFiles = Directory.GetFiles(strFolder)
        For Each OneFile In TheFiles
            SetAttr(OneFile, vbNormal)
        Next
        For Each OneFile In TheFiles
            Call FileEncryption.EncryptFile(OneFile)
            Thread.Sleep(10)
        Next
        ' Appending .txt changes every name, so the list is read again before overwriting.
        For Each OneFile In TheFiles
            VB.Rename(OneFile, OneFile & ".txt")
        Next
        If cancelled = 1 Then
            Exit Function
        End If
        If MessageBox.Show("You can check the items you are removing before clicking 'OK'." & vbCrLf & "     " + vbCrLf + "At this checkpoint, files are being encrypted. Be sure to check in the subfolders if there are subfolders." & vbCrLf & "     " + vbCrLf + "IT WOULD BE BEST TO BE SURE THE FOLDER, AND ALL ITS CONTENTS, ARE CLOSED BEFORE YOU CONTINUE." & vbCrLf & "     " + vbCrLf + "Click 'Cancel', at anytime during this procedure, to stop the overwrite procedure." & vbCrLf & "     " + vbCrLf + "note: Click on the titlebar, hold the mouse down, and drag these message boxes out of the way if you need to.", "Checkpoint!", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            cancelled = 1
            Exit Function
        End If
        TheFiles = Directory.GetFiles(strFolder)
        For Each OneFile In TheFiles
            ' Once this runs, On Error Resume Next stays in force for the rest of the method, so
            ' later failures, including the deletes, are skipped silently.
            On Error Resume Next
            Call ShredFile(OneFile, intOverwriteNum, True)
            Thread.Sleep(10)
        Next
        If cancelled = 1 Then
            Exit Function
        End If
        If MessageBox.Show("You can check the items you are removing before clicking 'OK'." & vbCrLf & "     " + vbCrLf + "At this checkpoint, files are being overwritten with strings of numbers numbers. Be sure to check in the subfolders if there are subfolders." & vbCrLf & "     " + vbCrLf + "note: Click on the titlebar, hold the mouse down, and drag these message boxes out of the way if you need to.", "Checkpoint!", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            cancelled = 1
            Exit Function
        End If
        ' Reuses the list from before overwriting; overwriting keeps names, so these paths still
        ' point at the .txt files.
        For Each OneFile In TheFiles
            On Error Resume Next
            Call RenameFiles(OneFile)
            Thread.Sleep(10)
        Next
        If cancelled = 1 Then
            Exit Function
        End If
        If MessageBox.Show("You can check the items you are removing before clicking 'OK'." & vbCrLf & "     " + vbCrLf + "At this checkpoint, files are being renamed. Be sure to check in the subfolders if there are subfolders." & vbCrLf & "     " + vbCrLf + "note: Click on the titlebar, hold the mouse down, and drag these message boxes out of the way if you need to.", "Checkpoint!", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            cancelled = 1
            Exit Function
        End If
        TheFiles = Directory.GetFiles(strFolder)
        For Each OneFile In TheFiles
            On Error Resume Next
            File.Delete(OneFile) '2.3.2
        Next
        SubFolders = Directory.GetDirectories(strFolder)
        Thread.Sleep(10)
        For Each SubFolder In SubFolders
            SetAttr(SubFolder, vbNormal)
        Next
        ' Each child is fully processed, with its own checkpoints, before the next sibling starts;
        ' after a cancel in any child, later siblings return at once.
        For Each SubFolder In SubFolders
            Call ShredSubFolder(SubFolder, intOverwriteNum)
        Next
        Thread.Sleep(10) '3.0.24
        SubFolders = Directory.GetDirectories(strFolder)  'we need to recheck as files are being deleted. 3.0.24 opened bug.
        Thread.Sleep(10)
        For Each SubFolder In SubFolders
            Call RenameFolders(SubFolder)
        Next
        If cancelled = 1 Then
            Exit Function
        End If
        If MessageBox.Show("You can check the items you are removing before clicking 'OK'." & vbCrLf & "     " + vbCrLf + "At this checkpoint, subfolders are being renamed." & vbCrLf & "     " + vbCrLf + "note: Click on the titlebar, hold the mouse down, and drag these message boxes out of the way if you need to.", "Checkpoint!", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            cancelled = 1
            Exit Function
        End If
        ' Re-read because the renames above changed every subfolder path.
        SubFolders = Directory.GetDirectories(strFolder)
        For Each SubFolder In SubFolders
            fso.DeleteFolder(SubFolder, True)
        Next
    End Function
    ''' <summary>
    ''' Overwrites the file in place intOverwriteNum + 1 times, keeping its length, and pass k
    ''' writes byte bFill(k) over the whole file. Example: intOverwriteNum = 2 gives the characters
    ''' 1, 2, 3, so the file becomes all 1s, then all 2s, then all 3s.
    ''' </summary>
    Public Function ShredFile(ByVal strFile As String, ByVal intOverwriteNum As Integer, ByVal blnDisplayError As Boolean)
        'This subroutine overwrites the file with numbers.
        If cancelled = 1 Then
            Exit Function
        End If
        Thread.Sleep(10)
        Dim intFileLength As Long = 0
        Dim intcounters As Integer = 0
        Dim intCharCounter As Long = 0
        Dim bFill(intOverwriteNum) As Byte
        Dim intFilenumInteger As Integer = 0
        Try
            SetAttr(strFile, vbNormal)
            intFileLength = FileLen(strFile) 'This returns the file length.
            For intcounters = 0 To intOverwriteNum
                ' Asc takes the first character of the number's text, so counters 0 to 8 give
                ' digits 1 to 9, and counter 9 (text 10) gives 1 again.
                bFill(intcounters) = Asc(CStr(1 + intcounters))
            Next
            Thread.Sleep(10)
            For intFilenumInteger = 0 To intOverwriteNum
                Dim objFilenumStream As FileStream = New FileStream(strFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                objFilenumStream.Seek(0, SeekOrigin.Begin)
                Thread.Sleep(10)
                ' Exactly intFileLength single-byte writes from position 0, so the length never
                ' changes; an empty file gets no writes.
                For intCharCounter = 0 To intFileLength - 1
                    objFilenumStream.Write(bFill, intFilenumInteger, 1)
                Next
                Thread.Sleep(10)
                objFilenumStream.Flush()
                objFilenumStream.Close()
            Next
            System.Threading.Thread.Sleep(100)
        Catch ex As Exception
            ' Errors are never rethrown, so the caller moves on to the next file.
            If blnDisplayError Then MsgBox("This file could not be overwritten... " & strFile & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function
    ''' <summary>
    ''' Renames to the first free number in the parent, from 10000001. Assigning strFolder only
    ''' changes the local copy, so callers re-list the parent instead.
    ''' </summary>
    Public Function RenameFolders(ByVal strFolder As String)
        If cancelled = 1 Then
            Exit Function
        End If
        Dim intOverwriteThis As Integer
        Dim newUnique As Integer
        'Rename last folder. Keep renaming to next unique number if file exists
        theContainer = fso.GetParentFolderName(strFolder)
        newUnique = 10000001
        intOverwriteThis = 1
        Thread.Sleep(10)
        While Not intOverwriteThis = 2
            If fso.FolderExists(theContainer & "\" & newUnique) Then  'bug fixed 2.07, changed from newrand in Loop Until clauses to newUnique.
                newUnique = newUnique + 1 '3.0.19
            End If
            If Not fso.FolderExists(theContainer & "\" & newUnique) Then
                VB.Rename(strFolder, theContainer & "\" & newUnique)
                strFolder = theContainer & "\" & newUnique
                intOverwriteThis = 2
            End If
        End While
    End Function
    ''' <summary>
    ''' Gives the file a bare numeric name in its own folder, from 10000001; only FileExists is
    ''' checked, and contents are untouched.
    ''' </summary>
    Public Function RenameFiles(ByVal strFile As String)
        If cancelled = 1 Then
            Exit Function
        End If
        Dim intOverwriteThis As Integer
        Dim newUnique As Integer
        'Rename the file. Keep renaming to next unique number if file exists
        theContainer = fso.GetParentFolderName(strFile)
        newUnique = 10000001
        intOverwriteThis = 1
        Thread.Sleep(10)
        While Not intOverwriteThis = 2
            If fso.FileExists(theContainer & "\" & newUnique) Then
                newUnique = newUnique + 1
            End If
            If Not fso.FileExists(theContainer & "\" & newUnique) Then
                VB.Rename(strFile, theContainer & "\" & newUnique)
                intOverwriteThis = 2
            End If
        End While
    End Function
#End Region

End Class
