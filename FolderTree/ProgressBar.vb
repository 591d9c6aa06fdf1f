''' <summary>
''' The progress window of the lock and unlock jobs. They set ProgressBar1.Value (0 to 100) and call
''' PauseProgress between steps.
''' </summary>
Public Class ProgressBar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Holds for n microseconds (300000 is the longest the jobs ask, under a third of a second) and
    ''' lets the window repaint so the bar's new Value shows.
    ''' </summary>
    Public Sub PauseProgress(ByVal n As Integer)
        Me.Refresh()
        Application.DoEvents()
        System.Threading.Thread.Sleep(n \ 1000)
    End Sub

End Class
