Imports System.IO

''' <summary>
''' The folder tree: this machine's drives at the top, each folder's subfolders listed when it is
''' expanded. Selecting a node raises SelectionChanged with the node's index among its siblings,
''' its name and its full path.
''' </summary>
Public Class FolderTreeTool

    Public Event SelectionChanged(ByVal SelectedIndex As Integer, ByVal SelectedNode As String, ByVal FullPath As String)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        For Each drive As String In Directory.GetLogicalDrives()
            AddFolderNode(TreeView1.Nodes, drive, drive)
        Next
    End Sub

    ''' <summary>
    ''' Each folder node holds its path in Tag and, until it is expanded, one empty child so that it
    ''' shows as expandable.
    ''' </summary>
    Private Sub AddFolderNode(ByVal nodes As TreeNodeCollection, ByVal name As String, ByVal folder As String)
        Dim node As TreeNode = nodes.Add(name)
        node.Tag = folder
        node.Nodes.Add("")
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        e.Node.Nodes.Clear()
        Try
            For Each folder As String In Directory.GetDirectories(CStr(e.Node.Tag))
                AddFolderNode(e.Node.Nodes, Path.GetFileName(folder), folder)
            Next
        Catch ex As Exception
            ' A folder that can't be read is passed over.
        End Try
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        RaiseEvent SelectionChanged(e.Node.Index, e.Node.Text, CStr(e.Node.Tag))
    End Sub

End Class
