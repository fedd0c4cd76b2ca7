Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' What every test starts from: the licence server stand-in running and the LicenseServer setting
''' pointed at it, the CAD host stand-in's registry values and folders in the program's folder, and
''' a fresh start of the program (no forms, no saved licence, nothing loaded).
''' </summary>
Public Class Stand
    Implements IDisposable

    Friend Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Friend Shared ReadOnly Palettes As String = Path.Combine(Folder, "CAD", "ToolPalette")
    Private Shared ReadOnly printed As New List(Of String)
    Private ReadOnly server As Process
    Private Shared address As String

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = Process.Start(New ProcessStartInfo("mono", "LicenseServer.exe " & port) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Folder})
        AddHandler server.OutputDataReceived, Sub(s, e)
                                                  SyncLock printed
                                                      If e.Data IsNot Nothing Then printed.Add(e.Data)
                                                  End SyncLock
                                              End Sub
        server.BeginOutputReadLine()
        Posts(1)
        address = "http://127.0.0.1:" & port & "/"
        ' The address GetLicenseInPost and DeleteEntry choose for the program's own name
        ' (FenestrationEd2); under the test host the executable has another name.
        GetType(Module1).GetField("POSTpath", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, address & "branovia/fenestration/")
        CadHost("AutoCAD")
        ' Deactivation deletes netDxf.dll and Form2_Activated writes it back; a run that stopped
        ' between the two leaves it missing.
        Dim library = Path.Combine(Folder, "netDxf.dll")
        If Not File.Exists(library) Then File.WriteAllBytes(library, Resources.netDxf)
        LoadLibrary()
    End Sub

    ''' <summary>Loaded now, as the program has it loaded when deactivation deletes the file.</summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Shared Sub LoadLibrary()
        Assert.NotNull(GetType(netDxf.DxfDocument).Assembly)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub

    ''' <summary>Run in this process, whose registry reads keep what they have read once.</summary>
    Shared Sub CadHost(product As String)
        Assembly.LoadFrom(Path.Combine(Folder, "CadHost.exe")).EntryPoint.Invoke(Nothing, {New String() {product, Folder}})
    End Sub

    ''' <summary>The lines the stand-in has printed, after waiting a little for the expected count.</summary>
    Shared Function Posts(Optional expected As Integer = 0) As String()
        For i = 1 To 50
            SyncLock printed
                If printed.Count >= expected Then Return printed.ToArray()
            End SyncLock
            Threading.Thread.Sleep(100)
        Next
        SyncLock printed
            Return printed.ToArray()
        End SyncLock
    End Function

    ''' <summary>A new start of the program: forms gone, settings at their defaults, lists empty.</summary>
    Shared Sub NewStart()
        Ui.Run(Sub()
                   With MyProject.Forms
                       .Form1 = Nothing : .Form2 = Nothing : .Form3 = Nothing : .Form4 = Nothing : .Form5 = Nothing : .Form6 = Nothing
                   End With
               End Sub)
        For Each name In {"ListChangeRunCalcFene", "ListChangeRunCalcOrient"}
            CType(GetType(Module1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), List(Of String)).Clear()
        Next
        With MySettings.Default
            .Item("LicenseServer") = address
            .s = "0" : .p = "" : .l = "" : .Location = "" : .ForceClose = "false"
        End With
        SyncLock printed
            printed.Clear()
        End SyncLock
        Ui.Reset()
    End Sub

    ''' <summary>
    ''' Writes the CAD plug-in's files and shows Form2 behind the licence check, as a licensed start
    ''' does: setting s is "1" in memory only.
    ''' </summary>
    Shared Function ShowForm2(fene As String, orient As String, Optional location As String = "") As Form2
        NewStart()
        MySettings.Default.Location = location
        File.WriteAllText(Path.Combine(Folder, "Fene.txt"), fene)
        File.WriteAllText(Path.Combine(Folder, "Orient.txt"), orient)
        Dim form As Form2 = Nothing
        Ui.Run(Sub()
                   MySettings.Default.s = "1"
                   form = MyProject.Forms.Form2
                   form.Show()
               End Sub)
        Return form
    End Function

    ''' <summary>Raises a control's event as the user's action does (Activated, DoubleClick, MouseClick).</summary>
    Shared Sub Raise(control As Control, onEvent As String, args As EventArgs)
        control.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(control, {args})
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of Stand)
End Class
