Imports FolderTree

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh stand-in machine for each test, as stubs/machine.sh makes it for the program: the
''' registry keys that Windows and setup leave, and a working folder holding C: (see
''' test.runsettings for HOME, SystemRoot and MONO_IOMAP). Test folders go in Work.
''' </summary>
Public Module Machine

    Public ReadOnly Root As String = "/tmp/cabinets-tests/root"
    Public ReadOnly Work As String = Root & "/work"
    Public ReadOnly Profile As String = Root & "/C:/Documents and Settings/" & Environment.UserName
    Public ReadOnly Settings As String = "Software\Garlarix\Cabinets\Settings"
    Public ReadOnly Advanced As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced"
    Public ReadOnly TS1Zone As String = "Software\Microsoft\Windows\CurrentVersion\Settings\TS1Zone"

    Public Sub Fresh()
        Environment.CurrentDirectory = "/"
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        For Each folder As String In New String() {Root & "/C:/WINDOWS", Profile & "/My Documents", Profile & "/Local Settings/Temp", Work}
            Directory.CreateDirectory(folder)
        Next
        Environment.CurrentDirectory = Root
        Registry.CurrentUser.DeleteSubKeyTree("Software", False)
        Registry.ClassesRoot.DeleteSubKeyTree("Directory", False)
        For Each key As String In New String() {Settings, Advanced, "Software\Microsoft\Windows\CurrentVersion\Settings", "Software\Microsoft\Windows\CurrentVersion\Run"}
            Registry.CurrentUser.CreateSubKey(key)
        Next
        Registry.ClassesRoot.CreateSubKey("Directory")
    End Sub

    ''' <summary>
    ''' A folder under Work with the given files (relative paths, "/" between parts) and contents.
    ''' </summary>
    Public Function MakeFolder(ByVal name As String, ParamArray files() As String) As String
        Dim folder As String = Work & "/" & name
        Directory.CreateDirectory(folder)
        For Each item As String In files
            Directory.CreateDirectory(Path.GetDirectoryName(folder & "/" & item))
            File.WriteAllText(folder & "/" & item, "content of " & item)
        Next
        Return folder
    End Function

    ''' <summary>
    ''' The main window as SubMainModule opens it once the password is right.
    ''' </summary>
    Public Function StartMain() As MainForm
        Dim main As New MainForm
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Public Function Find(Of T As Control)(ByVal form As Control, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Public Sub Click(ByVal form As Control, ByVal name As String)
        Find(Of Button)(form, name).PerformClick()
        Application.DoEvents()
    End Sub

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>
    ''' Chooses a folder in the main window's folder tree, expanding from the top as a user does.
    ''' </summary>
    Public Sub Choose(ByVal main As MainForm, ByVal folder As String)
        Dim tree As TreeView = Find(Of TreeView)(main, "TreeView1")
        Dim node As TreeNode = tree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "/")
        For Each part As String In folder.Split("/"c).Where(Function(p) p <> "")
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = part)
        Next
        tree.SelectedNode = node
    End Sub

End Module

''' <summary>
''' Answers the message boxes and file dialogs that come up, in order, as a user would: a
''' DialogResult for each question, a path (or DialogResult.Cancel) for each file dialog. A box
''' with only OK is closed with OK. Every message shown is kept in Messages.
''' </summary>
Public Class Answers
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Replies As New Queue(Of Object)
    Private WithEvents Clock As New Timer With {.Interval = 10}

    Public Sub New(ByVal ParamArray replies() As Object)
        For Each reply As Object In replies
            Me.Replies.Enqueue(reply)
        Next
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing Then Exit Sub
        Dim buttons As List(Of Button) = dialog.Controls.OfType(Of Button)().ToList()
        Dim text As Reflection.FieldInfo = dialog.GetType().GetField("msgbox_text", flags)
        If text IsNot Nothing Then
            Messages.Add(CStr(text.GetValue(dialog)))
            If buttons.Count = 1 Then
                dialog.DialogResult = DialogResult.OK
            ElseIf Replies.Count = 0 Then
                Messages.Add("Unanswered")
                dialog.DialogResult = DialogResult.Cancel
            Else
                dialog.DialogResult = CType(Replies.Dequeue(), DialogResult)
            End If
            Exit Sub
        End If
        Dim reply As Object = If(Replies.Count = 0, DialogResult.Cancel, Replies.Dequeue())
        If TypeOf reply Is String Then
            Dim owner As Object = dialog.GetType().GetField("owner", flags).GetValue(dialog)
            Dim box As ComboBox = CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(owner), ComboBox)
            box.Text = CStr(reply)
            buttons.First(Function(b) b.Text = "Open").PerformClick()
        Else
            buttons.First(Function(b) b.Text = "Cancel").PerformClick()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
    End Sub

End Class
