' Draws per-section percentile lines and CUSUM traces on the form's tcChart array, switches Series
' 0 between saw-tooth and square-wave layouts, and handles several display menu items. Sections
' come from dataConstruction rows: each maps to a run of consecutive chart rows by comparing its
' sectionEnd with the X values. The displayOpt slots carry shared state: slot 1 is the crosshair,
' 3 the percentile display, 4 square-wave mode and 7 the CUSUM mode. displayCUSUM switches a
' square-wave graph back to saw tooth through menConvert_Click for its calculation, then restores
' it. menCUSUM_Click clears Series 6 before any redraw.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.lanneRio.Excel
Imports Common.lanneRio.Excel_LUV
Imports Common.lanneRio.MathFunctions
Imports Common.lanneRio.Colours
Imports Common.lanneRio.Shell
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When menAverage is checked, this draws for each construction section a flat line at the
    ''' perc1 percentile of that section's Y values (Series 4, red), and optionally one at perc2
    ''' (Series 5, blue). When it is unchecked, it clears both series. The walk over rows only moves
    ''' forward, so it relies on ascending X values and on parts ordered by sectionEnd.
    ''' </summary>
    Sub displayPercentiles()

        Dim rowArray(), smallArray() As Double
        Dim greaterPerc1, greaterPerc2 As Double
        Dim lsrow, lerow, partNo, numRows, smallSect As Short
        Dim graphNum, rowNum As Integer

        If menAverage.Checked Then

            displayOpt(3) = 1

            ' The row count is taken from graph 0 and used for every graph, so each graph's Series
            ' 0 needs at least that many points.
            numRows = CType(tcChart(0).Series(0).YValues.Count, Short)
            ReDim RowArray(numRows - 1)

            For graphNum = 0 To numGraphs - 1

                'Put all possible distance values (Y-values) into array
                For rowNum = 0 To numRows - 1
                    rowArray(rowNum) = tcChart(graphNum).Series(0).YValues.Value(rowNum)
                Next

                lsrow = 0 : lerow = 0

                ' For each part, lerow advances while the next X is still below sectionEnd, and so
                ' stops on the last row left of the boundary. Example: with X = 0, 10, 20, 30 and
                ' sectionEnd 25, it stops at lerow 2, so rows 0–2 form the section and the next
                ' part starts at row 3.
                For partNo = 1 To numConstruct

                    'Find last row of part section construction
                    Do While lerow < numRows - 1 And Val(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionEnd)) > Val(CStr(tcChart(graphNum).Series(0).XValues.Value(lerow + 1)))
                        lerow = lerow + 1
                    Loop
                    ' As in the CUSUM, a section ending exactly at the last X takes that final row too; on
                    ' a square-wave graph that last point is the duplicate the conversion added, so it is
                    ' left out there.
                    If displayOpt(4) = 0 And lerow < numRows - 1 And Val(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionEnd)) = Val(CStr(tcChart(graphNum).Series(0).XValues.Value(numRows - 1))) Then lerow = lerow + 1

                    ' After the first part, a part whose end lies before the next row's X leaves
                    ' lerow below lsrow. That part is skipped without drawing, and lsrow stays
                    ' where it is for the next part.
                    If lerow >= lsrow Then

                        'Copy xValues & yValues from part section into a new array
                        ReDim smallArray(lerow - lsrow)
                        For rowNum = lsrow To lerow
                            smallArray(rowNum - lsrow) = rowArray(rowNum)
                        Next rowNum

                        ' The sort works on the copy, so rowArray keeps chart order for later
                        ' sections, and percentile receives this section's values in ascending
                        ' order.
                        Array.Sort(smallArray)

                        greaterPerc1 = percentile(smallArray, CDbl(perc1), -1, -1)
                        ' perc2 is optional: zero or a non-numeric string gives Val 0, so neither
                        ' greaterPerc2 nor any Series 5 points are produced.
                        If Val(perc2) > 0 Then greaterPerc2 = percentile(smallArray, CDbl(perc2), -1, -1)

                        ' Two points at the same height, at sectionStart and sectionEnd, draw a
                        ' horizontal segment across the section, labelled with the value as text.
                        tcChart(graphNum).Series(4).Add(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionStart), greaterPerc1, CStr(greaterPerc1), getColour(vbERed))
                        tcChart(graphNum).Series(4).Add(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionEnd), greaterPerc1, CStr(greaterPerc1), getColour(vbERed))
                        If Val(perc2) > 0 Then
                            tcChart(graphNum).Series(5).Add(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionStart), greaterPerc2, CStr(greaterPerc2), getColour(vbEBlue))
                            tcChart(graphNum).Series(5).Add(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionEnd), greaterPerc2, CStr(greaterPerc2), getColour(vbEBlue))
                        End If
                        lsrow = lerow + 1

                    End If

                Next partNo

            Next graphNum

        Else 'If menAverage.Checked = False Then

            displayOpt(3) = 0

            For graphNum = 0 To numGraphs - 1
                tcChart(graphNum).Series(4).Clear()
                tcChart(graphNum).Series(5).Clear()
            Next
            perc1 = "" : perc2 = ""
        End If

    End Sub

    ''' <summary>
    ''' Plots on Series 6 the cumulative sum of deviations from the mean of the transformed Y
    ''' values. displayOpt(7) values 1–3 average per construction section, restarting the sum at
    ''' each one; values 4–6 use one mean over the whole series. Within each group, the offset
    ''' chooses no transform, log10, or the square root of the absolute value.
    ''' </summary>
    Sub displayCUSUM()

        Dim average As Double
        Dim numRows, prevLargSect, smallSect, lsrow, lerow, partNo As Short
        Dim rowNum, graphNum As Integer
        Dim autoRp, averagePP As Boolean
        Dim processCUSUM As Short
        Dim xValue(), xValue_Transform() As Object

        processCUSUM = displayOpt(7)
        ' Example: displayOpt(7) = 5 becomes processCUSUM 2 (log10) with averagePP False, giving a
        ' single whole-series mean.
        If processCUSUM > 3 Then processCUSUM = processCUSUM - 3 : averagePP = False Else averagePP = True

        ' In square-wave mode the X values are shifted midpoints, so the graph is turned back into
        ' saw tooth for the calculation. autoRp records that it must be switched again at the end.
        If displayOpt(4) = 1 Then autoRp = True : menConvert_Click(menConvert, New System.EventArgs())

        numRows = CType(tcChart(0).Series(0).YValues.Count, Short)
        ReDim xValue(numRows - 1) : ReDim xValue_Transform(numRows - 1)

        For graphNum = 0 To numGraphs - 1

            'Populate xValue_Transform array
            For rowNum = 0 To numRows - 1
                Select Case processCUSUM
                    Case 1 'None
                        xValue_Transform(rowNum) = tcChart(graphNum).Series(0).YValues.Value(rowNum)
                    Case 2 'Log10
                        ' Math.Log10 gives negative infinity for a zero Y and NaN for a negative
                        ' one, and these flow into the mean and every later sum.
                        xValue_Transform(rowNum) = Math.Log10(tcChart(graphNum).Series(0).YValues.Value(rowNum))
                    Case 3 'Square root
                        xValue_Transform(rowNum) = Math.Sqrt(Math.Abs(tcChart(graphNum).Series(0).YValues.Value(rowNum)))
                End Select
            Next

            If averagePP = False Then

                Dim grandAverage As Double = 0
                For rowNum = 0 To numRows - 1
                    xValue(rowNum) = tcChart(graphNum).Series(0).XValues.Value(rowNum)
                    grandAverage = grandAverage + xValue_Transform(rowNum)
                Next
                ' Each step adds a deviation from a mean taken over the same rows, so the trace
                ' ends near zero. Example: values 2, 4, 6 have mean 4 and give the points -2, -2,
                ' 0.
                average = grandAverage / numRows
                grandAverage = 0

                For rowNum = 0 To numRows - 1
                    grandAverage = grandAverage + (xValue_Transform(rowNum) - average)
                    tcChart(graphNum).Series(6).Add(xValue(rowNum), grandAverage, CType(grandAverage, String), getColour(vbEBlue))
                Next

            Else 'If averagePP = True Then

                prevLargSect = 0
                smallSect = 0

                ' This is the same forward walk as in displayPercentiles, with prevLargSect as the
                ' section's first row and smallSect as its last.
                For partNo = 1 To numConstruct

                    'Find last row of part section construction since latest CUSUM(Small Part Sections)
                    Do While smallSect < numRows - 1 And Val(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionEnd)) > Val(CStr(tcChart(graphNum).Series(0).XValues.Value(smallSect + 1)))
                        smallSect = smallSect + 1
                    Loop
                    If Val(dataConstruction.Rows(partNo - 1).Item(constLUV.sectionEnd)) = Val(CStr(tcChart(graphNum).Series(0).XValues.Value(numRows - 1))) Then smallSect = smallSect + 1

                    If smallSect >= prevLargSect Then

                        'Calculate average of part section between two CUSUM values
                        Dim grandAverage As Double = 0
                        For rowNum = prevLargSect To smallSect
                            xValue(rowNum) = tcChart(graphNum).Series(0).XValues.Value(rowNum)
                            grandAverage = grandAverage + xValue_Transform(rowNum)
                        Next
                        ' The mean covers only this section's rows, so each section's sum starts
                        ' at its first deviation and returns near zero at its last row, showing
                        ' drift within the section alone.
                        average = grandAverage / (smallSect - prevLargSect + 1)
                        grandAverage = 0

                        For rowNum = prevLargSect To smallSect
                            grandAverage = grandAverage + (xValue_Transform(rowNum) - average)
                            tcChart(graphNum).Series(6).Add(xValue(rowNum), grandAverage, CType(grandAverage, String), getColour(vbEBlue))
                        Next

                        prevLargSect = smallSect + 1

                    End If

                Next

            End If

        Next graphNum

        ' menConvert_Click picks its direction from the menu caption, which the first call
        ' changed, so this second call restores the square wave.
        If autoRp = True Then menConvert_Click(menConvert, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Toggles Series 0 of every graph between saw tooth (points at their own X) and square wave
    ''' (stair steps), choosing the direction from the menu caption and recording the result in
    ''' displayOpt(4). Series 0 is first assigned to lineSeries; if that throws, the same edits are
    ''' made through areaSeries.
    ''' </summary>
    Sub menConvert_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menConvert.Click

        Dim partNo As Short
        Dim rowNum, j, i As Integer

        If menConvert.Text = "Convert to S&quare Wave Graph" Then

            For i = 0 To numGraphs - 1
                tcChart(i).AutoRepaint = False
                Try ' LINE SERIES
                    lineSeries = tcChart(i).Series(0) ' Saw Teeth Graph =======================================
                    With lineSeries
                        If .XValues.Count > 0 Then
                            partNo = .XValues.Count - 1
                            ' The last point is duplicated so that the final stair step reaches
                            ' the last original X.
                            .Add(.XValues.Value(partNo), .YValues.Value(partNo), .Item(partNo).Label, .Item(partNo).Color)
                            ' Each interior X moves to the midpoint with its left neighbour; going
                            ' downward keeps X(j-1) unmoved when it is read. Example: 0, 10, 20
                            ' plus the copied 20 becomes 0, 5, 15, 20, so the value at 10 is drawn
                            ' from 5 to 15.
                            For j = .XValues.Count - 2 To 1 Step -1
                                .XValues.Value(j) = .XValues.Value(j) - (.XValues.Value(j) - .XValues.Value(j - 1)) / 2
                            Next
                            .Stairs = True
                        End If
                    End With
                Catch ex As Exception ' AREA SERIES
                    areaSeries = tcChart(i).Series(0)
                    With areaSeries
                        If .XValues.Count > 0 Then
                            partNo = .XValues.Count - 1
                            .Add(.XValues.Value(partNo), .YValues.Value(partNo), .Item(partNo).Label, .Item(partNo).Color)
                            For j = .XValues.Count - 2 To 1 Step -1
                                .XValues.Value(j) = .XValues.Value(j) - (.XValues.Value(j) - .XValues.Value(j - 1)) / 2
                            Next
                            .Stairs = True
                        End If
                    End With

                End Try
                tcChart(i).AutoRepaint = True : tcChart(i).Refresh()

            Next
            menConvert.Text = "&Convert to Saw Tooth Graph"
            _sbStatusOff_Panel4.Text = "Graph Display: Square Wave"
            displayOpt(4) = 1

            ' CONVERT SQUARE WAVE GRAPH TO SAW TOOTH

        Else

            For i = 0 To numGraphs - 1
                tcChart(i).AutoRepaint = False
                Try ' LINE SERIES
                    lineSeries = tcChart(i).Series(0) ' Saw Teeth Graph =======================================
                    With lineSeries
                        partNo = .XValues.Count - 1
                        ' The duplicate is dropped and X(0) reset to axisMin before the midpoints
                        ' are undone.
                        .Delete(partNo)
                        .XValues.Value(0) = axisMin
                        ' Going upward inverts the midpoint step: X(r) becomes 2·X(r) − X(r−1),
                        ' using the already restored previous X. Example: 0, 5, 15 with axisMin 0
                        ' gives 0, 10, 20; the original values return exactly only when the first
                        ' X equalled axisMin.
                        For rowNum = 1 To .XValues.Count - 1
                            .XValues.Value(rowNum) = .XValues.Value(rowNum) + (.XValues.Value(rowNum) - .XValues.Value(rowNum - 1))
                        Next rowNum
                        .Stairs = False
                    End With
                Catch ex As Exception ' AREA SERIES
                    areaSeries = tcChart(i).Series(0)
                    With areaSeries
                        partNo = .XValues.Count - 1
                        .Delete(partNo)
                        .XValues.Value(0) = axisMin
                        For rowNum = 1 To .XValues.Count - 1
                            .XValues.Value(rowNum) = .XValues.Value(rowNum) + (.XValues.Value(rowNum) - .XValues.Value(rowNum - 1))
                        Next rowNum
                        .Stairs = False
                    End With
                End Try

                tcChart(i).AutoRepaint = True : tcChart(i).Refresh()

            Next
            menConvert.Text = "Convert to S&quare Wave Graph"
            _sbStatusOff_Panel4.Text = "Graph Display: Saw Tooth"
            displayOpt(4) = 0

        End If

    End Sub

    ''' <summary>
    ''' Unchecks every display menu item, marks the custom item, shows frmCustom modally, and then
    ''' rebuilds the graphs through refreshCustomGraph once the dialog closes.
    ''' </summary>
    Sub menCustom_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menCustom.Click

        Dim j As Integer

        hideModuli()

        'DESELCT OTHER OPTONS.....=================
        For j = 0 To menDisplay.Count - 1
            menDisplay(j).Checked = False
        Next

        menCustom.Checked = True
        frmCustom.ShowDialog()

        refreshCustomGraph()

    End Sub

    Sub refreshCustomGraph() 'Refresh custom graph
        Dim i As Integer

        ' Only configuration mode 999 rebuilds anything; in any other mode the call returns at
        ' once.
        If configMode <> 999 Then Exit Sub

        changedConfig = True
        saveDisplayOptions()

        displaySwitch = False
        ' Charts 0–36 are all emptied and hidden together with their min and max labels, so
        ' tcChart, lblMin and lblMax need at least 37 entries each.
        For i = 0 To 36
            tcChart(i).RemoveAllSeries()
            tcChart(i).Visible = False
            lblMin(i).Visible = False
            lblMax(i).Visible = False
        Next i

        frmSchedule.loadOptions()

        ' updateGraphs stays False while AutoOpen(False) and applyDisplayOptions run, and becomes
        ' True only after zooming and adjustment.
        updateGraphs = False
        AutoOpen(False)

        applyDisplayOptions()
        changedConfig = False

        ' roadFile keeps only the part after the last backslash plus "_Detail.xls": "data\run1"
        ' gives "run1_Detail.xls". With no backslash, InStrRev returns 0 and the whole name is
        ' kept.
        roadFile = VB.Right(inFileBase, Len(inFileBase) - InStrRev(inFileBase, "\", -1, CompareMethod.Binary)) & "_Detail.xls"

        zoomGraphs(axisMin, axisMax)
        adjustGraphs()

        updateGraphs = True

    End Sub
    ''' <summary>
    ''' The menu index is the third field of the control's name split on underscores, so
    ''' "_menCUSUM_4" gives 4. Clicking toggles that item and unchecks the rest, so at most one
    ''' CUSUM mode is active; displayOpt(7) becomes index + 1, or 0 when unchecked.
    ''' </summary>
    Sub menCUSUM_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _menCUSUM_0.Click, _
            _menCUSUM_1.Click, _menCUSUM_2.Click, _menCUSUM_3.Click, _menCUSUM_4.Click, _menCUSUM_5.Click

        Dim menuNum As Short = Val(Split(eventSender.name, "_")(2))
        Dim graphNum, i As Integer

        For graphNum = 0 To numGraphs - 1
            ' displayCUSUM only adds points, so Series 6 is emptied first; unchecking the item
            ' therefore just removes the trace.
            tcChart(graphNum).Series(6).Clear()
        Next

        For i = 0 To menCUSUM.Count - 1
            If i = menuNum Then
                menCUSUM(i).Checked = Not menCUSUM(i).Checked
                displayOpt(7) = If(menCUSUM(i).Checked, i + 1, 0)
            Else
                menCUSUM(i).Checked = False
            End If
        Next

        If displayOpt(7) > 0 Then displayCUSUM()

    End Sub
    ''' <summary>
    ''' crossHair is toggled, with displayOpt(1) mirroring it as 1 or 0.
    ''' </summary>
    Sub menDisp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menDisp.Click
        menDisp.Checked = Not menDisp.Checked
        If menDisp.Checked Then
            crossHair = True
            displayOpt(1) = 1
        Else
            crossHair = False
            displayOpt(1) = 0
        End If
    End Sub


    ''' <summary>
    ''' Only the status panel's caption and colour change here.
    ''' </summary>
    Sub menEditMode_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menEditMode.Click
        menEditMode.Checked = Not menEditMode.Checked
        If menEditMode.Checked = True Then
            _sbStatusOffEditMode.Text = "Edit Mode: ON"
            _sbStatusOffEditMode.ForeColor = System.Drawing.Color.Green
        Else
            _sbStatusOffEditMode.Text = "Edit Mode: OFF"
            _sbStatusOffEditMode.ForeColor = System.Drawing.Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Delegates to menRMBELXD_Click, passing menRMBELXD as the sender.
    ''' </summary>
    Sub menELXD_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menELXD.Click
        menRMBELXD_Click(menRMBELXD, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Unlike roadFile, this keeps the full inFileBase path and hands it to execFile.
    ''' </summary>
    Sub menExcel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menExcel.Click
        execFile(inFileBase & "_Detail.xls", AppWinStyle.NormalFocus)
    End Sub
End Class
