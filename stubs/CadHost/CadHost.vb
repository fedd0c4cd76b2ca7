' Stand-in for the CAD host: writes the registry values that the CAD program leaves under
' HKCU\SOFTWARE\Autodesk for the product named by the first argument (a full or an "LT" product),
' points its ToolPalettePath at a folder it creates, and creates the folders that the plug-in
' leaves (C:\SANS-XA\Library and C:\SANS-XA\Fenestrations). Under MONO_IOMAP=all a drive path
' means that path under the working directory, which is the folder given as the second argument
' (the current one when omitted).
' Usage: CadHost.exe PRODUCT [FOLDER]
Module CadHost

    <DllImport("libc")>
    Private Function symlink(target As String, linkPath As String) As Integer
    End Function

    Sub Main(args As String())
        Dim folder As String = If(args.Length > 1, args(1), Directory.GetCurrentDirectory())
        Dim palettes As String = Path.Combine(folder, "CAD", "ToolPalette")
        Directory.CreateDirectory(palettes)
        For Each name In {"Library", "Fenestrations"}
            Directory.CreateDirectory(Path.Combine(folder, "C:", "SANS-XA", name))
            ' MONO_IOMAP maps the drive path when a file is written there, but Directory.Exists
            ' looks the relative path up by its literal name, so that name links to the folder.
            symlink("C:/SANS-XA/" & name, Path.Combine(folder, "C:\SANS-XA\" & name))
        Next

        Dim key As String = "HKEY_CURRENT_USER\SOFTWARE\Autodesk"
        Registry.SetValue(key, "CurProd", args(0))
        key &= "\" & args(0)
        Registry.SetValue(key, "CurVer", "R24.0")
        key &= "\R24.0"
        Registry.SetValue(key, "CurVer", "ACAD-7101")
        key &= "\ACAD-7101"
        Registry.SetValue(key, "RoamableRootFolder", Path.Combine(folder, "CAD"))
        Registry.SetValue(key & "\Profiles", "", "Default")
        Registry.SetValue(key & "\Profiles\Default\General", "ToolPalettePath", palettes)
        Console.WriteLine(args(0) & ": ToolPalettePath " & palettes)
    End Sub

End Module
