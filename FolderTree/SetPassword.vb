Imports System.IO

''' <summary>
''' Sets the password that GetPassword checks at every start: the whole content of pltQr01w.sys in
''' the folder that SystemRoot names.
''' </summary>
Public Class SetPassword
    Dim winroot As String = System.Environment.GetEnvironmentVariable("SystemRoot")

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If txtPassword.Text <> txtConfirm.Text Then
            MsgBox("The two entries do not match. Nothing has been changed.", MsgBoxStyle.Exclamation)
            txtConfirm.Text = ""
            txtPassword.Focus()
            Exit Sub
        End If
        ' The password is written alone, with no line end, because GetPassword compares the whole
        ' file with the entry box.
        Dim s1 As New StreamWriter(winroot + "\pltQr01w.sys", False)
        s1.Write(txtPassword.Text)
        s1.Close()
        MsgBox("Your password has been set.", MsgBoxStyle.Information)
        Me.Close()
    End Sub

End Class
