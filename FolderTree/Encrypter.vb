''' <summary>
''' File Encryption: the chosen file is encrypted in place by FileEncryption.EncryptFile. Nothing
''' here decrypts.
''' </summary>
Public Class Encrypter

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub
        Dim theFile As String = OpenFileDialog1.FileName
        If MessageBox.Show("The file..." + vbNewLine + theFile + vbNewLine + "will be encrypted. Do you want to continue?", "Encrypt ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        If FileEncryption.EncryptFile(theFile) = False Then
            MsgBox("Your file could not be encrypted. It may be open in another program, or you may not be allowed to write to it or to the C:\ drive.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        MsgBox("Your file has been encrypted.", MsgBoxStyle.Information)
    End Sub

    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

End Class
