''' <summary>
''' Removes the Secure Deletion folder and all it holds. MainForm closes this form right after Show,
''' so the work runs in Load; the next click on sdFolder makes a new, empty folder.
''' </summary>
Public Class sdFolder

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub sdFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The same profile layouts as CreateSDfolder.
        Dim theFolder As String = "C:\Documents and Settings\" + System.Environment.UserName + "\My Documents\Secure Deletion"
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso System.Environment.OSVersion.Version.Major = 6 Then
            theFolder = "C:\Users\" + System.Environment.UserName + "\Documents\Secure Deletion"
        End If
        If System.IO.Directory.Exists(theFolder) = False Then Exit Sub
        Dim result As System.Windows.Forms.DialogResult = MessageBox.Show("The 'Secure Deletion' folder, and all its contents, will be overwritten and renamed thereby erasing the data from existence." + vbNewLine + "     " + vbNewLine + "Click the 'CANCEL' Button to abort this procedure." + vbNewLine + "     " + vbNewLine + "DO YOU WANT TO WITNESS THE OVERWRITE PROCEDURE?", "Permanently Delete ?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            Dim ShredAllX As New TheCheckShredder
            ShredAllX.ShredFolder(theFolder, 3)
        ElseIf result = DialogResult.No Then
            Dim ShredAll As New TheNoErrorShredder
            ShredAll.ShredFolder(theFolder, 3)
        End If
    End Sub

End Class
