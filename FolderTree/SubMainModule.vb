''' <summary>
''' Opens the main form modally only after the password dialog returns OK.
''' </summary>
Module SubMainModule

    Sub Main()
        Dim frmPassword As New GetPassword()
        If frmPassword.ShowDialog = DialogResult.OK Then
            Dim frmMain As New MainForm()
            frmMain.ShowDialog()
        End If
    End Sub

End Module
