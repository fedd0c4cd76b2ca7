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
End Class
