''' <summary>
''' Table C.1: AddLatitude fills the grid, and Form2 reads its rows by the town's index, so
''' closing the window only hides it.
''' </summary>
Public Class Form3

    Private Sub Form3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    ' Mono sets TopMost on a window only once it is shown and drops it when the window is hidden,
    ' and the window manager then stacks it under the TopMost Form2: set again, brought in front.
    Private Sub Form3_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            TopMost = False
            TopMost = True
            Activate()
        End If
    End Sub
End Class
