Module SubMainModule

    Sub Main()
        Dim tForm As New GetPassword()
        ' The main window opens only when the password dialog returns OK. Otherwise the program
        ' ends.
        If tForm.ShowDialog = DialogResult.OK Then
            Dim realForm As New MainForm()
            realForm.ShowDialog()
        End If
    End Sub

End Module
