''' <summary>
''' Options: installs the tool palette into the CAD program's ToolPalettePath.
''' </summary>
Public Class Form5

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        InstallPalettes()
    End Sub

    ' Mono sets TopMost on a window only once it is shown, and the window manager then stacks it
    ' under the TopMost Form2: brought in front.
    Private Sub Form5_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Activate()
    End Sub
End Class
