' Builds a fenestration table for a chosen city and exports it as a DXF drawing. On load it makes
' sure Fene.txt and Orient.txt exist, checks the first field of Orient.txt, fills Form3's and
' Form4's grids, lists the cities from Form3's grid, runs the calculation into DataGridView1,
' restores the saved city and clicks Button3 to export. ExportDXF turns DataGridView1 into a
' bordered table with a summary band below it, wrapped in one block. Activation seeds more text
' files and writes embedded resources to disk, including a tool palette file whose folder is found
' in the registry. Closing saves the city and exits the application once.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports netDxf
Imports netDxf.Collections
Imports netDxf.Entities
Imports netDxf.Tables

Public Class Form2

    ''' <summary>
    ''' Visibility follows only the setting: when it is "0" the form stays hidden even when Show is
    ''' called. The handle is created on the first call so the form has a window even while hidden,
    ''' which Me.Invoke in Form2_Load and the IsHandleCreated check in Form2_Closing need.
    ''' </summary>
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If Not Me.IsHandleCreated Then
            Me.CreateHandle()
            value = False
        End If
        If My.Settings.s = "0" Then
            MyBase.SetVisibleCore(False)
        Else
            MyBase.SetVisibleCore(True)
        End If
    End Sub


    ''' <summary>
    ''' CreateLatitude runs before AddLatitude, the same order Form2_Load uses, and the form is
    ''' shown only after both have run.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Form3's grid is cleared first so rows from an earlier click are not kept alongside the
        ' new ones.
        Form3.DataGridView1.Rows.Clear()
        CreateLatitude()
        AddLatitude()
        Form3.Show()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as Button1 for Form4: the grid is cleared first so a repeated click
    ''' does not keep the earlier rows next to the new ones.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Form4.DataGridView1.Rows.Clear()
        CreateOrientation()
        AddOrientation()
        Form4.Show()
    End Sub

    ''' <summary>
    ''' A setting of "0" hides the form and skips everything else. Otherwise all the work is inside
    ''' one Try, so any failure has the same result: missing files, a malformed Orient.txt, an empty
    ''' city list or a forced close all show "Missing data!" and close the form.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.s = "0" Then
            Me.Hide()
        Else

            Try
                ' Only a missing Fene.txt is written, with one default record; an existing file is
                ' left as it is.
                If File.Exists(My.Application.Info.DirectoryPath & "\Fene.txt") Then
                Else
                    Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\Fene.txt")
                        sw.WriteLine("'W1/1','1500.00','900.00','HINGED W/D: 6.38mm Clear  (Single)','715.00','175.00', 180,'5.93','0.57'")

                    End Using
                End If
                Dim orientLines As String()
                If File.Exists(My.Application.Info.DirectoryPath & "\Orient.txt") Then
                    Dim orientStr As String
                    ' Orient.txt is cut down to its first line, trimmed, and written back without
                    ' a line break, so any later lines are dropped. For example "45,'250'"
                    ' followed by a second line becomes just "45,'250'".
                    orientLines = File.ReadAllLines(My.Application.Info.DirectoryPath & "\Orient.txt")
                    orientStr = If(orientLines.Length > 0, orientLines(0).Trim(), String.Empty)
                    File.WriteAllText(My.Application.Info.DirectoryPath & "\Orient.txt", orientStr)

                    ' "45,'250'" splits into "45" and "'250'", and the quotes and spaces are then
                    ' trimmed from the second part. A line without a comma makes parts(1) throw,
                    ' which goes to the Catch.
                    Dim parts() As String = orientStr.Split(","c)
                    Dim floorArea As String = parts(1).Trim("'"c).Trim()

                    Dim intValue As Integer
                    ' Only a whole-number first field is checked. A first field that is not a
                    ' number passes without a message, while 0 warns and ends the process at once
                    ' through Environment.Exit.
                    If Integer.TryParse(parts(0).Trim(), intValue) Then

                        If intValue = 0 Then

                            MessageBox.Show("You missed picked the Floor Area!" & vbCrLf & "Please try again.", "Alert",
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            Environment.Exit(0)

                        Else

                        End If
                    End If

                Else
                    ' A missing Orient.txt gets a default first field of 45 and a second field of
                    ' '250', which passes the check above on the next load.
                    Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\Orient.txt")
                        sw.WriteLine("45,'250'")

                    End Using
                End If
                TextBox6.Hide()
                TextBox7.Hide()
                TextBox8.Hide()

                ' Both helper grids are filled before the city list is read from Form3's grid and
                ' before RunCalc runs.
                CreateLatitude()
                AddLatitude()
                CreateOrientation()
                AddOrientation()


                ' Item i of ComboBox1 is column 0 of Form3's row i. ComboBox1_SelectedIndexChanged
                ' depends on these indexes matching, because it reads the latitude and zone from
                ' the row with the same index.
                For i As Integer = 0 To Form3.DataGridView1.RowCount - 1
                    Dim town As String = Form3.DataGridView1.Rows(i).Cells(0).Value
                    ComboBox1.Items.Add(town)
                Next

                ' RunCalc runs before any city is selected. Selecting one below raises
                ' SelectedIndexChanged, which clears DataGridView1 and refills it through
                ' ChangeRunCalc.
                RunCalc()

                ' In Visual Basic, a string compared with Nothing by = is also true when it is
                ' empty, so an empty saved location selects the first city too. With no cities
                ' loaded, selecting index 0 throws and goes to the catch below. Otherwise the
                ' first item containing the saved text is selected. If none contains it, the first
                ' city is selected as for an empty one. Setting SelectedIndex raises
                ' SelectedIndexChanged, which rebuilds the grid.
                If My.Settings.Location = Nothing Then
                    ComboBox1.SelectedIndex = 0
                Else
                    For i As Integer = 0 To ComboBox1.Items.Count - 1
                        Dim comboItem As String = ComboBox1.Items(i).ToString()
                        ' The match uses Contains, not equality. A saved "Cape" therefore selects
                        ' the first item whose text includes "Cape" anywhere.
                        If comboItem.Contains(My.Settings.Location) Then
                            ComboBox1.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    If ComboBox1.SelectedIndex = -1 Then ComboBox1.SelectedIndex = 0
                End If

                ' When ForceClose is "true", it is reset to "false" and an exception is thrown on
                ' purpose, so the Catch shows its message and closes the form. After the reset,
                ' the next load goes past this point normally.
                If My.Settings.ForceClose = "true" Then
                    My.Settings.ForceClose = "false"
                    Throw New Exception
                End If
                ' Sorting by column 0 happens before the export below, so the DXF rows follow the
                ' same order.
                DataGridView1.Sort(DataGridView1.Columns(0), ListSortDirection.Ascending)

                ' Every successful load exports FeneTable.dxf and shows the success message,
                ' without the user clicking anything.
                Button3.PerformClick()

            Catch ex As Exception
                MsgBox("Missing data!" & vbNewLine &
                           vbNewLine &
                           "Going into default mode...")

                ' Closing the form raises Form2_Closing, which saves the city if one is selected
                ' and calls Application.Exit.
                Me.Invoke(New MethodInvoker(AddressOf Me.Close))

            End Try
            TopMost = True


        End If
    End Sub


    ''' <summary>
    ''' TextBox1 and TextBox2 take cells 3 and 4 of the Form3 row with the same index as the
    ''' selected city. DataGridView1 is emptied first so ChangeRunCalc fills it from scratch for
    ''' that city, and the result is sorted by column 0 again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        DataGridView1.Rows.Clear()
        TextBox1.Text = Form3.DataGridView1.Rows(ComboBox1.SelectedIndex).Cells(3).Value
        TextBox2.Text = Form3.DataGridView1.Rows(ComboBox1.SelectedIndex).Cells(4).Value
        DataGridView1.Select()
        ChangeRunCalc()
        DataGridView1.Sort(DataGridView1.Columns(0), ListSortDirection.Ascending)
    End Sub

    ''' <summary>
    ''' FirstRun is reset to 0 on every close. The city is stored only when the form has a handle
    ''' and an item is selected, so closing with nothing selected keeps the earlier saved location.
    ''' </summary>
    Private Sub Form2_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        My.Settings.FirstRun = 0

        If Me.IsHandleCreated Then
            If ComboBox1.SelectedIndex > -1 Then
                My.Settings.Location = ComboBox1.SelectedItem.ToString()
            End If
        End If

        ' Mono's Application.Exit raises Closing on this form again; only the first pass exits.
        If Not exiting Then
            exiting = True
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Set on the first pass through Form2_Closing so that Application.Exit is called only once.
    ''' </summary>
    Private exiting As Boolean

    ''' <summary>
    ''' Exports first and then reports the selected city. When the form is topmost, the message box
    ''' can appear behind it, which is why TopMost is set again afterwards.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ExportDXF()
        MsgBox("Location: " + ComboBox1.SelectedItem.ToString() & vbNewLine &
               vbNewLine &
               "Exported Successfully.")
        TopMost = True

    End Sub

    ''' <summary>
    ''' Writes DataGridView1 as a table to FeneTable.dxf next to the executable, replacing any
    ''' earlier file. Horizontal sizes come from each grid column's pixel width halved, plus fixed
    ''' offsets; vertical sizes come from cellHeight. First the title, header and data rows are
    ''' drawn with Y = 0 at the table's bottom. Everything is then raised by three rows, and a
    ''' summary band is drawn below at fixed positions. Finally every line and text is copied into
    ''' one block, and that block is inserted in place of them.
    ''' </summary>
    Public Sub ExportDXF()
        Dim dxfPath = My.Application.Info.DirectoryPath & "\FeneTable.dxf"
        Dim dxf As New DxfDocument()
        Dim tableOrigin As New Vector2(0, 0)


        ' Define table dimensions
        Dim numRows As Integer = DataGridView1.Rows.Count
        Dim numColumns As Integer = DataGridView1.Columns.Count
        Dim cellHeight As Double = 4.4
        Dim textHeight As Double = 2.5
        Dim tableWidth As Double = 0

        ' Create table cells and text
        Dim startX As Double = tableOrigin.X


        ' Columns 1, 11 and 13 add no width. Any other column adds half its pixel width minus 9,
        ' so a 100-pixel column adds 41. Column 2 adds 20 less than that, 21 here, and column 3
        ' adds 15 more, 56 here.
        For Each column As DataGridViewColumn In DataGridView1.Columns
            If column.Index = 1 Then


            Else
                If column.Index = 11 Then

                Else
                    If column.Index = 13 Then

                    Else
                        If column.Index = 2 Then
                            tableWidth += (((column.Width / 2) - 9) - 20)
                        Else
                            If column.Index = 3 Then
                                tableWidth += (((column.Width / 2) - 9) + 15)
                            Else
                                tableWidth += ((column.Width / 2) - 9)
                            End If
                        End If
                    End If
                End If
            End If

        Next

        ' The loop runs once and places the title in the top row. With 5 rows, that row's top edge
        ' is at 7 × 4.4 = 30.8, and the text sits half a row lower at 28.6.
        For i = 0 To 0
            Dim titleRow As New Vector2(tableOrigin.X, tableOrigin.Y + ((numRows + 2 - i) * cellHeight))
            Dim titleX As Double = (tableOrigin.X + 2)
            Dim titleText As String = "FENESTRATION CALCULATIONS"
            Dim titleLocation As New Vector2(titleX, titleRow.Y - (cellHeight / 2))
            Dim title As New Text(titleText, titleLocation, textHeight)
            title.Alignment = TextAlignment.MiddleLeft
            dxf.Entities.Add(title)
        Next

        ' Add table lines
        For j As Integer = 0 To numRows + 2
            Dim cellPosition As New Vector2(tableOrigin.X, tableOrigin.Y + ((numRows + 2 - j) * cellHeight))
            Dim lineEnd As New Vector2(tableOrigin.X + tableWidth, cellPosition.Y)
            Dim lineCell As New Entities.Line(cellPosition, lineEnd)
            If j = 0 Or j = 1 Or j = 2 Or j = numRows + 2 Then
                dxf.Entities.Add(lineCell)

            End If

            ' Add text for each cell in the row
            If j = 0 Then
                Dim startX2 As Double = tableOrigin.X + 2
                For k As Integer = 0 To numColumns - 1
                    ' X positions step in a different way from tableWidth. Column 1 only moves 4
                    ' to the right, and columns 11 and 13 are neither written nor stepped. Column
                    ' 2 steps half its width minus 14, so 36 for 100 pixels, and every other
                    ' column steps half its width minus 9.
                    If k = 1 Then
                        startX2 += 4
                    Else

                        If k = 11 Then
                        Else
                            If k = 13 Then
                            Else
                                If k = 2 Then
                                    Dim column As DataGridViewColumn
                                    column = DataGridView1.Columns(k)
                                    Dim width2 As Double = (column.Width / 2) - 10 - 4
                                    Dim cellText As String = column.HeaderText
                                    Dim textPosition As New Vector2(startX2, cellPosition.Y - (cellHeight * 2) + (cellHeight / 2))
                                    Dim text As New Text(cellText, textPosition, textHeight)
                                    text.Alignment = TextAlignment.MiddleLeft
                                    dxf.Entities.Add(text)
                                    startX2 = startX2 + width2
                                Else
                                    If k = 3 Then
                                        Dim column As DataGridViewColumn
                                        column = DataGridView1.Columns(k)
                                        Dim width2 As Double = (column.Width / 2) - 9
                                        Dim cellText As String = column.HeaderText
                                        Dim textPosition As New Vector2(startX2, cellPosition.Y - (cellHeight * 2) + (cellHeight / 2))
                                        Dim text As New Text(cellText, textPosition, textHeight)
                                        text.Alignment = TextAlignment.MiddleLeft
                                        dxf.Entities.Add(text)
                                        startX2 = startX2 + width2
                                    Else
                                        Dim column As DataGridViewColumn
                                        column = DataGridView1.Columns(k)
                                        Dim width2 As Double = (column.Width / 2) - 9
                                        Dim cellText As String = column.HeaderText
                                        Dim textPosition As New Vector2(startX2, cellPosition.Y - (cellHeight * 2) + (cellHeight / 2))
                                        Dim text As New Text(cellText, textPosition, textHeight)
                                        text.Alignment = TextAlignment.MiddleLeft
                                        dxf.Entities.Add(text)
                                        startX2 = startX2 + width2
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Else

                ' Pass j writes grid row j − 1. In the last two passes (j = numRows + 1 and
                ' numRows + 2) that index is past the last row, so reading Rows throws; the empty
                ' Catch swallows it and those passes add no text.
                Dim startX2 As Double = tableOrigin.X + 2
                For k As Integer = 0 To numColumns - 1
                    Try
                        If k = 1 Then
                            startX2 += 4
                        Else
                            If k = 11 Then
                            Else

                                If k = 13 Then
                                Else
                                    If k = 2 Then
                                        Dim column As DataGridViewColumn
                                        column = DataGridView1.Columns(k)
                                        Dim width2 As Double = (column.Width / 2) - 10 - 4
                                        Dim cellText As String = DataGridView1.Rows(j - 1).Cells(k).Value
                                        Dim textPosition As New Vector2(startX2, cellPosition.Y - (cellHeight * 2) + (cellHeight / 2))
                                        Dim text As New Text(cellText, textPosition, textHeight)
                                        text.Alignment = TextAlignment.MiddleLeft
                                        dxf.Entities.Add(text)
                                        startX2 = startX2 + width2
                                    Else
                                        If k = 3 Then
                                            Dim column As DataGridViewColumn
                                            column = DataGridView1.Columns(k)
                                            Dim width2 As Double = (column.Width / 2) - 9
                                            Dim cellText As String = DataGridView1.Rows(j - 1).Cells(k).Value
                                            Dim textPosition As New Vector2(startX2, cellPosition.Y - (cellHeight * 2) + (cellHeight / 2))
                                            Dim text As New Text(cellText, textPosition, textHeight)
                                            text.Alignment = TextAlignment.MiddleLeft
                                            dxf.Entities.Add(text)
                                            startX2 = startX2 + width2
                                        Else
                                            Dim column As DataGridViewColumn
                                            column = DataGridView1.Columns(k)
                                            Dim width2 As Double = (column.Width / 2) - 9
                                            Dim cellText As String = DataGridView1.Rows(j - 1).Cells(k).Value
                                            Dim textPosition As New Vector2(startX2, cellPosition.Y - (cellHeight * 2) + (cellHeight / 2))
                                            Dim text As New Text(cellText, textPosition, textHeight)
                                            text.Alignment = TextAlignment.MiddleLeft
                                            dxf.Entities.Add(text)
                                            startX2 = startX2 + width2
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                Next

            End If

        Next

        ' Only the column 0 border goes from Y 0 up through the title row, to (numRows + 2) ×
        ' cellHeight. The other borders stop at the line under the title, so the title row has no
        ' dividers. Each border is drawn at the left edge of its column, and then x steps: by half
        ' the width plus 5 for column 0, by −10 for column 1, and by half the width minus 14 for
        ' column 2.
        startX = tableOrigin.X
        For k As Integer = 0 To numColumns - 1
            If k = 0 Then
                Dim column As DataGridViewColumn
                column = DataGridView1.Columns(k)
                Dim width2 As Double = (column.Width / 2) + 5
                Dim startPosition As New Vector2(startX, tableOrigin.Y)
                Dim endPosition As New Vector2(startPosition.X, tableOrigin.Y + (cellHeight + ((numRows + 1) * cellHeight)))
                Dim lineCell As New Entities.Line(startPosition, endPosition)
                dxf.Entities.Add(lineCell)
                startX = startX + width2
            Else
                If k = 1 Then
                    startX += -10
                Else


                    If k = 11 Then
                    Else
                        If k = 13 Then
                        Else
                            If k = 2 Then

                                Dim column As DataGridViewColumn
                                column = DataGridView1.Columns(k)
                                Dim width2 As Double = (column.Width / 2) - 9 - (5)
                                Dim startPosition As New Vector2(startX, tableOrigin.Y)
                                Dim endPosition As New Vector2(startPosition.X, tableOrigin.Y + ((numRows + 1) * cellHeight))
                                Dim lineCell As New Entities.Line(startPosition, endPosition)
                                dxf.Entities.Add(lineCell)
                                startX = startX + width2
                            Else
                                If k = 3 Then

                                    Dim column As DataGridViewColumn
                                    column = DataGridView1.Columns(k)
                                    Dim width2 As Double = (column.Width / 2) - 9
                                    Dim startPosition As New Vector2(startX, tableOrigin.Y)
                                    Dim endPosition As New Vector2(startPosition.X, tableOrigin.Y + ((numRows + 1) * cellHeight))
                                    Dim lineCell As New Entities.Line(startPosition, endPosition)
                                    dxf.Entities.Add(lineCell)
                                    startX = startX + width2



                                Else


                                    Dim column As DataGridViewColumn
                                    column = DataGridView1.Columns(k)
                                    Dim width2 As Double = (column.Width / 2) - 9
                                    Dim startPosition As New Vector2(startX, tableOrigin.Y)
                                    Dim endPosition As New Vector2(startPosition.X, tableOrigin.Y + ((numRows + 1) * cellHeight))
                                    Dim lineCell As New Entities.Line(startPosition, endPosition)
                                    dxf.Entities.Add(lineCell)
                                    startX = startX + width2
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' The right border uses the full tableWidth and the full height, so it closes the title
        ' row as well.
        Dim rightTop As New Vector2(tableOrigin.X + tableWidth, tableOrigin.Y + cellHeight + ((numRows + 1) * cellHeight))
        Dim rightBottom As New Vector2(rightTop.X, tableOrigin.Y)
        Dim endLine As New Entities.Line(rightTop, rightBottom)
        dxf.Entities.Add(endLine)

        ' Iterate through each entity and translate it by the specified vector
        For Each ent As Entities.EntityObject In dxf.Entities.All
            ent.TransformBy(Matrix3.Identity, New Vector3(0, cellHeight * 3, 0))
        Next

        ' This left edge runs from 0 to 24, so it reaches past the band's top at 13.2 and overlaps
        ' the table's own left border.
        Dim bottomStartLeft As New Vector2(0, 0)
        Dim bottomEndLeft As New Vector2(0, 24)
        Dim bottomLeft As New Entities.Line(bottomStartLeft, bottomEndLeft)
        dxf.Entities.Add(bottomLeft)

        ' CInt rounds halves to the nearest even number, so a tableWidth of 250.5 puts this right
        ' edge at 250, while the horizontal lines below end at 250.5.
        Dim tableWidthInt As Integer = CInt(tableWidth)
        Dim bottomEnd As New Vector2(tableWidthInt, 12.6)

        Dim bottomLine As New Entities.Line(New Vector2(bottomEnd.X, 0), bottomEnd)
        dxf.Entities.Add(bottomLine)
        ' Draws horizontal lines at Y 0, 4.4 and 8.8 across the full width. The band's top line at
        ' 13.2 is the table's bottom edge after the shift.
        For i = 0 To 2
            Dim topStart As New Vector2(0, 0)
            Dim topEnd As New Vector2(tableWidth, 0)
            Dim topStartY As Double = (i * cellHeight)
            Dim topEndY As Double = (i * cellHeight)

            Dim topLine As New Entities.Line(New Vector2(topStart.X, topStartY), New Vector2(topEnd.X, topEndY))
            dxf.Entities.Add(topLine)
        Next

        ' These steps match the ones used for the table's vertical borders. Here, though, x is
        ' advanced before a line is considered, so each line falls on the right edge of column c.
        ' Columns(12) is read, so the grid needs at least 13 columns or this throws.
        Dim lineStartX As Double = 0
        Dim lineStartY As Double = 0
        Dim lineEndY = cellHeight * 2
        For c As Integer = 0 To 13
            If c = 0 Then
                Dim column As DataGridViewColumn
                column = DataGridView1.Columns(c)
                Dim width2 As Double = (column.Width / 2) + 5
                lineStartX += width2
            Else
                If c = 1 Then
                    lineStartX += -10
                Else


                    If c = 11 Then
                    Else
                        If c = 13 Then
                        Else
                            If c = 2 Then

                                Dim column As DataGridViewColumn
                                column = DataGridView1.Columns(c)
                                Dim width2 As Double = (column.Width / 2) - 9 - 5
                                lineStartX += width2
                            Else
                                If c = 3 Then

                                    Dim column As DataGridViewColumn
                                    column = DataGridView1.Columns(c)
                                    Dim width2 As Double = (column.Width / 2) - 9
                                    lineStartX += width2

                                Else


                                    Dim column As DataGridViewColumn
                                    column = DataGridView1.Columns(c)
                                    Dim width2 As Double = (column.Width / 2) - 9
                                    lineStartX += width2

                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Dividers are drawn only after columns 3, 5, 6, 8 and 10. Each one runs from Y 0 to
            ' 8.8, covering the label row and the value row but not the "Summary" row.
            If c = 0 Or c = 1 Or c = 2 Or c = 4 Or c = 7 Or c = 9 Or c = 11 Or c = 13 Or c = 12 Then
            Else
                Dim bottomLine2 As New Entities.Line(New Vector2(lineStartX, lineStartY), New Vector2(lineStartX, lineEndY))
                dxf.Entities.Add(bottomLine2)

            End If

        Next
        ' The caption sits in the middle of the top band, 13.2 − 2.2 = 11. Labels sit at 6.6 and
        ' values at 2.2. Label and value x positions are fixed numbers plus 2, and do not depend
        ' on the grid's column widths.
        Dim summaryText As String = "Summary"
        Dim summaryLocation As New Vector2(2, cellHeight * 3 - (cellHeight / 2))
        Dim summary As New Text(summaryText, summaryLocation, textHeight)
        summary.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(summary)

        Dim ctText As String = "City/Town"
        Dim ctLocation As New Vector2(2, cellHeight * 2 - (cellHeight / 2))
        Dim ct As New Text(ctText, ctLocation, textHeight)
        ct.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(ct)
        Dim latitudeX = 77
        Dim lText As String = "Latitude"
        Dim lLocation As New Vector2(latitudeX + 2, cellHeight * 2 - (cellHeight / 2))
        Dim l As New Text(lText, lLocation, textHeight)
        l.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(l)

        Dim zoneX = 119
        Dim zText As String = "Zone"
        Dim zLocation As New Vector2(zoneX + 2, cellHeight * 2 - (cellHeight / 2))
        Dim z As New Text(zText, zLocation, textHeight)
        z.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(z)

        Dim floorAreaX = 145
        Dim nText As String = "Nett Floor Area"
        Dim nLocation As New Vector2(floorAreaX + 2, cellHeight * 2 - (cellHeight / 2))
        Dim n As New Text(nText, nLocation, textHeight)
        n.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(n)

        Dim fenestrationAreaX = 177
        Dim fText As String = "Fenestation Area"
        Dim fLocation As New Vector2(fenestrationAreaX + 2, cellHeight * 2 - (cellHeight / 2))
        Dim f As New Text(fText, fLocation, textHeight)
        f.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(f)

        Dim glazingX = 229
        Dim gText As String = "Glazing %"
        Dim gLocation As New Vector2(glazingX + 2, cellHeight * 2 - (cellHeight / 2))
        Dim g As New Text(gText, gLocation, textHeight)
        g.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(g)

        ' TEXT VALUES
        Dim townValue As String = ComboBox1.Text
        Dim townLocation As New Vector2(2, cellHeight - (cellHeight / 2))
        Dim town As New Text(townValue, townLocation, textHeight)
        town.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(town)

        Dim latitudeValue As String = TextBox1.Text
        Dim latitudeLocation As New Vector2(latitudeX + 2, cellHeight - (cellHeight / 2))
        Dim latitude As New Text(latitudeValue, latitudeLocation, textHeight)
        latitude.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(latitude)

        Dim zoneValue As String = TextBox2.Text
        Dim zoneLocation As New Vector2(zoneX + 2, cellHeight - (cellHeight / 2))
        Dim zone As New Text(zoneValue, zoneLocation, textHeight)
        zone.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(zone)

        Dim floorAreaValue As String = TextBox3.Text
        Dim floorAreaLocation As New Vector2(floorAreaX + 2, cellHeight - (cellHeight / 2))
        Dim floorArea As New Text(floorAreaValue, floorAreaLocation, textHeight)
        floorArea.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(floorArea)

        Dim fenestrationAreaValue As String = TextBox4.Text
        Dim fenestrationAreaLocation As New Vector2(fenestrationAreaX + 2, cellHeight - (cellHeight / 2))
        Dim fenestrationArea As New Text(fenestrationAreaValue, fenestrationAreaLocation, textHeight)
        fenestrationArea.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(fenestrationArea)

        Dim glazingValue As String = TextBox5.Text
        Dim glazingLocation As New Vector2(glazingX + 2, cellHeight - (cellHeight / 2))
        Dim glazing As New Text(glazingValue, glazingLocation, textHeight)
        glazing.Alignment = TextAlignment.MiddleLeft
        dxf.Entities.Add(glazing)
        ' LEVEL 2 MERGED BLOCK
        Dim blockName As String = "FenestrationTable"
        ' Every line and text, from both the shifted table and the summary band, is cloned into
        ' the block. The originals still belong to the document's entity collection, which is why
        ' copies are used.
        Dim Block = New Blocks.Block(blockName)

        ' add the entities you want to the Block
        For Each ent As EntityObject In dxf.Entities.All

            If TypeOf ent Is Line OrElse TypeOf ent Is Text Then
                Dim copy As EntityObject = ent.Clone
                Block.Entities.Add(copy)

            End If
        Next

        'add the Block to the document and insert this block in modelspace so we can see the result
        dxf.Blocks.Add(Block)
        ' The block is inserted at the origin, so its contents land exactly where the loose
        ' entities were.
        dxf.Entities.Add(New Insert(Block, New Vector3(0, 0, 0)))

        ' REMOVE RAW LINES AND TEXTS FROM MOTHER DOC
        Dim entitiesToRemove As New List(Of EntityObject)
        ' retrieve all the entities in the drawing document
        For Each ent As EntityObject In dxf.Entities.All
            If TypeOf ent Is Line OrElse TypeOf ent Is Text Then
                entitiesToRemove.Add(ent)

            End If
        Next
        For Each ent As EntityObject In entitiesToRemove
            dxf.Entities.Remove(ent)
        Next

        ' Save the modified document
        dxf.Save(dxfPath)

    End Sub

    ''' <summary>
    ''' Opens Form5 without disabling this form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form5.Show()

    End Sub

    ''' <summary>
    ''' Does nothing while Panel1 is disabled. Otherwise it highlights the panel and shows the
    ''' double-click hint, the same as Label9_MouseHover, so hovering over either control gives one
    ''' result.
    ''' </summary>
    Private Sub Panel1_MouseHover(sender As Object, e As EventArgs) Handles Panel1.MouseHover

        If Not Panel1.Enabled Then
            Return
        End If

        Panel1.BackColor = Color.Blue
        Label9.ForeColor = Color.White
        Label9.Show()
        Label9.Text = "Double click here for more options"
    End Sub

    Private Sub Label9_MouseHover(sender As Object, e As EventArgs) Handles Label9.MouseHover

        If Not Panel1.Enabled Then
            Return
        End If

        Panel1.BackColor = Color.Blue
        Label9.ForeColor = Color.White
        Label9.Show()
        Label9.Text = "Double click here for more options"
    End Sub

    ''' <summary>
    ''' Disables this form while Form1 is brought to the front on top. Label9_DoubleClick does the
    ''' same, so the label does not block the action.
    ''' </summary>
    Private Sub Panel1_DoubleClick(sender As Object, e As EventArgs) Handles Panel1.DoubleClick
        TopMost = True
        Me.Enabled = False

        Form1.Show()
        Form1.TopMost = True
        Form1.Activate()
    End Sub

    Private Sub Label9_DoubleClick(sender As Object, e As EventArgs) Handles Label9.DoubleClick
        TopMost = True
        Me.Enabled = False

        Form1.Show()
        Form1.TopMost = True
        Form1.Activate()
    End Sub

    ''' <summary>
    ''' Label10 turns blue on hover and back to black in MouseLeave, which marks it as clickable.
    ''' </summary>
    Private Sub Label10_MouseHover(sender As Object, e As EventArgs) Handles Label10.MouseHover
        Label10.ForeColor = Color.Blue
    End Sub

    Private Sub Label10_MouseLeave(sender As Object, e As EventArgs) Handles Label10.MouseLeave
        Label10.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Asks whether to request activation and, on Yes, opens a prefilled mail compose page in the
    ''' default handler. The subject starts with the current date as eight culture-independent
    ''' digits, year then month then day, and the body carries the product ID from settings. The
    ''' form is disabled while the question is open and enabled again afterwards.
    ''' </summary>
    Private Sub Label10_MouseClick(sender As Object, e As MouseEventArgs) Handles Label10.MouseClick

        Dim currentDate As Date = Date.Now
        Dim dateString As String = currentDate.ToString("yyyyMMdd", CultureInfo.InvariantCulture)

        Dim dummyForm As New Form With {
        .TopMost = True
    }

        Using dummyForm

            Me.Enabled = False
            Dim result As DialogResult = MessageBox.Show("Request Activation?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Me.Enabled = True
            If result = DialogResult.Yes Then
                Dim url As String = "https://mail.google.com/mail/u/0/?fs=1&to=licensing@plugin-vendor.example&cc=sales@plugin-vendor.example&su=" + dateString + "_License%20Request&body=Hello%20XA2%20Team%0A%0AMy%20Product%20ID%20is:%20%20" + My.Settings.PC_ID + "%0AMy%20Name%20is:%20%20%20%20%20%20%20%20%20%20%0AMy%20Email%20is:%20%20%20%20%20%20%20%20%20%20%0A%0AI%20am%20interested%20in%20the%20Fenestration%20plugin%20for%20AutoCAD.%0A%0APlease%20send%20me%20your%20fee%20breakdown.&tf=cm"
                Process.Start(url)
            ElseIf result = DialogResult.No Then
                Me.Enabled = True

            End If
        End Using

    End Sub

    ''' <summary>
    ''' Runs each time the form is activated, not only once. Each step writes a file only when it is
    ''' missing, so later activations normally write nothing.
    ''' </summary>
    Private Sub Form2_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

        If File.Exists(My.Application.Info.DirectoryPath & "\Fene.txt") Then
        Else
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\Fene.txt")
                sw.WriteLine("'W1/1','1500.00','900.00','HINGED W/D: 6.38mm Clear  (Single)','715.00','175.00', 180,'5.93','0.57'")

            End Using
        End If


        If File.Exists(My.Application.Info.DirectoryPath & "\Orient.txt") Then
        Else
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\Orient.txt")
                sw.WriteLine("45,'250'")

            End Using
        End If


        ' The existence check uses a forward slash and the create call a backslash. Windows
        ' accepts both as separators, so both name the same F1.txt.
        If File.Exists(My.Application.Info.DirectoryPath & "/F1.txt") Then
        Else
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath + "\F1.txt")

                sw.WriteLine("TAG C199000")
                sw.WriteLine("L1 C199000")
                sw.WriteLine("L2 C199000")
                sw.WriteLine("L4 C199000")
                sw.WriteLine("L3 C199000")
                sw.WriteLine("L5 C199000")
                sw.WriteLine("BL:ORIENT N199000")
                sw.WriteLine("L6 C199000")
                sw.WriteLine("L7 C199000")

            End Using

            Dim newLine = Environment.NewLine
            ' On Windows Environment.NewLine is carriage return plus line feed, two UTF-8 bytes,
            ' so bfr holds two bytes and the first pass removes those two bytes from the file's
            ' end.
            Dim lineEnd() As Byte = System.Text.Encoding.UTF8.GetBytes(newLine)
            Dim bfr(lineEnd.Length - 1) As Byte
            Dim cnt As Integer = 0
            ' This removes the line break that WriteLine left at the end of the file. The first
            ' pass reads the last bytes, which are always that line break here, so the length
            ' shrinks by its length, the loop ends and the file ends right after the last entry.
            Using fs As FileStream = File.Open((My.Application.Info.DirectoryPath & "\F1.txt"), FileMode.Open, FileAccess.ReadWrite)
                Do While (cnt < fs.Length)
                    fs.Seek(-1 * (lineEnd.Length + cnt), SeekOrigin.[End])
                    fs.Read(bfr, 0, lineEnd.Length)
                    Dim line As String = System.Text.Encoding.UTF8.GetString(bfr)
                    If line = newLine Then
                        fs.SetLength(fs.Length - ((lineEnd.Length * cnt) + lineEnd.Length))
                        Exit Do
                    End If
                    cnt += 1
                Loop
            End Using
        End If


        If File.Exists(My.Application.Info.DirectoryPath & "/F2.txt") Then
        Else
            ' Uses the same seed-then-trim steps as F1.txt: two entries are written, and the final
            ' line break is cut off below.
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath + "\F2.txt")
                sw.WriteLine("BL:ORIENT N199000")
                sw.WriteLine("AREAS C199000")
            End Using

            Dim newLine = Environment.NewLine
            Dim lineEnd() As Byte = System.Text.Encoding.UTF8.GetBytes(newLine)
            Dim bfr(lineEnd.Length - 1) As Byte
            Dim cnt As Integer = 0
            Using fs As FileStream = File.Open((My.Application.Info.DirectoryPath & "\F2.txt"), FileMode.Open, FileAccess.ReadWrite)
                Do While (cnt < fs.Length)
                    fs.Seek(-1 * (lineEnd.Length + cnt), SeekOrigin.[End])
                    fs.Read(bfr, 0, lineEnd.Length)
                    Dim line As String = System.Text.Encoding.UTF8.GetString(bfr)
                    If line = newLine Then
                        fs.SetLength(fs.Length - ((lineEnd.Length * cnt) + lineEnd.Length))
                        Exit Do
                    End If
                    cnt += 1
                Loop
            End Using
        End If

        ' Check if netDxf.dll exists in the directory, and extract it if not
        If Not File.Exists(My.Application.Info.DirectoryPath & "\netDxf.dll") Then
            ' The netDxf.dll embedded in resources is written next to the executable when it is
            ' absent there. FileMode.OpenOrCreate creates the file in that case.
            Dim b As Byte() = My.Resources.netDxf
            Dim ms As New MemoryStream(b)
            Dim fs As New FileStream(My.Application.Info.DirectoryPath & "\netDxf.dll", FileMode.OpenOrCreate)
            ms.WriteTo(fs)
            fs.Close()
            ms.Close()
        End If
        ' The drawing goes into the plug-in's library, when that folder is there, only while it is
        ' missing from it; as above, the check's forward slashes name the same file.
        If Directory.Exists("C:\SANS-XA\Library") AndAlso Not File.Exists("C:/SANS-XA/Library/XA - Fenestrations.dwg") Then
            ' The embedded drawing is copied in whole from resources into the library folder.
            Dim b As Byte() = My.Resources.XAFenestrations
            Dim ms As New MemoryStream(b)
            Dim fs As New FileStream("C:\SANS-XA\Library\XA - Fenestrations.dwg", FileMode.OpenOrCreate)
            ms.WriteTo(fs)
            fs.Close()
            ms.Close()
        End If


        ' Each registry read supplies the name of the next subkey: the current product, its
        ' current version, the release under it, then the default profile name, whose General key
        ' holds ToolPalettePath. All of them must be present for the palette file to be written;
        ' one missing leaves ToolPalettePath Nothing, and nothing is written.
        Dim product As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\", "CurProd", Nothing)
        Dim version As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" + product, "CurVer", Nothing)
        Dim release As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" + product + "\" + version, "CurVer", Nothing)
        Dim profile As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" + product + "\" + version + "\" + release + "\Profiles", "", Nothing)
        Dim toolPalettePath As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" + product + "\" + version + "\" + release + "\Profiles\" + profile + "\General", "ToolPalettePath", Nothing)
        ' The palette steps below run only when a path was found, which also means every earlier
        ' key, product included, was read, so product.IndexOf does not see Nothing.
        If toolPalettePath Is Nothing Then Exit Sub
        ' A product key containing LT, in any letter case, gets the LT palette file; any other
        ' product key gets the full one.
        ' Find the index of "LT" in product
        If product.IndexOf("LT", StringComparison.OrdinalIgnoreCase) > -1 Then
            ' "LT" was found at the specified index... LT Version

            If Not File.Exists(toolPalettePath + "\XA2 - Fenestrations_LT.atc") Then
                ' The LT palette resource is written under its own file name, so it does not block
                ' the full version's file, which is checked separately.
                Dim b As Byte() = My.Resources.LT
                Dim ms As New MemoryStream(b)
                Dim fs As New FileStream(toolPalettePath + "\XA2 - Fenestrations_LT.atc", FileMode.OpenOrCreate)
                ms.WriteTo(fs)
                fs.Close()
                ms.Close()
            End If
        Else
            ' "LT" was not found in product... Full Version
            If Not File.Exists(toolPalettePath + "\XA2 - Fenestrations.atc") Then
                ' The full palette resource is written only when its file is missing, so a palette
                ' already in the folder is never overwritten.
                Dim b As Byte() = My.Resources.Full
                Dim ms As New MemoryStream(b)
                Dim fs As New FileStream(toolPalettePath + "\XA2 - Fenestrations.atc", FileMode.OpenOrCreate)
                ms.WriteTo(fs)
                fs.Close()
                ms.Close()
            End If


        End If
    End Sub
End Class
