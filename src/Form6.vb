''' <summary>
''' The request window for a trial or a new licence. Message disables Form1 before showing it, so
''' closing it enables Form1 again.
''' </summary>
Public Class Form6

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RequestLicense()
    End Sub

    Private Sub Form6_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form1.Enabled = True
    End Sub

    ' Mono sets TopMost on a window only once it is shown, and the window manager then stacks it
    ' under the TopMost Form1: brought in front.
    Private Sub Form6_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Activate()
    End Sub
End Class
