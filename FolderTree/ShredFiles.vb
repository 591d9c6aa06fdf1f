''' <summary>
''' Shred a File: the chosen file goes through the steps that TheNoErrorShredder takes for each file
''' of a folder: encrypt, overwrite, then rename and remove.
''' </summary>
Public Class ShredFiles

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub
        Dim theFile As String = OpenFileDialog1.FileName
        If MessageBox.Show("The file..." + vbNewLine + theFile + vbNewLine + "will be overwritten, renamed and removed from existence. Do you want to continue?", "Permanently Delete ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        Dim Shredder As New TheNoErrorShredder
        FileEncryption.EncryptFile(theFile)
        Shredder.ShredFile(theFile, 3, True)
        Shredder.RenameAndRemoveFiles(theFile)
        MsgBox("Your file has been shredded and removed.", MsgBoxStyle.Information)
    End Sub

    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

End Class
