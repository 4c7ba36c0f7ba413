Option Strict Off
Option Explicit On

Imports Steema.TeeChart
Imports WinPEGrapher.modDecl
Imports WinPEGrapher.modCommon
Imports Common.lanneRio.Excel
Imports Common.lanneRio.Colours
Imports Common.lanneRio.DirSearch
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    Public Sub dispParam(ByRef currentParameter As Object, Optional ByRef graphTitle As String = "", Optional ByRef tColour As Long = - 1)
        Dim num As Short
        Dim i As Integer
        Dim j As Integer
        Dim barBase As Integer
        Dim parName As String
        Dim lineColour As Color
        Dim currBinRight As Double
        Dim currMark As String
        Dim barWidth As Double
        Dim binWidth As Double
        Dim currentBin As Double
        Dim currBinLeft As Double
        Dim binsModal As Double
        Dim globBinScale As Boolean

        '' If Colour is not specified set it to light blue
        If tColour = -1 Then tColour = vbEDBlue

        barBase = gradeColour(tColour, System.Drawing.ColorTranslator.ToOle(Color.White), 200 / 3)

        ' This returns before any title or series is created, so nothing is plotted for parameter
        ' 0.
        If currentParameter = 0 Then Exit Sub

        parName = getVarParam(currentParameter, "Title")

        If graphTitle = "" Then graphTitle = getGraphTitle(currFileBase, 0, False)

        '' Distinguishes between split-file and multiple-file reports for single line graphs
        Dim varNames As String
        If selectedVariableNames(0).Count = 1 Then
            varNames = " - " & selectedVariableNames(0)(0)
        Else
            varNames = " - Multiple Variables"
        End If

        ' Network plots combine several files, so a per-file road title would not apply.
        If chkNetworkCD.Checked Then
            '' Only use generic titles when creating network cumulative distributions
            If graphType = 0 Then
                tcCum.Header.Text = "Cumulative Distributions" & varNames
            Else
                If graphType = 1 Then
                    tcCum.Header.Text = "Chainage Plots" & varNames
                Else
                    tcCum.Header.Text = "Histograms" & varNames
                End If
            End If
        Else
            tcCum.Header.Text = graphTitle & varNames
        End If
        tcCum.Header.Visible = True

        tcCum.Refresh()

        '' Sort ascending unless chainage plots are being plotted
        If graphType <> 1 Then
            ' Cumulative percentiles pair the i-th smallest value with i, and the histogram walk
            ' needs ascending order. Chainage data is left unsorted because cumCurrData and
            ' cumCurrDisp are matched by index.
            cumCurrData.Sort() '' Sort data points ascending
        End If

        '' cumCurrDisp holds labels for chainage for CP, filename for others

        lineColour = System.Drawing.ColorTranslator.FromOle(tColour)

        ' The left axis range is taken over by resetAxes for each graph type.
        tcCum.Axes.Left.Automatic = False

        If graphType = 0 Then
            '' CUMULATIVE DISTRIBUTIONS
            lineSeries = New Steema.TeeChart.Styles.Line(tcCum.Chart)
            lineSeries.ColorEach = True

            For i = 0 To cumCurrData.Count - 1
                ' The percentile is i / (Count - 1) * 100. For example, 5 points give 0, 25, 50,
                ' 75 and 100, which matches the fixed 0 to 100 left axis set in resetAxes.
                currMark = "Road Name: " & graphTitle & " - " & parName & vbcrlf & "Value: " & cumCurrData.Item(i) & vbcrlf & "Percentile: " & i / Math.Max(cumCurrData.Count - 1, 1) * 100

                lineSeries.Add(cumCurrData.Item(i), i / Math.Max(cumCurrData.Count - 1, 1) * 100, currMark, lineColour)
            Next i

        ElseIf graphType = 1 Then
            '' CHAINAGE PLOTS
            lineSeries = New Steema.TeeChart.Styles.Line(tcCum.Chart)
            lineSeries.ColorEach = True

            '' Chainage plots plot data points in order of distance
            For i = 0 To cumCurrData.Count - 1
                currMark = "Road Name: " & graphTitle & " - " & parName & vbcrlf & "Chainage: " & cumCurrDisp.Item(i) & vbcrlf & "Value: " & cumCurrData.Item(i)
                ' X is the chainage label and Y is the value, read from the same index of both
                ' lists.
                lineSeries.Add(cumCurrDisp.Item(i), cumCurrData.Item(i), currMark, lineColour)
            Next i

        ElseIf graphType = 2 Then
            '' HISTOGRAMS
            binWidth = VB.Val(Me.txtBinSize.Text)

            globBinScale = True

            barSeries = New Steema.TeeChart.Styles.Bar(tcCum.Chart)
            barSeries.ColorEachPoint = True

            '' Sets percentage border overlap for network histograms
            barSeries.Marks.Visible = False

            If globBinScale Then
                barSeries.MultiBar = Styles.MultiBars.Stacked
                barSeries.BarWidthPercent = 80
            Else
                barSeries.MultiBar = Styles.MultiBars.None

                If Me.chkNetworkCD.Checked = True Then
                    barSeries.BarWidthPercent = 80 / lstFiles.Count
                Else
                    barSeries.BarWidthPercent = 80
                End If

            End If

            '' Clear out old bin data
            Array.Clear(binData, 0, binData.Length)

            ' Val returns 0 for an empty or non-numeric box, so the width then comes from getInc
            ' over the data.
            If binWidth = 0 Then binWidth = getInc(cumCurrData.Item(0), cumCurrData.Last)

            '' If 0 (i.e. no) bin width was specified, default to bin width 1
            If binWidth = 0 Then binWidth = 1

            ' The width is written back because resetAxes uses this text as the bottom axis
            ' increment.
            txtBinSize.Text = binWidth

            '' Refine bin widths in light of data
            '' Bins are [left, right); i.e. Including left boundary, excluding right boundary

            Dim currentBinLine As Integer
            currentBinLine = 0 '' Initialise counter on data line
            barBase = 0 '' Initialise counter on barData line
            binsModal = 0 '' Initialise count on modal bin


            '' Set bin boundaries and labels
            currBinLeft = Int(cumCurrData.Item(0) / binWidth) * binWidth
            currBinRight = currBinLeft + binWidth


            '' Bar data saved in binData; it is formatted as follows:
            '' Bin midpoints in first column; bin labels in second column; bin counts in third column.
            '' Clearing the array ensures that no other detritus from previous runs is counted.


            If chkNetworkCD.Checked And Not globBinScale Then
                binData(barBase, 0) = currBinLeft + binWidth * (currentFile + 0.5) / lstFiles.Count
            Else
                binData(barBase, 0) = currBinLeft + (binWidth / 2)
            End If
            binData(barBase, 1) = currBinLeft & " to " & currBinRight

            '' For each data point...
            Do While currentBinLine < cumCurrData.Count
                '' Determines whether the current data point falls within current bin
                '' If so, count it in this bin; otherwise, move to next bin
                If cumCurrData.Item(currentBinLine) < currBinRight Then
                    binData(barBase, 2) += 1
                    currentBinLine = currentBinLine + 1
                Else
                    '' Set new bin range

                    '' If this is the modal bin, store it for label rendering
                    If binData(barBase, 2) > binsModal Then binsModal = binData(barBase, 2)

                    barBase = barBase + 1
                    currBinLeft = currBinRight
                    currBinRight = currBinLeft + binWidth
                    If chkNetworkCD.Checked And Not globBinScale Then
                        binData(barBase, 0) = currBinLeft + (currBinRight - currBinLeft) * (currentFile + 0.5) / lstFiles.Count
                    Else
                        binData(barBase, 0) = (currBinLeft + currBinRight) / 2
                    End If
                    binData(barBase, 1) = currBinLeft & " to " & currBinRight
                    binData(barBase, 2) = 0
                End If
            Loop

            '' Render the graph
            For i = 0 To barBase
                currMark = "Road Name: " & graphTitle & " - " & parName & vbcrlf & "Bin Range: " & binData(i, 1) & vbcrlf & "Count: " & binData(i, 2)

                barSeries.Add(binData(i, 0), binData(i, 2), currMark, getColour(tColour))
            Next i
        End If

        num = tcCum.SeriesCount() - 1
        tcCum.Series(num).Title = "Road Name: " & graphTitle & vbcrlf & "Parameter: " & parName '' Allows user to identify series by file name and parameter name in legend

        '' Remove existing tools before adding Marks Tips
        tcCum.Tools.Clear()

        '' Show Mark Tips objects
        For i = 0 To tcCum.SeriesCount() - 1
            With New Steema.TeeChart.Tools.MarksTip(tcCum.Chart)
                .Series = tcCum.Series(i)
            End With
        Next i

    End Sub

    Sub fixAxes()
        '' TeeChart unfortunately doesn't seem to order the X axes correctly, and also doesn't let us modify series titles and data points for aesthetic purposes

        Dim i, j As Integer
        Dim tempValue As Double
        Dim oldMin As Double
        Dim oldMax As Double
        Dim deltaOld, minCur, deltaCur As Double

        '' Save extreme values as appropriate
        '' Only works for line series for the time being
        If graphType = 0 Then
            ' These are read before the loop unscales series 0, so the reference range is series 0
            ' as it is currently displayed. Cumulative distributions keep values on X, and
            ' chainage plots keep them on Y.
            oldMin = tcCum.Series(0).XValues.Minimum
            oldMax = tcCum.Series(0).XValues.Maximum
        ElseIf graphType = 1 Then
            oldMin = tcCum.Series(0).YValues.Minimum
            oldMax = tcCum.Series(0).YValues.Maximum
        End If

        ' This widens a zero-width reference range so the scale below is not zero. For example, 50
        ' becomes about 45.45 to 55.
        If oldMin = oldMax Then
            If oldMin = 0 Then
                oldMin = -1
                oldMax = 1
            ElseIf oldMin < 0 Then
                oldMin = oldMin * 1.1
                oldMax = oldMax / 1.1
            Else
                oldMin = oldMin / 1.1
                oldMax = oldMax * 1.1
            End If
        End If

        '' Iterate over all series in the TChart
        For j = 0 To tcCum.SeriesCount() - 1
            '' Unscale (a scale factor of 0 means the series has not been scaled)
            If graphScales(j, 1) = 0 Then
                graphScales(j, 1) = 1
                graphScales(j, 2) = 0
            End If

            If graphType = 0 Then
                For i = 0 To tcCum.Series(j).XValues.Count - 1
                    tempValue = tcCum.Series(j).XValues.Value(i)
                    ' This undoes any earlier scaling with x = (x' - offset) / scale. Each series
                    ' then holds its own values again before it is rescaled, so repeated calls do
                    ' not compound.
                    tcCum.Series(j).XValues.Value(i) = (tempValue - graphScales(j, 2)) / graphScales(j, 1)
                Next
            ElseIf graphType = 1 Then
                For i = 0 To tcCum.Series(j).YValues.Count - 1
                    tempValue = tcCum.Series(j).YValues.Value(i)
                    tcCum.Series(j).YValues.Value(i) = (tempValue - graphScales(j, 2)) / graphScales(j, 1)
                Next
            End If

            ' The factors are reset even for histograms, whose points are never rescaled here.
            graphScales(j, 1) = 1
            graphScales(j, 2) = 0

            '' Fix axes if requested
            If chkFixAxes.Checked Then
                If graphType = 0 Then
                    tempValue = oldMin
                    deltaOld = oldMax - tempValue
                    minCur = tcCum.Series(j).XValues.Minimum
                    deltaCur = tcCum.Series(j).XValues.Maximum - minCur

                    '' dangerously likely for deltaCur to equal 0
                    If deltaCur = 0 Then
                        ' A flat series cannot be stretched, so it is shifted to sit at the
                        ' midpoint of the saved range instead. For example, with a range of 10 to
                        ' 30 and every value at 4, the offset is 10 + 10 - 4 = 16, so it plots at
                        ' 20.
                        graphScales(j, 1) = 1
                        graphScales(j, 2) = tempValue + deltaOld / 2 - minCur
                    Else
                        ' Scale and offset map this series' range onto series 0's saved range. For
                        ' example, with a saved range of 10 to 30 and a series spanning 0 to 5,
                        ' the scale is 20 / 5 = 4 and the offset is 10 - 0 * 4 = 10, so 5 plots at
                        ' 30.
                        graphScales(j, 1) = deltaOld / deltaCur
                        graphScales(j, 2) = tempValue - (minCur * deltaOld) / deltaCur
                    End If

                    For i = 0 To tcCum.Series(j).XValues.Count - 1
                        tempValue = tcCum.Series(j).XValues.Value(i)
                        tcCum.Series(j).XValues.Value(i) = (tempValue * graphScales(j, 1)) + graphScales(j, 2)
                    Next i

                ElseIf graphType = 1 Then
                    tempValue = oldMin
                    deltaOld = oldMax - tempValue
                    minCur = tcCum.Series(j).YValues.Minimum
                    deltaCur = tcCum.Series(j).YValues.Maximum - minCur

                    If deltaCur = 0 Then
                        graphScales(j, 1) = 1
                        graphScales(j, 2) = tempValue + deltaOld / 2 - minCur
                    Else
                        graphScales(j, 1) = deltaOld / deltaCur
                        graphScales(j, 2) = tempValue - (minCur * deltaOld) / deltaCur
                    End If

                    For i = 0 To tcCum.Series(j).YValues.Count - 1
                        tempValue = tcCum.Series(j).YValues.Value(i)
                        tcCum.Series(j).YValues.Value(i) = (tempValue * graphScales(j, 1)) + graphScales(j, 2)
                    Next i

                End If
            End If
        Next

    End Sub

    Sub resetAxes()

        Dim chartAxes As Steema.TeeChart.Axes
        Dim i, n As Integer
        Dim maxN, barBase As Double

        For i = 0 To tcCum.SeriesCount() - 1 Step 1
            ' Axis settings apply to the whole chart, so they are set once. If there are no
            ' series, nothing is changed.
            If i = 0 Then
                chartAxes = tcCum.Axes
                With chartAxes
                    If graphType = 0 Then
                        '' CUMULATIVE DISTRIBUTIONS
                        .Bottom.Labels.Style = AxisLabelStyle.Value
                        .Bottom.MinorTicks.Visible = True
                        '' this doesn't seem to set x-axis title automatically (although this is in code not in GUI Designer)
                        If _tvOptions_0.Nodes.Count > 0 Then
                            .Bottom.Title.Caption = _tvOptions_0.Nodes.Item(0).Text
                        End If
                        ' This lets pending events run so the automatic Minimum and Maximum are
                        ' current before getInc reads them.
                        Application.DoEvents()
                        .Bottom.AutomaticMaximum = True
                        .Bottom.AutomaticMinimum = True
                        Application.DoEvents()
                        .Bottom.Increment = getInc(.Bottom.Minimum, .Bottom.Maximum)
                        .Left.Title.Caption = "Percentage of samples < X"

                        .Left.AutomaticMaximum = False
                        .Left.Increment = 10
                        .Left.Maximum = 100
                    Else
                        If graphType = 1 Then
                            '' CHAINAGE PLOTS
                            If _tvOptions_0.Nodes.Count > 0 Then
                                .Left.Title.Caption = _tvOptions_0.Nodes.Item(0).Text
                            End If
                            .Left.MinorTicks.Visible = True
                            .Left.AutomaticMaximum = True
                            .Left.AutomaticMinimum = True
                            Application.DoEvents()
                            .Left.Increment = getInc(.Left.Minimum, .Left.Maximum)
                            .Bottom.Labels.Style = AxisLabelStyle.Value
                            .Bottom.MinorTicks.Visible = True
                            .Bottom.Title.Caption = "Chainage (km)"
                            .Bottom.MinorTicks.Visible = True
                            .Bottom.Increment = getInc(.Bottom.Minimum, .Bottom.Maximum)
                        Else
                            If graphType = 2 Then
                                '' HISTOGRAMS
                                maxN = tcCum.Series(0).YValues.Maximum
                                For n = 1 To tcCum.SeriesCount() - 1
                                    maxN = Math.Max(tcCum.Series(n).YValues.Maximum, maxN)
                                Next n

                                .Bottom.Labels.Style = AxisLabelStyle.Value
                                .Bottom.MinorTicks.Visible = False
                                '' this doesn't seem to set x-axis title automatically (although this is in code not in GUI Designer)
                                If _tvOptions_0.Nodes.Count > 0 Then
                                    .Bottom.Title.Caption = _tvOptions_0.Nodes.Item(0).Text
                                End If
                                ' This depends on txtBinSize holding the number written by
                                ' dispParam, because Option Strict Off converts the text
                                ' implicitly.
                                .Bottom.Increment = txtBinSize.Text
                                .Left.Title.Caption = "Number of samples in each category"
                                .Left.Increment = getInc(0, maxN)
                                .Left.Maximum = maxN
                                .Left.Minimum = 0
                            End If
                        End If
                    End If

                End With
            End If

        Next i
    End Sub

    Private Sub frmGraphs_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '' Added to ensure that memory is released when form closes
        Me.Dispose()
        ' The Data Filter window edits this form's chart, so it closes with it.
        frmFilter.Close()

        '' Set to cumulative distribution graph mode; user must specify chainage plots or histograms each time if desired
        graphType = 0

        openAsReadOnly = readOnlyMode
    End Sub
End Class
