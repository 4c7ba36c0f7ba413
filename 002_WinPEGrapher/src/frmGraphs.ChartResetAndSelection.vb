' Sets up the form's TeeChart controls and handles mouse selection on the diagnostic chart tcDiag.
' resetCharts gives every chart fixed, non-automatic axes with placeholder titles. On tcDiag, a
' left drag builds a RectangleTool, and a left click adds a polygon vertex, both stored in
' selectedRange. A right click closes the polygon and runs rmbCumDist_Click, which saves the axes
' into oldAxes and swaps the chart to a cumulative curve until butRefresh_Click restores it.
' Series 0 to 2 of tcDiag are permanent; series at index 3 and above are temporary selection
' overlays that are disposed before each redraw.
#Region "Imports"

Imports Common
Imports Common.lanneRio
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

#End Region 'Imports

Partial Friend Class frmGraphs
    Inherits Form

#Region "Procedures"

    ''' <summary>
    ''' Turning off Automatic, AutomaticMinimum and AutomaticMaximum keeps each axis at the range
    ''' set here until other code changes it. tcCum and tcTotal get identical layouts, and tcDiag
    ''' differs only in its axis titles.
    ''' </summary>
    Private Sub resetCharts()
        With tcCum
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcCum

        ' The 0 to 10 range and the generic caption are placeholders. Both Title.Caption and
        ' Title.Lines are set so the title shows the same text whichever one the chart draws.
        With tcCum.Axes.Bottom
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 10
            .Minimum = 0
            .Title.Caption = "Currently Selected Graph"
            .Title.Lines = New String() {"Currently Selected Graph"}
        End With 'tcCum.Axes.Bottom

        ' The range 0 to 100 with increment 10 gives eleven gridlines that match the percentage
        ' scale named in the title.
        With tcCum.Axes.Left
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Increment = 10
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 100
            .Minimum = 0
            .Title.Caption = "Percentage of samples < X"
            .Title.Lines = New String() {"Percentage of samples < X"}
        End With 'tcCum.Axes.Left

        With tcCum.Panel
            .Brush.Color = Color.FromArgb(255, 255, 255)
            .Brush.Gradient.Visible = False
            .MarginLeft = 2
            .MarginRight = 2
            .MarginTop = 8
            .Pen.Visible = True
            .Pen.Width = 3
        End With 'tcCum.Panel

        ' Zoom is only disabled on tcCum. tcDiag controls its zoom in its MouseDown handler
        ' instead.
        tcCum.Zoom.Allow = False
        ' The legend group and its checkbox are hidden and disabled on reset, so code that loads
        ' data must turn them back on.
        gbLegend.Visible = False
        chkLegend.Checked = False
        chkLegend.Enabled = False

        With tcDiag
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcDiag

        With tcDiag.Axes.Bottom
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 10
            .Minimum = 0
            .Title.Caption = "Currently Selected X Axis Parameter"
            .Title.Lines = New String() {"Currently Selected X Axis Parameter"}
        End With 'tcDiag.Axes.Bottom

        With tcDiag.Axes.Left
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Increment = 10
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 100
            .Minimum = 0
            .Title.Caption = "Currently Selected Y Axis Parameter"
            .Title.Lines = New String() {"Currently Selected Y Axis Parameter"}
        End With 'tcDiag.Axes.Left

        With tcDiag.Panel
            .Brush.Color = Color.FromArgb(255, 255, 255)
            .Brush.Gradient.Visible = False
            .MarginLeft = 2
            .MarginRight = 2
            .MarginTop = 8
            .Pen.Visible = True
            .Pen.Width = 3
        End With 'tcDiag.Panel

        With tcTotal
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcTotal

        With tcTotal.Axes.Bottom
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 10
            .Minimum = 0
            .Title.Caption = "Currently Selected Graph"
            .Title.Lines = New String() {"Currently Selected Graph"}
        End With 'tcTotal.Axes.Bottom

        With tcTotal.Axes.Left
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Increment = 10
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 100
            .Minimum = 0
            .Title.Caption = "Percentage of samples < X"
            .Title.Lines = New String() {"Percentage of samples < X"}
        End With 'tcTotal.Axes.Left

        With tcTotal.Panel
            .Brush.Color = Color.FromArgb(255, 255, 255)
            .Brush.Gradient.Visible = False
            .MarginLeft = 2
            .MarginRight = 2
            .MarginTop = 8
            .Pen.Visible = True
            .Pen.Width = 3
        End With 'tcTotal.Panel

        With tcResPre
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcResPre

        ' The log axis runs from 1000 to 100000000, five decades. The custom format "#E+0" prints
        ' each label in exponent form, for example 1000 as 1E+3.
        With tcResPre.Axes.Bottom
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Grid.Visible = False
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Labels.ValueFormat = "#E+0"
            .Logarithmic = True
            .Maximum = 100000000
            .Minimum = 1000
            .Title.Caption = "Number of ESA"
            .Title.Lines = New String() {"Number of ESA"}
        End With 'tcResPre.Axes.Bottom

        With tcResPre.Axes.Left
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            ' The right axis below gets the same EndPosition, so both vertical axes stop at the
            ' same point.
            .EndPosition = 42
            .Increment = 10
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 100
            .Minimum = 0
            .Title.Caption = "Percentage of samples < X"
            .Title.Lines = New String() {"Percentage of samples < X"}
        End With 'tcResPre.Axes.Left

        tcResPre.Axes.Right.EndPosition = 42

        With tcResPre.Panel
            .Brush.Color = Color.FromArgb(255, 255, 255)
            .Brush.Gradient.Visible = False
            .MarginBottom = 8
            .MarginLeft = 4
            .MarginRight = 1
            .MarginTop = 8
            .Pen.Visible = True
            .Pen.Width = 3
        End With 'tcResPre.Panel

        With tcResNoPre
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcResNoPre

        With tcResNoPre.Axes.Bottom
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .Grid.Visible = False
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Labels.ValueFormat = "#E+0"
            .Logarithmic = True
            .Maximum = 100000000
            .Minimum = 1000
            .Title.Caption = "Number of ESA"
            .Title.Lines = New String() {"Number of ESA"}
        End With 'tcResNoPre.Axes.Bottom

        With tcResNoPre.Axes.Left
            .Automatic = False
            .AutomaticMaximum = False
            .AutomaticMinimum = False
            .EndPosition = 42
            .Increment = 10
            ' Inverting the axis puts a thickness of 0 at the top and 1000 mm at the bottom, so
            ' greater thickness is drawn lower, like depth.
            .Inverted = True
            .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
            .Maximum = 1000
            .Minimum = 0
            .Title.Caption = "Granular Thickness (mm)"
            .Title.Lines = New String() {"Granular Thickness (mm)"}
        End With 'tcResNoPre.Axes.Left

        tcResNoPre.Axes.Right.EndPosition = 42

        With tcResNoPre.Panel
            .Brush.Color = Color.FromArgb(255, 255, 255)
            .Brush.Gradient.Visible = False
            .MarginBottom = 8
            .MarginLeft = 4
            .MarginRight = 1
            .MarginTop = 8
            .Pen.Visible = True
            .Pen.Width = 3
        End With 'tcResNoPre.Panel

        ' For tcResPost, tcResDC and tcSupp only the chart-level flags are set. Their axes and
        ' panels keep their existing settings because those With blocks are empty.
        With tcResPost
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcResPost

        With tcResPost.Axes.Bottom

        End With 'tcResPost.Axes.Bottom

        With tcResPost.Axes.Left

        End With 'tcResPost.Axes.Left

        With tcResPost.Panel

        End With 'tcResPost.Panel

        With tcResDC
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcResDC

        With tcResDC.Axes.Bottom

        End With 'tcResDC.Axes.Bottom

        With tcResDC.Axes.Left

        End With 'tcResDC.Axes.Left

        With tcResDC.Panel

        End With 'tcResDC.Panel

        With tcSupp
            .Aspect.View3D = False
            .Header.Visible = False
            .Legend.Visible = False
            .Walls.Visible = False
        End With 'tcSupp

        With tcSupp.Axes.Bottom

        End With 'tcSupp.Axes.Bottom

        With tcSupp.Axes.Left

        End With 'tcSupp.Axes.Left

        With tcSupp.Panel

        End With 'tcSupp.Panel

    End Sub

    ''' <summary>
    ''' Zoom is turned off on every press so the chart's own zoom does not take over a left drag.
    ''' </summary>
    Private Sub tcDiag_MouseDown(sender As Object, e As MouseEventArgs) Handles tcDiag.MouseDown
        tcDiag.Zoom.Active = False

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' When txtCustom is visible, clicks edit custom lines instead of selecting. Ctrl+click
            ' adds a point with newLine True, Shift+click deletes through butCustomDelete_Click,
            ' and a plain click adds a point. Points come from chartX and chartY, not from the
            ' pixel position in e.
            If txtCustom.Visible = True Then
                If My.Computer.Keyboard.CtrlKeyDown = True Then
                    'Add points
                    addCustomPoint(chartX, chartY, True)
                ElseIf My.Computer.Keyboard.ShiftKeyDown = True Then
                    'Delete the point
                    butCustomDelete_Click(Me, New System.EventArgs)
                Else
                    addCustomPoint(chartX, chartY)
                End If

            ElseIf IsNothing(rectTool) And tcDiag.Series.Count < 4 Then
                ' A rectangle starts only when none is active and tcDiag has fewer than 4 series,
                ' that is, when no selection overlay is drawn. It begins with zero size at the
                ' cursor.
                rectTool = New RectangleTool(tcDiag.Chart)
                rectTool.Left = e.X
                rectTool.Width = 0
                rectTool.Top = e.Y
                rectTool.Height = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' The loop relies on Dispose removing series 3 from tcDiag, so the count drops until only the
    ''' three permanent series remain. A new point series and a new line series are then added as
    ''' overlays at indices 3 and 4.
    ''' </summary>
    Public Sub drawSelectionPolygon()

        Do Until tcDiag.SeriesCount <= 3
            tcDiag.Series(3).Dispose()
        Loop

        pointSeries = New Points(tcDiag.Chart)
        pointSeries.Pointer.HorizSize = 3
        pointSeries.Pointer.VertSize = 3
        pointSeries.Pointer.Transparency = 50
        lineSeries = New Line(tcDiag.Chart)
        lineSeries.ColorEach = True
        lineSeries.LinePen.Width = 3
        lineSeries.LinePen.Transparency = 50
        ' Order None keeps the vertices in the order they were clicked, so the line follows the
        ' polygon outline instead of being sorted by X.
        lineSeries.XValues.Order = ValueListOrder.None

        For i = 0 To selectedRange.Count - 1
            ' Each vertex goes into both overlays, so the outline and its corner markers are drawn
            ' in orange at 50% transparency.
            lineSeries.Add(selectedRange(i).X, selectedRange(i).Y, "Selection Polygon", Colours.getColour(Colours.vbEOrange))
            pointSeries.Add(selectedRange(i).X, selectedRange(i).Y, "Selection Polygon", Colours.getColour(Colours.vbEOrange))
        Next i 'Adding previously saved selection


    End Sub

    ''' <summary>
    ''' Converts the release into selection state. With no rectangle, the click becomes a new
    ''' polygon vertex. A rectangle under 5 px in both width and height counts as a click. A larger
    ''' rectangle becomes a closed polygon.
    ''' </summary>
    Private Sub tcDiag_MouseUp(sender As Object, e As MouseEventArgs) Handles tcDiag.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A menu caption starting with "Hide" means custom lines are shown, so selection is
            ' skipped and clicks are left to the MouseDown custom-point handling.
            If Strings.Left(menShowCustom.Text, 4) = "Hide" Then
                Exit Sub
            ElseIf IsNothing(rectTool) Then
                Dim coords As New PointF
                ' CalcPosPoint turns pixel positions into axis values, so selectedRange holds data
                ' coordinates, which pointInPolygon later tests against series values.
                coords.X = tcDiag.Axes.Bottom.CalcPosPoint(e.X)
                coords.Y = tcDiag.Axes.Left.CalcPosPoint(e.Y)
                selectedRange.Add(coords)
                drawSelectionPolygon()
            ElseIf rectTool.Width < 5 And rectTool.Height < 5 Then
                ' A tiny drag, for example 3 by 2 px, is treated as a click. The old selection is
                ' cleared and the tool dropped, then the recursive call takes the
                ' rectTool-is-Nothing branch and adds the point as the first vertex of a new
                ' polygon.
                selectedRange = New List(Of PointF)
                rectTool.Dispose()
                rectTool = Nothing
                tcDiag_MouseUp(sender, e)
            Else
                ' Five points are stored in pixel-corner order: top-left, top-right, bottom-right,
                ' bottom-left, then top-left again to close the outline. rmbZoomSel_Click reads
                ' indices 0 to 2 and relies on this order.
                selectedRange = New List(Of PointF) 'Reset for next selection
                Dim coords As New PointF

                coords.X = tcDiag.Axes.Bottom.CalcPosPoint(rectTool.Left)
                coords.Y = tcDiag.Axes.Left.CalcPosPoint(rectTool.Top)
                selectedRange.Add(coords)

                coords.X = tcDiag.Axes.Bottom.CalcPosPoint(rectTool.Left + rectTool.Width)
                coords.Y = tcDiag.Axes.Left.CalcPosPoint(rectTool.Top)
                selectedRange.Add(coords)

                coords.X = tcDiag.Axes.Bottom.CalcPosPoint(rectTool.Left + rectTool.Width)
                coords.Y = tcDiag.Axes.Left.CalcPosPoint(rectTool.Top + rectTool.Height)
                selectedRange.Add(coords)

                coords.X = tcDiag.Axes.Bottom.CalcPosPoint(rectTool.Left)
                coords.Y = tcDiag.Axes.Left.CalcPosPoint(rectTool.Top + rectTool.Height)
                selectedRange.Add(coords)

                coords.X = tcDiag.Axes.Bottom.CalcPosPoint(rectTool.Left)
                coords.Y = tcDiag.Axes.Left.CalcPosPoint(rectTool.Top)
                selectedRange.Add(coords)

                rectTool.Dispose()
                rectTool = Nothing

                ' When rectBack is set, all four auto-axis boxes are checked and applied instead
                ' of showing the menu. Otherwise rmbMenu opens at the cursor, offset by the
                ' sender's Left and Top to give a position on the form.
                If rectBack Then
                    _chkAxisAuto_0.Checked = True
                    _chkAxisAuto_1.Checked = True
                    _chkAxisAuto_2.Checked = True
                    _chkAxisAuto_3.Checked = True
                    butApply_Click(Me, New System.EventArgs)
                Else
                    rmbMenu.Show(Me, sender.left + e.X, sender.top + e.Y)
                End If
            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click needs at least two vertices. The first vertex is appended to close the
            ' polygon, the overlays are removed, and the cumulative plot is built. With zero or
            ' one vertex nothing happens.
            If selectedRange.Count > 1 Then
                selectedRange.Add(selectedRange(0))
                Do Until tcDiag.SeriesCount <= 3
                    tcDiag.Series(3).Dispose()
                Loop
                rmbCumDist_Click(sender, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' oldAxes is filled in a fixed order: bottom min, max and increment, then left min, max and
    ''' increment, then bottom and left log flags as 1 or 0. butRefresh_Click reads it back by these
    ''' indices, so both methods must keep the same order.
    ''' </summary>
    Private Sub rmbCumDist_Click(sender As Object, e As EventArgs) Handles rmbCumDist.Click
        oldAxes = New List(Of Double)
        oldAxes.Add(tcDiag.Axes.Bottom.Minimum)
        oldAxes.Add(tcDiag.Axes.Bottom.Maximum)
        oldAxes.Add(tcDiag.Axes.Bottom.Increment)

        oldAxes.Add(tcDiag.Axes.Left.Minimum)
        oldAxes.Add(tcDiag.Axes.Left.Maximum)
        oldAxes.Add(tcDiag.Axes.Left.Increment)

        oldAxes.Add(IIf(tcDiag.Axes.Bottom.Logarithmic, 1, 0))
        oldAxes.Add(IIf(tcDiag.Axes.Left.Logarithmic, 1, 0))

        tcDiag.Series(0).Visible = False
        tcDiag.Series(1).Visible = True
        tcDiag.Series(2).Visible = False

        Dim sortedX As New List(Of Double)

        ' Despite its name, sortedX collects the Y values of series 0 points that are not filtered
        ' and lie inside selectedRange. The cumulative curve is therefore a distribution of the
        ' left-axis parameter.
        For i = 0 To tcDiag.Series(0).YValues.Count - 1
            If Not filteredPoint(i, 0) Then
                Dim x = tcDiag.Series(0).XValues(i)
                Dim y = tcDiag.Series(0).YValues(i)
                If MathFunctions.pointInPolygon(x, y, selectedRange) Then
                    sortedX.Add(y)
                End If
            End If
        Next

        ' With zero or one point the percentage formula below would divide by zero, so the chart
        ' is restored from the oldAxes just saved and the method exits.
        If sortedX.Count <= 1 Then
            butRefresh_Click(Me, New System.EventArgs)
            Exit Sub
        End If

        sortedX.Sort()

        lineSeries = tcDiag.Series(1)

        lineSeries.Clear()
        lineSeries.ColorEach = True
        lineSeries.LinePen.Width = 3
        lineSeries.LinePen.Transparency = 50

        For i = 0 To sortedX.Count - 1
            ' After sorting, point i gets i / (Count - 1) * 100. For example, 5 values get 0, 25,
            ' 50, 75 and 100, so the lowest value is at 0% and the highest at 100%.
            Dim y = i / (sortedX.Count - 1) * 100
            lineSeries.Add(sortedX(i), y, "Quick Cumulative Plot", Colours.getColour(Colours.vbEOrange))
        Next i

        tcDiag.Refresh()
        lineSeries.Transparency = 50
        ' The former Y parameter is now plotted along X, so the bottom axis takes the left axis
        ' range, title and log setting. The left axis becomes a linear 0 to 100 percentage scale.
        tcDiag.Axes.Bottom.Minimum = tcDiag.Axes.Left.Minimum
        tcDiag.Axes.Bottom.Maximum = tcDiag.Axes.Left.Maximum
        tcDiag.Axes.Bottom.Increment = tcDiag.Axes.Left.Increment
        tcDiag.Axes.Bottom.Title.Text = tcDiag.Axes.Left.Title.Text
        chkLogScaleX.Checked = chkLogScaleY.Checked
        chkLogScaleY.Checked = False
        tcDiag.Axes.Left.Minimum = 0
        tcDiag.Axes.Left.Maximum = 100
        tcDiag.Axes.Left.Increment = 10
        tcDiag.Axes.Left.Title.Text = "Percentage of samples < X"
        butRefresh.Visible = True
        tcDiag.Refresh()
        ' The options and crop frames stay disabled until butRefresh_Click restores the normal
        ' view.
        frmOptions.Enabled = False
        frmCrop.Enabled = False

    End Sub

    ''' <summary>
    ''' Uses the rectangle's vertex order: index 0 X is the left edge, index 1 X the right edge,
    ''' index 2 Y the bottom pixel edge and index 1 Y the top pixel edge. Auto-scaling is switched
    ''' off first so butApply_Click uses these typed limits.
    ''' </summary>
    Private Sub rmbZoomSel_Click(sender As Object, e As EventArgs) Handles rmbZoomSel.Click
        _chkAxisAuto_0.Checked = False
        _chkAxisAuto_1.Checked = False
        _chkAxisAuto_2.Checked = False
        _chkAxisAuto_3.Checked = False

        _txtAxis_0.Text = selectedRange(0).X
        _txtAxis_1.Text = selectedRange(1).X
        _txtAxis_2.Text = selectedRange(2).Y
        _txtAxis_3.Text = selectedRange(1).Y
        butApply_Click(Me, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Reverses rmbCumDist_Click, so it needs oldAxes to have been filled there. The axis titles
    ''' are taken again from the option text boxes, and series 2 is shown only if chkLine is
    ''' checked.
    ''' </summary>
    Private Sub butRefresh_Click(sender As Object, e As EventArgs) Handles butRefresh.Click

        tcDiag.Series(0).Visible = True
        tcDiag.Series(1).Visible = False
        tcDiag.Series(1).Clear()
        tcDiag.Series(2).Visible = chkLine.Checked

        tcDiag.Axes.Bottom.Minimum = oldAxes(0)
        tcDiag.Axes.Bottom.Maximum = oldAxes(1)
        tcDiag.Axes.Bottom.Increment = oldAxes(2)
        tcDiag.Axes.Bottom.Title.Text = _txtOptions_1.Text

        tcDiag.Axes.Left.Minimum = oldAxes(3)
        tcDiag.Axes.Left.Maximum = oldAxes(4)
        tcDiag.Axes.Left.Increment = oldAxes(5)
        tcDiag.Axes.Left.Title.Text = _txtOptions_2.Text

        ' The stored 1 or 0 flags are turned back into checkbox states. Setting these boxes may
        ' trigger their own handlers before the final Refresh.
        chkLogScaleX.Checked = oldAxes(6) = 1
        chkLogScaleY.Checked = oldAxes(7) = 1

        butRefresh.Visible = False
        tcDiag.Refresh()
        frmOptions.Enabled = True
        frmCrop.Enabled = True
    End Sub

    Private Sub txtCustom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCustom.KeyPress
        ' Any key press enables the update button, even if the key leaves the text unchanged.
        butCustomUpdate.Enabled = True
    End Sub

    Private Sub butCustomNew_Click(sender As Object, e As EventArgs) Handles butCustomNew.Click
        Dim temp = getCustomCoords()
        ' A blank title produces "<>", because the input is always wrapped in angle brackets. The
        ' new entry starts with an empty coordinate list and is appended last.
        Dim tTitle = InputBox("Please enter a title for the new line (or leave blank):", "Enter Line Title")
        Dim newTitle = New customLines
        newTitle.lineTitle = "<" & tTitle & ">"
        newTitle.lineCoords = New List(Of PointF)
        temp.Add(newTitle)
    End Sub

    ''' <summary>
    ''' Wraps the X and Y doubles in a PointF, which narrows them to Single, and passes them with
    ''' the same newLine flag to the PointF overload.
    ''' </summary>
    Public Sub addCustomPoint(ByVal tX As Double, ByVal tY As Double, Optional ByVal newLine As Boolean = False)
        Dim pt As New PointF
        pt.X = tX
        pt.Y = tY
        addCustomPoint(pt, newLine)

    End Sub

#End Region 'Procedures

End Class
