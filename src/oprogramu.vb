''' <summary>
''' About window: the program's name and version, read from the assembly, and a button that
''' closes it.
''' </summary>
Public Class oprogramu

    Private Sub oprogramu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Popis.Text = My.Application.Info.Title & " v" & My.Application.Info.Version.ToString(2)
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Close()
    End Sub

End Class
