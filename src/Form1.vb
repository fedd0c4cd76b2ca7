''' <summary>
''' The licence window: order number (TextBox4) and email (TextBox5) are checked against the
''' licence server; TextBox1 and TextBox2 show the licensed PCs and the status.
''' </summary>
Public Class Form1

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ExecuteLicenseCheck()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Message()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Message02()
    End Sub

    ''' <summary>
    ''' Form2 is given back when it shows. While it is hidden (no licence) nothing else is on
    ''' screen, so closing it, the main form, ends the program. Message may have disabled it,
    ''' and Mono doesn't close a disabled form, so it is enabled first.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form2.Enabled = True
        If Not Form2.Visible Then
            Form2.Close()
        End If
    End Sub
End Class
