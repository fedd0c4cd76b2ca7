Imports System.Globalization

''' <summary>The calculation window, begun behind the licence check.</summary>
<Collection("program")>
Public Class CalculationTests

    ''' <summary>Four windows facing four ways from a north point of 90, on 20 m² of floor.</summary>
    Private Const Fene As String =
        "'W3','600.00','600.00','FIXED','200.00','100.00', 0,'4.00','0.40'" & vbLf &
        "'W1','1500.00','900.00','HINGED','715.00','175.00', 90,'5.93','0.57'" & vbLf &
        "'W2','1200.00','1000.00','SLIDING','100.00','100.00', 270,'3.50','0.60'" & vbLf &
        "'W4','2000.00','1500.00','DOOR','900.00','150.00', 180,'4.40','0.44'" & vbLf
    Private Const Orient As String = "90,'20'"

    ''' <summary>Tag, area, direction, factor, max, U limit and SHGC limit of each row, and the marked cells.</summary>
    Private Shared Function Rows(form As Form2) As String()
        ' Cells 0, 4, 7, 8, 9, 10 and 12 are joined with spaces, cell 9 formatted with 0.## when
        ' it holds a number so that 580.50 prints as 580.5; then " !n" is added for each cell
        ' whose back colour is MistyRose, in column order.
        Return form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(
            Function(r) String.Format(CultureInfo.InvariantCulture, "{0} {1} {2} {3} {4:0.##} {5} {6}",
                                      r.Cells(0).Value, r.Cells(4).Value, r.Cells(7).Value, r.Cells(8).Value, r.Cells(9).Value, r.Cells(10).Value, r.Cells(12).Value) &
                        String.Concat(r.Cells.Cast(Of DataGridViewCell)().Where(Function(c) c.Style.BackColor = Drawing.Color.MistyRose).Select(Function(c) " !" & c.ColumnIndex))).ToArray()
    End Function

    <Fact>
    Sub Calculate_FillsTheGridSortedByTagWithLimitsAndFailingPairsMarked()
        ' The directions follow from the angles and a north point of 90: W1 at 90 reads N, W3 at 0
        ' reads E, W4 at 180 reads W and W2 at 270 reads S. Areas are width × height in mm over
        ' 10⁶, so W1's 1500 × 900 gives 1.35.
        Dim form = Stand.ShowForm2(Fene, Orient)
        Ui.Run(Sub()
                   ' Only W1 is marked: its last two schedule values, 5.93 and 0.57, exceed 4.40
                   ' and 0.44, and cells 10 to 13 turn MistyRose. W4's 4.40 and 0.44 equal the
                   ' limits and stay unmarked, so a value at its limit passes.
                   Assert.Equal({"W1 1.35 N 0.54 580.5 4.40 0.44 !10 !11 !12 !13",
                                 "W2 1.20 S 0.54 594 4.40 Any Solution",
                                 "W3 0.36 E 0.54 378 4.40 0.44",
                                 "W4 3.00 W 0.54 891 4.40 0.44"}, Rows(form))
                   ' The summary adds the four areas, 1.35 + 1.20 + 0.36 + 3.00 = 5.91, and gives
                   ' 5.91 / 20 × 100 = 29.55 as the glazing percentage.
                   Assert.Equal({"Aberdeen", "32.476", "1", "20.00", "5.91", "29.55"},
                                {form.ComboBox1.Text, form.TextBox1.Text, form.TextBox2.Text, form.TextBox3.Text, form.TextBox4.Text, form.TextBox5.Text})
               End Sub)
        Assert.EndsWith("Exported Successfully.", Ui.Messages.Single())
    End Sub

    <Fact>
    Sub Calculate_EmptyScheduleGivesTheRowOfTheDefaultLine()
        Dim expected As String() = Nothing
        ' This single line, tagged W1/1 and facing 180, yields rows that are captured first so
        ' they can be compared with what an empty schedule gives.
        Dim form = Stand.ShowForm2("'W1/1','1500.00','900.00','HINGED W/D: 6.38mm Clear  (Single)','715.00','175.00', 180,'5.93','0.57'", Orient)
        Ui.Run(Sub() expected = Rows(form))
        ' An empty schedule must yield the very same rows, so the form falls back to that line
        ' when there is none.
        form = Stand.ShowForm2("", Orient)
        Ui.Run(Sub() Assert.Equal(expected, Rows(form)))
    End Sub

    <Fact>
    Sub Calculate_TakesShadingLimitOnlyWhenNoWindowFailsAndAnySolutionUpTo20Percent()
        ' Only W3's fifth field changes, from 200.00 to 400.00, yet W1's last limit moves from
        ' 0.44 to 0.53, so one window's figures feed the limits shown on another row.
        Dim form = Stand.ShowForm2(Fene.Replace("'200.00','100.00', 0", "'400.00','100.00', 0"), Orient)
        Ui.Run(Sub() Assert.Equal("W1 1.35 N 0.54 580.5 4.40 0.53 !10 !11 !12 !13", Rows(form)(0)))
        ' With 30 m² the glazing is 5.91 / 30 × 100 = 19.70, under 20, so both of W1's limits read
        ' Any Solution and none of its cells is marked.
        form = Stand.ShowForm2(Fene, "90,'30'")
        Ui.Run(Sub()
                   Assert.Equal("W1 1.35 N 0.54 580.5 Any Solution Any Solution", Rows(form)(0))
                   Assert.Equal("19.70", form.TextBox5.Text)
               End Sub)
    End Sub

    <Fact>
    Sub PickTown_SetsLatitudeAndZoneAndRebuildsTheGrid()
        Dim form = Stand.ShowForm2(Fene, Orient)
        Ui.Run(Sub()
                   ' Setting SelectedItem alone must update the latitude and zone and rebuild the
                   ' grid, with no button pressed.
                   form.ComboBox1.SelectedItem = "Durban"
                   Assert.Equal({"29.847", "5H "}, {form.TextBox1.Text, form.TextBox2.Text})
                   ' Only the factor and max columns change: each max is the factor times an
                   ' amount fixed for the window. For W1 that is 1075 × 0.54 = 580.5 for the first
                   ' town and 1075 × 0.46 = 494.5 for Durban.
                   Assert.Equal({"W1 1.35 N 0.46 494.5 4.40 0.44 !10 !11 !12 !13",
                                 "W2 1.20 S 0.46 506 4.40 Any Solution",
                                 "W3 0.36 E 0.46 322 4.40 0.44",
                                 "W4 3.00 W 0.46 759 4.40 0.44"}, Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub TableC1_ListsEveryPlaceOnceTitledLatitudeAndClosingItKeepsTheTowns()
        Dim form = Stand.ShowForm2(Fene, Orient)
        Ui.Run(Sub()
                   ' Button1 is clicked twice so that a second open is tested: the row count must
                   ' still equal the town list, and no pair of first two cells may repeat.
                   form.Button1.PerformClick()
                   form.Button1.PerformClick()
                   Dim grid = Forms.Form3.DataGridView1
                   Assert.True(Forms.Form3.Visible AndAlso Forms.Form3.TopMost)
                   Assert.Equal("Latitude", Forms.Form3.Text)
                   Assert.Equal(6, grid.ColumnCount)
                   Assert.Equal(form.ComboBox1.Items.Count, grid.RowCount)
                   Assert.Equal(grid.RowCount, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & r.Cells(1).Value).Distinct().Count())
                   ' Form3_FormClosing cancels the close and hides the form, so the grid that the
                   ' town lookup reads survives and Durban still gets its latitude.
                   Forms.Form3.Close()
                   form.ComboBox1.SelectedItem = "Durban"
                   Assert.Equal("29.847", form.TextBox1.Text)
               End Sub)
    End Sub

    <Fact>
    Sub Table4_ListsTenBandsLeavesTableC1TitleAndClosingItKeepsTheBands()
        Dim form = Stand.ShowForm2(Fene, Orient)
        Ui.Run(Sub()
                   form.Button1.PerformClick()
                   ' Opening Table 4 after Table C.1 must leave Form3's title as Latitude.
                   form.Button4.PerformClick()
                   Assert.True(Forms.Form4.Visible AndAlso Forms.Form4.TopMost)
                   Assert.Equal({10, 4}, {Forms.Form4.DataGridView1.RowCount, Forms.Form4.DataGridView1.ColumnCount})
                   Assert.Equal({"Latitude", "Orientation"}, {Forms.Form3.Text, Forms.Form4.Text})
                   ' Form4 also only hides on close, and the W1 row rebuilt after Durban is picked
                   ' shows that its bands are still read.
                   Forms.Form4.Close()
                   form.ComboBox1.SelectedItem = "Durban"
                   Assert.Equal("W1 1.35 N 0.46 494.5 4.40 0.44 !10 !11 !12 !13", Rows(form)(0))
               End Sub)
    End Sub

    <Fact>
    Sub Export_WritesBlockWithTheTableAndSummaryAndInsertsIt()
        Dim form = Stand.ShowForm2(Fene, Orient)
        Dim dxf = Path.Combine(Stand.Folder, "FeneTable.dxf")
        ' The file is deleted first so the assertions read only what this export writes.
        File.Delete(dxf)
        Ui.Run(Sub() form.Button3.PerformClick())
        Assert.EndsWith("Exported Successfully.", Ui.Messages.Last())
        ' Line ends are folded to LF so the checks hold whether the writer used CRLF or LF.
        Dim text = File.ReadAllText(dxf).Replace(vbCrLf, vbLf)
        ' Everything from the ENTITIES line on is the entity part; what comes before holds the
        ' header and the block definition.
        Dim entities = text.Substring(text.IndexOf(vbLf & "ENTITIES" & vbLf))
        Dim block = text.Substring(0, text.Length - entities.Length)
        Assert.Contains(vbLf & "BLOCK" & vbLf & "8" & vbLf & "0" & vbLf & "2" & vbLf & "FenestrationTable" & vbLf, block)
        For Each value In {"FENESTRATION CALCULATIONS", "Tag", "W1", "W2", "W3", "W4", "Summary", "City/Town", "Aberdeen", "32.476", "Glazing %", "20.00", "5.91", "29.55"}
            ' Each text is written as group code 1 followed by its value, so LF, 1, LF, value, LF
            ' finds it among the block's TEXT entities.
            Assert.Contains(vbLf & "1" & vbLf & value & vbLf, block)
        Next
        ' The entity section must hold exactly one INSERT of FenestrationTable at 0,0,0 and
        ' nothing else before ENDSEC and EOF; a zero Double prints as 0 in invariant culture.
        Assert.Equal(vbLf & "ENTITIES" & vbLf & "0" & vbLf & "INSERT" & vbLf & "8" & vbLf & "0" & vbLf & "2" & vbLf & "FenestrationTable" & vbLf &
                     "10" & vbLf & "0" & vbLf & "20" & vbLf & "0" & vbLf & "30" & vbLf & "0" & vbLf & "0" & vbLf & "ENDSEC" & vbLf & "0" & vbLf & "EOF" & vbLf, entities)
    End Sub

    <Fact>
    Sub Options_InstallsTheFullOrTheLTPalette()
        Dim form = Stand.ShowForm2(Fene, Orient)
        Try
            For Each product In {"AutoCAD", "AutoCAD LT"}
                ' Each pass writes the registry values for that product before the palette is
                ' installed, and the palette folder is emptied so that Single finds just the file
                ' this pass installs.
                Stand.CadHost(product)
                Array.ForEach(Directory.GetFiles(Stand.Palettes), AddressOf File.Delete)
                Ui.Run(Sub()
                           form.Button2.PerformClick()
                           Assert.True(Forms.Form5.Visible AndAlso Forms.Form5.TopMost)
                           Forms.Form5.Button1.PerformClick()
                       End Sub)
                ' The LT product must get the _LT palette file and the full product the other one.
                Assert.EndsWith(If(product.EndsWith("LT"), " - Fenestrations_LT.atc", " - Fenestrations.atc"), Directory.GetFiles(Stand.Palettes).Single())
            Next
            ' No CAD program's values in the registry: nothing to install into, and no failure.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Autodesk")
            Ui.Run(Sub() Forms.Form5.Button1.PerformClick())
        Finally
            ' This runs after the key is deleted, and also when an assertion fails, so the full
            ' product's values are back in place for the other tests.
            Stand.CadHost("AutoCAD")
        End Try
    End Sub

    <Fact>
    Sub Activated_WritesTheMissingSupportFiles()
        Dim form = Stand.ShowForm2(Fene, Orient)
        ' files(1) is Orient.txt, files(2) and files(3) are F1 and F2, files(4) is netDxf.dll and
        ' files(5) is the drawing added below; the later checks index by these positions.
        Dim files = {"Fene.txt", "Orient.txt", "F1.txt", "F2.txt", "netDxf.dll"}.Select(Function(f) Path.Combine(Stand.Folder, f)).ToList()
        files.Add(Path.Combine(Stand.Folder, "C:", "SANS-XA", "Library", "XA - Fenestrations.dwg"))
        files.Add(Path.Combine(Stand.Palettes, "XA2 - Fenestrations.atc"))
        files.ForEach(AddressOf File.Delete)
        ' One activation must write every deleted file again, the drawing and the palette
        ' included.
        Ui.Run(Sub() Stand.Raise(form, "OnActivated", EventArgs.Empty))
        Assert.All(files, Sub(f) Assert.True(File.Exists(f), f))
        Assert.Equal("45,'250'", File.ReadAllText(files(1)).Trim())
        Assert.Equal("netDxf", AssemblyName.GetAssemblyName(files(4)).Name)
        ' The attribute lists end at their last entry, whole, with no line break after it; picking
        ' a town writes them the same way.
        Dim endsWhole = Sub()
                            Assert.EndsWith(vbLf & "L7 C199000", File.ReadAllText(files(2)))
                            Assert.EndsWith(vbLf & "AREAS C199000", File.ReadAllText(files(3)))
                        End Sub
        endsWhole()
        ' Only F1 and F2 are deleted, and picking a town must then write both again, ending the
        ' same way the activation left them.
        files.GetRange(2, 2).ForEach(AddressOf File.Delete)
        Ui.Run(Sub() form.ComboBox1.SelectedItem = "Durban")
        endsWhole()
        ' No CAD program's values in the registry: the palette is skipped, and no failure.
        Try
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Autodesk")
            Ui.Run(Sub() Stand.Raise(form, "OnActivated", EventArgs.Empty))
        Finally
            Stand.CadHost("AutoCAD")
        End Try
        ' The drawing already in the library is left alone, even while the CAD program holds it open.
        Using drawing = File.Open(files(5), FileMode.Open, FileAccess.Read, FileShare.None)
            Ui.Run(Sub() Stand.Raise(form, "OnActivated", EventArgs.Empty))
        End Using
    End Sub

    <Fact>
    Sub Close_SavesThePickedTownAndTheNextStartSelectsIt()
        Dim form = Stand.ShowForm2(Fene, Orient)
        Ui.Run(Sub()
                   form.ComboBox1.SelectedItem = "Durban"
                   ' Closing must dispose Form2, not just hide it.
                   form.Close()
                   Assert.True(form.IsDisposed)
               End Sub)
        ' Save followed by Reload goes through the settings file, where MySettings_SettingsSaving
        ' reassigns each value so that it is written out.
        MySettings.Default.Save()
        MySettings.Default.Reload()
        Assert.Equal("Durban", MySettings.Default.Location)
        form = Stand.ShowForm2(Fene, Orient, "Durban")
        Ui.Run(Sub() Assert.Equal({"Durban", "29.847"}, {form.ComboBox1.SelectedItem, form.TextBox1.Text}))
        ' A saved town that is no longer listed selects the first, as an empty one does.
        form = Stand.ShowForm2(Fene, Orient, "Atlantis")
        Ui.Run(Sub() Assert.Equal({"Aberdeen", "32.476"}, {form.ComboBox1.SelectedItem, form.TextBox1.Text}))
        Assert.EndsWith("Exported Successfully.", Ui.Messages.Single())
    End Sub

    <Fact>
    Sub Load_OrientLineWithoutComma_SaysMissingDataAndCloses()
        ' An Orient line without the comma between its two values must stop loading with Missing
        ' data! and dispose the form.
        Dim form = Stand.ShowForm2(Fene, "90 20")
        Assert.StartsWith("Missing data!", Ui.Messages.Single())
        Ui.Run(Sub() Assert.True(form.IsDisposed))
    End Sub
End Class
