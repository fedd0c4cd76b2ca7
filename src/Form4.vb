''' <summary>
''' Table 4: AddOrientation fills the grid, and Orientation, Shading and NoShading read its rows,
''' so closing the window only hides it.
''' </summary>
Public Class Form4

    Private Sub Form4_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    ' Mono sets TopMost on a window only once it is shown and drops it when the window is hidden,
    ' and the window manager then stacks it under the TopMost Form2: set again, brought in front.
    Private Sub Form4_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            TopMost = False
            TopMost = True
            Activate()
        End If
    End Sub
End Class
