' Stand-in for the Windows Script Host's WshShell and IWshShortcut: a shortcut is saved as a plain
' text file at its path, one "Name=value" line for each thing that was set.
Public Class WshShell

    Public Function CreateShortcut(ByVal path As String) As IWshShortcut
        Return New IWshShortcut(path)
    End Function

End Class

Public Class IWshShortcut

    Private ReadOnly FullName As String
    Public TargetPath As String
    Public WindowStyle As Integer
    Public Description As String
    Public IconLocation As String

    Public Sub New(ByVal path As String)
        FullName = path
    End Sub

    Public Sub Save()
        File.WriteAllLines(FullName, New String() {"[Shortcut]", "TargetPath=" & TargetPath, _
            "WindowStyle=" & WindowStyle, "Description=" & Description, "IconLocation=" & IconLocation})
    End Sub

End Class
