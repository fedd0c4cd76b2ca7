' Stand-in for the licence server, which can't be had here: a small HTTP server on 127.0.0.1 at
' the port given as its argument. It grants nothing and refuses every request, answering each
' posted field in the <a>...</a> form the program reads. Each post is printed on a line of its own.
Module LicenseServer

    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & args(0))
        Do
            Dim context = listener.GetContext()
            Dim body As String
            Using reader As New StreamReader(context.Request.InputStream)
                body = reader.ReadToEnd()
            End Using
            Console.WriteLine(context.Request.Url.AbsolutePath & " " & body)
            Dim reply As String
            Select Case body.Split("="c)(0)
                Case "SendPCID"
                    reply = "Invalid Order No"
                Case "EmailBH"
                    reply = "Request refused: this server grants no licences."
                Case "DeleteEntry"
                    reply = "No licence entry for this PC"
                Case Else
                    reply = "Unknown request"
            End Select
            Dim bytes = Encoding.UTF8.GetBytes("<html><body><a>" & reply & "</a></body></html>")
            context.Response.ContentType = "text/html"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

End Module
