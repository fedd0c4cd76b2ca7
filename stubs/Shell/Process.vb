' Stand-in for handing an address to the desktop with Process.Start(url). Mono 6.8's shell-execute
' finds xdg-open on Linux but gives up before running it, so that call always throws here. The
' program's unqualified Process.Start(url) calls bind to this class (a type of the global namespace
' comes before the System.Diagnostics import), which runs xdg-open with the address itself.
Friend Class Process
    ''' <summary>Starts xdg-open with the address and returns without waiting for it.</summary>
    Shared Function Start(fileName As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("xdg-open", """" & fileName & """") With {.UseShellExecute = False})
    End Function
End Class
