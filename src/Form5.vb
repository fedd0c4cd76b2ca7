''' <summary>
''' Options: installs the tool palette into the CAD program's ToolPalettePath.
''' </summary>
Public Class Form5

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        InstallPalettes()
    End Sub
End Class
