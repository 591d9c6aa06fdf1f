Module SubMainModule
    Sub Main()
        Dim frmPassword As New GetPassword
        ' Main window opens only after the password dialog returns OK.
        If frmPassword.ShowDialog() = DialogResult.OK Then
            Dim frmMain As New MainForm
            frmMain.ShowDialog()
        End If
    End Sub
End Module
