''' <summary>
''' Register: takes a Registration Code. No code is made, known or accepted here, so the trial stays
''' in force and nothing is written.
''' </summary>
Public Class decryptCode

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(txtCode.Text) = "" Then
            MsgBox("Enter the Registration Code that you received with your purchase.", MsgBoxStyle.Information)
            txtCode.Focus()
            Exit Sub
        End If
        MsgBox("The Registration Code is not valid. The trial period remains in force.", MsgBoxStyle.Exclamation)
        txtCode.Focus()
    End Sub

End Class
