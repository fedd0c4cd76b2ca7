''' <summary>The licence window and what it starts.</summary>
<Collection("program")>
Public Class LicenceTests

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so NewStart runs before each one; the shared
    ''' Collection keeps these tests from running alongside CalculationTests.
    ''' </summary>
    Public Sub New()
        Stand.NewStart()
    End Sub

    <Fact>
    Sub Start_WithoutSavedLicence_ShowsLicenceWindowAndKeepsForm2HiddenUntilItCloses()
        ' No saved settings file: the first start never assigns s, and the next reads what it saved.
        Dim local = Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData))
        ' Deleting the folders named FenestrationEd2.Tests_* under local application data removes
        ' the user settings file, so Reload falls back to the defaults.
        For Each saved In local.GetDirectories().SelectMany(Function(d) d.GetDirectories("FenestrationEd2.Tests_*"))
            saved.Delete(True)
        Next
        MySettings.Default.Reload()
        For start = 1 To 2
            Ui.Run(Sub()
                       Checklicense()
                       Dim main = Forms.Form2
                       main.Show()
                       Assert.True(Forms.Form1.Visible)
                       Assert.False(main.Visible)
                       ' Form1_FormClosed closes the hidden Form2, which is why main must be
                       ' disposed.
                       Forms.Form1.Close()
                       Assert.True(main.IsDisposed)
                   End Sub)
            MySettings.Default.Save()
            MySettings.Default.Reload()
            Assert.Equal("0", MySettings.Default.s)
        Next
        ' Without a saved order number neither start posts to the server.
        Assert.Empty(Stand.Posts())
    End Sub

    <Fact>
    Sub Start_WithSavedLicence_ChecksItAtOnce()
        MySettings.Default.p = "ORD-7"
        MySettings.Default.l = "ann@example.com"
        Ui.Run(Sub() Checklicense())
        ' The body gives the order number, the PC_ID and the email, in that order. LicenseServer
        ' answers SendPCID with Invalid Order No, and the message shows it with an exclamation
        ' mark added.
        Assert.Equal("/branovia/fenestration/ SendPCID=ORD-7," & MySettings.Default.PC_ID & ",ann@example.com", Stand.Posts(1).Single())
        Assert.Equal({"Invalid Order No!"}, Ui.Messages)
    End Sub

    <Fact>
    Sub Activate_IsRefusedAndLeavesForm2Hidden()
        Ui.Run(Sub()
                   Forms.Form2.Show()
                   Forms.Form1.Show()
                   Forms.Form1.TextBox4.Text = "ORD-1"
                   Forms.Form1.TextBox5.Text = "bob@example.com"
                   Forms.Form1.Button2.PerformClick()
                   Assert.False(Forms.Form2.Visible)
                   Assert.True(Forms.Form1.Visible)
               End Sub)
        Assert.Equal({"Invalid Order No!"}, Ui.Messages)
        ' A refusal changes neither setting: s stays "0" and p stays empty.
        Assert.Equal("0", MySettings.Default.s)
        Assert.Equal("", MySettings.Default.p)
        Assert.StartsWith("/branovia/fenestration/ SendPCID=ORD-1,", Stand.Posts(1).Single())
    End Sub

    <Fact>
    Sub Activate_WithBothBoxesEmpty_PostsNothing()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.TextBox1.Text = "old"
                   ' With both boxes empty the click still clears TextBox1, but it posts nothing
                   ' and shows no message.
                   Forms.Form1.Button2.PerformClick()
                   Assert.Equal("", Forms.Form1.TextBox1.Text)
               End Sub)
        Assert.Empty(Stand.Posts())
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Sub RequestTrial_ShowsRefusalClosesForm6AndGivesForm1Back()
        Ui.Answer("Yes")
        Ui.Run(Sub()
                   Dim main = Forms.Form2
                   main.Show()
                   Forms.Form1.Show()
                   Forms.Form1.Button1.PerformClick()
                   ' Form1 stays disabled while Form6 is up; Form6_FormClosed enables it again,
                   ' and after the request Form6 must be gone from the open forms.
                   Assert.False(Forms.Form1.Enabled)
                   Assert.True(Forms.Form6.Visible AndAlso Forms.Form6.TopMost)
                   Forms.Form6.TextBox1.Text = "Ann"
                   Forms.Form6.TextBox2.Text = "ann@example.com"
                   Forms.Form6.Button1.PerformClick()
                   Assert.True(Forms.Form1.Enabled)
                   Assert.False(Application.OpenForms.OfType(Of Form6)().Any())
                   Forms.Form1.Close()
                   Assert.True(main.IsDisposed)
               End Sub)
        ' EmailBH carries the name, the email and then the PC_ID, unlike SendPCID and DeleteEntry,
        ' which put the PC_ID second.
        Assert.Equal("/branovia/fenestration/ EmailBH=Ann,ann@example.com," & MySettings.Default.PC_ID, Stand.Posts(1).Single())
        Assert.Equal("Request refused: this server grants no licences.", Ui.Messages.Last())
    End Sub

    ''' <summary>
    ''' Points BROWSER, which xdg-open reads when no desktop is detected, at a script that logs each
    ''' address it is handed, and returns the log.
    ''' </summary>
    Private Shared Function BrowserLog() As String
        Dim log = Path.Combine(Stand.Folder, "browser.log")
        Dim script = Path.Combine(Stand.Folder, "browser.sh")
        File.Delete(log)
        ' The log path is single-quoted in the script and $1 is double-quoted, so spaces in the
        ' folder or in the address stay within one argument.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & log & "'" & vbLf)
        ' chmod makes the script executable so it can be run by its path, and WaitForExit ensures
        ' that is done before BROWSER is set.
        Process.Start("chmod", "+x " & script).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", script)
        Return log
    End Function

    ''' <summary>The addresses logged, after waiting a little for the expected count.</summary>
    Private Shared Function Handed(log As String, expected As Integer) As String()
        ' The log is checked up to 100 times, 100 ms apart, about 10 s in all, because xdg-open is
        ' started without being waited for; on timeout whatever was logged is returned and the
        ' count assertion fails.
        For i = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= expected Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(File.Exists(log), File.ReadAllLines(log), {})
    End Function

    ''' <summary>
    ''' Built once, from the day the class is first used, as yyyyMMdd followed by
    ''' _License%20Request, the form the handed addresses carry.
    ''' </summary>
    Private Shared ReadOnly Subject As String = "&su=" & Date.Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "_License%20Request&"

    <Fact>
    Sub RequestSerialNumber_PutsOrderNumberOnClipboardOrClearsItAndHandsOnTheAddress()
        Dim log = BrowserLog()
        ' Reflection sets Module1's non-public shared field PCID to Nothing; the target argument
        ' is Nothing because the field is shared.
        GetType(Module1).GetField("PCID", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        For Each orderNo In {"ORD-9", ""}
            Ui.Answer("Yes")
            Ui.Run(Sub()
                       Forms.Form1.Show()
                       Clipboard.SetText("before")
                       Forms.Form1.TextBox4.Text = orderNo
                       Forms.Form1.Button3.PerformClick()
                       ' With ORD-9 the clipboard holds the order number; with an empty box it
                       ' ends empty, not still holding "before".
                       Assert.Equal(orderNo, Clipboard.GetText())
                   End Sub)
        Next
        Assert.Equal("Would you like to request a serial number?", Ui.Messages.Last())
        ' CheckPCID sets PC_ID, so the expected body below is built from the value it leaves.
        CheckPCID()
        Dim addresses = Handed(log, 2)
        ' One address is expected per request, two in all.
        Assert.Equal(2, addresses.Length)
        Assert.All(addresses, Sub(a) Assert.Contains(Subject & "body=Hello%20BRANOVIA%20Team%0A%0AMy%20Product%20ID%20is:%20%20" & MySettings.Default.PC_ID & "%0A", a))
    End Sub

    <Fact>
    Sub Deactivate_PostsRemovalUnlocksBoxesAndRemovesPaletteAndWorkingFiles()
        Dim working = {"Fene.txt", "Orient.txt", "F1.txt", "F2.txt", "FeneTable.dxf"}.Select(Function(f) Path.Combine(Stand.Folder, f)).ToList()
        working.Add(Path.Combine(Stand.Palettes, "XA2 - Fenestrations.atc"))
        For Each f In working
            File.WriteAllText(f, "x")
        Next
        working.Add(Path.Combine(Stand.Folder, "netDxf.dll"))
        MySettings.Default.p = "ORD-2"
        MySettings.Default.l = "cy@example.com"
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.TextBox4.Text = "ORD-2"
                   Forms.Form1.TextBox5.Text = "cy@example.com"
                   Forms.Form1.TextBox4.Enabled = False
                   Forms.Form1.TextBox5.Enabled = False
                   Forms.Form1.Button2.Text = "Deactivate"
                   ' With the button reading Deactivate, the click posts DeleteEntry and turns the
                   ' label back to Activate.
                   Forms.Form1.Button2.PerformClick()
                   Assert.Equal("Activate", Forms.Form1.Button2.Text)
                   Assert.True(Forms.Form1.TextBox4.Enabled AndAlso Forms.Form1.TextBox5.Enabled)
               End Sub)
        Assert.Equal("/branovia/fenestration/ DeleteEntry=ORD-2," & MySettings.Default.PC_ID & ",cy@example.com", Stand.Posts(1).Single())
        ' Both p and l must be emptied.
        Assert.Equal("", MySettings.Default.p & MySettings.Default.l)
        ' Every working file must be gone, the palette file and netDxf.dll included, though the
        ' dll was not written here.
        Assert.All(working, Sub(f) Assert.False(File.Exists(f), f))
    End Sub

    <Fact>
    Sub CheckPCID_GivesTheVolumeSerialAsHexPairs()
        CheckPCID()
        Dim first = MySettings.Default.PC_ID
        ' At most eight hex digits: a first group of two or three, then pairs.
        Assert.Matches("^(?!.{12})[0-9A-F]{2,3}(-[0-9A-F]{2}){0,3}$", first)
        CheckPCID()
        ' A second call must give the same value.
        Assert.Equal(first, MySettings.Default.PC_ID)
        Assert.NotEqual("FF-FF-FF-FF", first)
    End Sub

    <Fact>
    Sub MoreOptions_DisablesForm2UntilForm1Closes()
        Dim form = Stand.ShowForm2("'W1','1500','900','HINGED','715','175', 180,'5.93','0.57'", "45,'250'")
        Ui.Run(Sub()
                   ' Double-clicking Panel1 disables Form2 and shows Form1; Form1_FormClosed sets
                   ' Form2.Enabled back to True, which the last assertion checks.
                   Stand.Raise(form.Panel1, "OnDoubleClick", EventArgs.Empty)
                   Assert.False(form.Enabled)
                   Assert.True(Forms.Form1.Visible AndAlso Forms.Form1.TopMost)
                   Forms.Form1.Close()
                   Assert.True(form.Enabled)
               End Sub)
    End Sub

    <Fact>
    Sub RequestActivation_AsksThenHandsOnAndGivesForm2Back()
        Dim form = Stand.ShowForm2("'W1','1500','900','HINGED','715','175', 180,'5.93','0.57'", "45,'250'")
        Ui.Answer("Yes")
        Dim log = BrowserLog()
        CheckPCID()
        Ui.Run(Sub()
                   ' A left click on Label10 asks Request Activation? and, once answered, hands on
                   ' an address whose greeting differs from the serial request's, leaving Form2
                   ' enabled.
                   Stand.Raise(form.Label10, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                   Assert.True(form.Enabled)
               End Sub)
        Assert.Equal("Request Activation?", Ui.Messages.Last())
        Assert.Contains(Subject & "body=Hello%20XA2%20Team%0A%0AMy%20Product%20ID%20is:%20%20" & MySettings.Default.PC_ID & "%0A", Handed(log, 1).Single())
    End Sub
End Class
