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
End Class
