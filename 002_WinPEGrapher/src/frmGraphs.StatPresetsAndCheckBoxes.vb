' Event handlers for the graph form's statistics presets, check boxes, zoom reset and mode tabs.
' Almost every handler first checks the shared noUpdate flag, so that controls set by code do not
' trigger redraws. Past that guard, each one either redraws a chart through updateChart,
' refreshTCGraph or tidyAxes, or changes the series of tcTotal, tcDiag or tcCum directly. The
' handlers share form state: selectedVariables(3) decides which tcTotal series each graph-type box
' controls, and normalPlots keeps the per-series factors that let normalisation be undone. Presets
' build the statistics list by setting the input controls first and then calling addVariable or
' the Add button handler in order.
Imports VB = Microsoft.VisualBasic
Imports Steema.TeeChart.Styles
Imports System.Math
Imports Microsoft.Office.Interop
Imports Common.dataOps
Imports Common.dataProcessing
Imports Common.lanneRio.MathFunctions
Imports Common.lanneRio.Colours
Imports Common.spreadsheetOps
Imports Common.generalProcedures
Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the statistics list from one of five presets. Each preset sets the section, the
    ''' network boxes, the minimum point count and the percentile option before it adds any entries,
    ''' because those controls are set before the entries are added. An index outside 0 to 4 adds
    ''' nothing.
    ''' </summary>
    Private Sub cbStatPreset_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbStatPreset.SelectedIndexChanged
        Dim i As Integer, j As String

        If noUpdate Then Exit Sub

        ' Answering No keeps the existing entries, and the preset's entries are appended after
        ' them.
        If lstStats.Items.Count > 0 Then
            If MsgBox("Do you wish to clear existing options?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The loop bound is read once, so the loop runs once per original item. Each pass
                ' removes whatever is now at index 0, which empties the list. For example, with
                ' three items it removes index 0 three times.
                For i = 0 To lstStats.Items.Count - 1
                    lstStats.SelectedIndex = 0
                    butStatRemove_Click(butStatRemove, New System.EventArgs())
                Next i
            End If
        End If

        Select Case cbStatPreset.SelectedIndex
            Case 0
                cbStatSection.SelectedIndex = 2
                _chkStatNetwork_0.CheckState = CheckState.Checked
                _chkStatNetwork_1.CheckState = CheckState.Unchecked
                txtMinPoints.Text = ""
                ' Case 0 adds the same thirteen variables twice: once while _optPerc_2 is selected
                ' and once while _optPerc_1 is selected.
                _optPerc_2.Checked = True 'Average
                addVariable("pastMESA")
                addVariable("rutDepthLWP")
                addVariable("IRI")
                addVariable("VSD")
                addVariable("VSDR1")
                addVariable("SNP")
                addVariable("remainingMESAAustroads2011")
                addVariable("remainingMESADeflectionCurvature")
                addVariable("remainingMESAGMP")
                addVariable("remainingMESAGMPSubgrade")
                addVariable("remainingMESAN15Rutting")
                addVariable("remainingMESARutting")
                addVariable("remainingMESARoughness")
                _optPerc_1.Checked = True 'median
                addVariable("pastMESA")
                addVariable("rutDepthLWP")
                addVariable("IRI")
                addVariable("VSD")
                addVariable("VSDR1")
                addVariable("SNP")
                addVariable("remainingMESAAustroads2011")
                addVariable("remainingMESADeflectionCurvature")
                addVariable("remainingMESAGMP")
                addVariable("remainingMESAGMPSubgrade")
                addVariable("remainingMESAN15Rutting")
                addVariable("remainingMESARutting")
                addVariable("remainingMESARoughness")
            Case 1
                cbStatSection.SelectedIndex = 2
                _chkStatNetwork_0.CheckState = CheckState.Checked
                _chkStatNetwork_1.CheckState = CheckState.Checked
                ' The integer is converted to text on assignment. This preset needs at least 20
                ' points.
                txtMinPoints.Text = 20
                _optPerc_5.Checked = True
                ' The first percentage goes in with the variable through addVariable. Each later
                ' entry only changes txtStatPerc and clicks Add, so addVariable must come first.
                ' This case adds 11 entries, from 5 to 95.
                txtStatPerc.Text = 5
                addVariable("rutDepthLWP")
                txtStatPerc.Text = 10
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 15
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 20
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 25
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 50
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 75
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 80
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 85
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 90
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 95
                butStatAdd_Click(butStatAdd, New System.EventArgs())
            Case 2
                cbStatSection.SelectedIndex = 2
                _chkStatNetwork_0.CheckState = CheckState.Checked
                _chkStatNetwork_1.CheckState = CheckState.Checked
                txtMinPoints.Text = 20
                _optPerc_5.Checked = True
                ' Same pattern as case 1 for IRI: 11 entries, from 5 to 95 percent.
                txtStatPerc.Text = 5
                addVariable("IRI")
                txtStatPerc.Text = 10
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 15
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 20
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 25
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 50
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 75
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 80
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 85
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 90
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 95
                butStatAdd_Click(butStatAdd, New System.EventArgs())
            Case 3
                cbStatSection.SelectedIndex = 2
                _chkStatNetwork_0.CheckState = CheckState.Checked
                _chkStatNetwork_1.CheckState = CheckState.Checked
                ' Case 3 asks for 33 points and adds 13 percentages for remainingMESAFlexure. They
                ' run from 3 to 97, which adds the 3 and 97 ends to the case 1 set.
                txtMinPoints.Text = 33
                _optPerc_5.Checked = True 'percThreshold
                txtStatPerc.Text = 3
                addVariable("remainingMESAFlexure")
                txtStatPerc.Text = 5
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 10
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 15
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 20
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 25
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 50
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 75
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 80
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 85
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 90
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 95
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 97
                butStatAdd_Click(butStatAdd, New System.EventArgs())
            Case 4
                cbStatSection.SelectedIndex = 2
                _chkStatNetwork_0.CheckState = CheckState.Checked
                _chkStatNetwork_1.CheckState = CheckState.Checked
                ' Case 4 asks for 50 points and adds 13 percentages for remainingMESAPotholing,
                ' from 2 to 98.
                txtMinPoints.Text = 50
                _optPerc_5.Checked = True 'percThreshold
                txtStatPerc.Text = 2
                addVariable("remainingMESAPotholing")
                txtStatPerc.Text = 5
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 10
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 15
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 20
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 25
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 50
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 75
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 80
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 85
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 90
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 95
                butStatAdd_Click(butStatAdd, New System.EventArgs())
                txtStatPerc.Text = 98
                butStatAdd_Click(butStatAdd, New System.EventArgs())
        End Select
        ' Runs after every case, and also when no case matched, so the percentile option always
        ' ends on _optPerc_2.
        _optPerc_2.Checked = True 'Average
    End Sub

    ''' <summary>
    ''' One handler serves four auto-axis boxes. The index comes from the control name:
    ''' "_chkAxisAuto_2" split on "_" gives "", "chkAxisAuto" and "2", so the index is 2. Each box
    ''' needs a matching _txtAxis_n somewhere on the form, because Find's first result is used
    ''' without a check.
    ''' </summary>
    Private Sub chkAxisAuto_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkAxisAuto_3.CheckStateChanged, _chkAxisAuto_2.CheckStateChanged, _chkAxisAuto_1.CheckStateChanged, _chkAxisAuto_0.CheckStateChanged
        Dim i As Short

        If noUpdate Then Exit Sub

        i = Val(Split(eventSender.name, "_")(2))
        CType(Me.Controls.Find("_txtAxis_" & CStr(i), True)(0), TextBox).Enabled = Not eventSender.Checked

        ' Turning auto on applies the change at once. Turning it off only enables Apply, so the
        ' user can type limits in the now-enabled box first.
        If eventSender.Checked Then
            butApply_Click(butApply, New System.EventArgs())
        Else
            butApply.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler has no noUpdate guard, so it also runs when the box is set by code.
    ''' </summary>
    Private Sub chkHistogram_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHistogram.CheckStateChanged
        Dim j As Integer

        ' While histogram is checked, these series are inactive whatever the graph-type boxes say.
        ' The first selectedVariables(3).Count series follow type 0 and all later series type 1.
        For j = 0 To tcTotal.SeriesCount - 1
            tcTotal.Series(j).Active = If(j < selectedVariables(3).Count, _chkTotalGraphType_0.Checked, _chkTotalGraphType_1.Checked) And Not chkHistogram.Checked
        Next j

        ' The graph-type boxes and mouseover are locked while the histogram shows. The
        ' show-current box also needs graph type 1, because the current file's series belong to
        ' that group.
        _chkTotalGraphType_0.Enabled = Not chkHistogram.Checked
        _chkTotalGraphType_1.Enabled = Not chkHistogram.Checked
        chkShowCurrent.Enabled = Not chkHistogram.Checked And _chkTotalGraphType_1.Checked
        chkTotalMouseover.Enabled = Not chkHistogram.Checked

        txtNetBin.Enabled = chkHistogram.Checked

        If chkHistogram.Checked Then
            tcTotal.Axes.Left.Title.Caption = "Number of items in each bin"
            ' The box is set to 0 before 10 so its text always changes, even if it already held
            ' 10. Anything hooked to that text change therefore runs each time the histogram is
            ' turned on.
            txtNetBin.Text = 0
            txtNetBin.Text = 10
        Else
            tcTotal.Axes.Left.Title.Caption = "Percentage of samples < X"
        End If

    End Sub

    ''' <summary>
    ''' Divides each tcTotal series' X values by a per-series factor and keeps the factors in
    ''' normalPlots, so that unchecking multiplies them back. Unchecking therefore expects the same
    ''' series that were divided when the box was checked.
    ''' </summary>
    Private Sub chkNormalise_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNormalise.CheckStateChanged
        Dim i As Integer, j As Integer, xVals() As Double, trashValue() As Object, k As Integer

        If chkNormalise.Checked Then
            txtNormPerc.Enabled = False
            ' All factors start at 0, so a series with no points keeps 0 in normalPlots.
            Array.Clear(normalPlots, 0, normalPlots.Length)
            For i = 0 To tcTotal.SeriesCount - 1
                j = tcTotal.Series(i).XValues.Count
                If j > 0 Then
                    ' ReDim sets the upper bound, so this makes j+1 slots. The scan copies X
                    ' values until it finds a point whose Y equals the normalising percentage
                    ' exactly. Exit For leaves k on that point; a full pass leaves k equal to j.
                    ReDim xVals(j)
                    For k = 0 To j - 1
                        xVals(k) = tcTotal.Series(i).XValues.value(k)
                        If tcTotal.Series(i).YValues.value(k) = Val(txtNormPerc.Text) Then Exit For
                    Next k
                    ' Example: with a percentage of 50, X = 2, 4, 6, 8 and Y = 25, 50, 75, 100,
                    ' the match is at k = 1. The factor is 4 and X becomes 0.5, 1, 1.5, 2.
                    If k < j Then
                        normalPlots(i) = xVals(k)
                    Else
                        ' With no exact match, the array is trimmed to exactly j values and
                        ' percentile2 gives the X at that fraction, for example 0.5 for 50.
                        ReDim Preserve xVals(j - 1)
                        normalPlots(i) = percentile2(xVals, Val(txtNormPerc.Text) / 100)
                    End If
                    ' A zero factor would make the division below infinite, and would also zero
                    ' the values when multiplying back, so it is replaced by 1.
                    If normalPlots(i) = 0 Then normalPlots(i) = 1
                    For k = 0 To j - 1
                        tcTotal.Series(i).XValues.value(k) = tcTotal.Series(i).XValues.value(k) / normalPlots(i)
                    Next k
                    ' The axis range is taken from each series' first and last X values, so the X
                    ' values need to be in ascending order. The first series sets the range and
                    ' later ones can only widen it.
                    If i = 0 Then
                        tcTotal.Axes.Bottom.Minimum = tcTotal.Series(i).XValues.value(0)
                        tcTotal.Axes.Bottom.Maximum = tcTotal.Series(i).XValues.value(j - 1)
                    Else
                        tcTotal.Axes.Bottom.Minimum = Math.Min(tcTotal.Axes.Bottom.Minimum, tcTotal.Series(i).XValues.value(0))
                        tcTotal.Axes.Bottom.Maximum = Math.Max(tcTotal.Axes.Bottom.Maximum, tcTotal.Series(i).XValues.value(j - 1))
                    End If
                End If
            Next i
            ' The suffix marks the title while normalised; the else branch removes it by exact
            ' text.
            tcTotal.Axes.Bottom.Title.Caption = tcTotal.Axes.Bottom.Title.Caption & " - Normalised"
        Else
            ' Restores the original values by multiplying by the stored factors, then rebuilds the
            ' bottom-axis range in the same way as the checked branch.
            For i = 0 To tcTotal.SeriesCount - 1
                j = tcTotal.Series(i).XValues.Count
                If j > 0 Then
                    ReDim xVals(j)
                    ReDim trashValue(j)
                    For k = 0 To j - 1
                        tcTotal.Series(i).XValues.value(k) = tcTotal.Series(i).XValues.value(k) * normalPlots(i)
                    Next k
                    If i = 0 Then
                        tcTotal.Axes.Bottom.Minimum = tcTotal.Series(i).XValues.value(0)
                        tcTotal.Axes.Bottom.Maximum = tcTotal.Series(i).XValues.value(j - 1)
                    Else
                        tcTotal.Axes.Bottom.Minimum = Math.Min(tcTotal.Axes.Bottom.Minimum, tcTotal.Series(i).XValues.value(0))
                        tcTotal.Axes.Bottom.Maximum = Math.Max(tcTotal.Axes.Bottom.Maximum, tcTotal.Series(i).XValues.value(j - 1))
                    End If
                End If
            Next i
            tcTotal.Axes.Bottom.Title.Caption = Replace(tcTotal.Axes.Bottom.Title.Caption, " - Normalised", "")
            txtNormPerc.Enabled = True
        End If

        ' Both axes are tidied because the X range changed and the titles may have changed.
        tidyAxes(True, True)

    End Sub

    Sub menRecent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menRecent.Click
        Dim name As String

        ' Options are always read from this one fixed path.
        importOptions("c:\Temp\graphOptions.cfg")

    End Sub

    Private Sub chkFixAxes_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFixAxes.CheckStateChanged
        If noUpdate Then
            Exit Sub
        End If
        fixAxes()
    End Sub

    ''' <summary>
    ''' Draws a 45-degree y = x reference line on tcDiag in series 2, using 51 points from min to
    ''' max. Both ends use the smaller of the two axes' values, so the line stays inside both axis
    ''' ranges.
    ''' </summary>
    Private Sub chkLine_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLine.CheckStateChanged
        Dim min As Double, max As Double, inc As Double, i As Integer

        If noUpdate Then
            Exit Sub
        End If

        If chkLine.Checked Then
            min = Math.Min(tcDiag.Axes.Bottom.Minimum, tcDiag.Axes.Left.Minimum)
            max = Math.Min(tcDiag.Axes.Bottom.Maximum, tcDiag.Axes.Left.Maximum)
            ' A logarithmic axis cannot show zero or negative values, so the line starts at 1e-6
            ' instead.
            If chkLogScaleX.Checked Or chkLogScaleY.Checked Then
                min = 0.000001
            End If
            lineSeries = tcDiag.Series(2)
            lineSeries.Add(min, min, "min45", getColour(vbERed))
            For i = 1 To 49
                ' On a log axis the steps are even in decades. For example, with min 1e-6 and max
                ' 100 the span is 8 decades, so each step is 0.16 decades and point 25 lands at
                ' 1e-6 × 10^4 = 0.01. On a linear axis with min 0 and max 100, the points are 2,
                ' 4, up to 98.
                If tcDiag.Axes.Bottom.Logarithmic Or tcDiag.Axes.Left.Logarithmic Then
                    inc = 10 ^ (i * (Math.Log10(max) - Math.Log10(min)) / 50)
                    lineSeries.Add(min * inc, min * inc, "min45", getColour(vbERed))
                Else
                    inc = i * (max - min) / 50
                    lineSeries.Add(min + inc, min + inc, "min45", getColour(vbERed))
                End If
            Next i
            lineSeries.Add(max, max, "max45", getColour(vbERed))
            lineSeries.Visible = True
        Else
            ' Unchecking both hides and empties series 2, so the next check starts from no points.
            tcDiag.Series(2).Visible = False
            tcDiag.Series(2).Clear()
        End If

    End Sub

    ''' <summary>
    ''' As Lines copies the points of series 0 into series 1, the hidden line series createGraph
    ''' adds, and shows that line in place of the points; cleared, the points come back.
    ''' </summary>
    Private Sub chkLinesDiag_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLinesDiag.CheckedChanged
        Dim i As Integer

        ' Series 1 must exist, because the line is copied into it.
        If noUpdate Or tcDiag.SeriesCount < 2 Then Exit Sub
        lineSeries = tcDiag.Series(1)
        lineSeries.Clear()
        If chkLinesDiag.Checked Then
            For i = 0 To tcDiag.Series(0).XValues.Count - 1
                ' Points hidden by filteredPoint are left out, as in the quick cumulative plot.
                If Not filteredPoint(i, 0) Then lineSeries.Add(tcDiag.Series(0).XValues(i), tcDiag.Series(0).YValues(i), tcDiag.Series(0).Labels(i), tcDiag.Series(0)(i).Color)
            Next i
        End If
        ' Only one of the two is ever visible: the points or the line.
        tcDiag.Series(0).Visible = Not chkLinesDiag.Checked
        lineSeries.Visible = chkLinesDiag.Checked
        tcDiag.Refresh()
    End Sub

    ''' <summary>
    ''' While noUpdate is set, only the axis flag follows the box and no tidy runs. Otherwise
    ''' tidyAxes handles only the X axis.
    ''' </summary>
    Private Sub chkLogScale_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLogScale.CheckStateChanged
        If noUpdate Then
            tcCum.Axes.Bottom.Logarithmic = chkLogScale.Checked
        Else
            tidyAxes(True, False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as chkLogScale, but for tcCum's left axis and the Y side of tidyAxes.
    ''' </summary>
    Private Sub chkLogScaleCh_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLogScaleCh.CheckStateChanged
        If noUpdate Then
            tcCum.Axes.Left.Logarithmic = chkLogScaleCh.Checked
        Else
            tidyAxes(False, True)
        End If
    End Sub

    ''' <summary>
    ''' Moves values to and from a form a log axis can show, in place. Forward: zero becomes 0.001,
    ''' and a negative v becomes 1e-6/|v|, so -10 becomes 1e-7. Positive values are unchanged.
    ''' </summary>
    Public Sub forceLogScale(ByRef tValues As ValueList, ByRef logScale As Boolean)
        Dim i As Integer, value As Double

        If logScale Then
            For i = 0 To tValues.Count - 1
                If tValues.value(i) < 0 Then
                    value = tValues.value(i)
                    tValues.value(i) = 10 ^ (-Math.Log10(-value) - 6)
                ElseIf tValues.value(i) = 0 Then
                    tValues.value(i) = 0.001
                End If
            Next i
        Else
            ' Reverse: any value below 0.001 becomes -(1e-6/v), so 1e-7 becomes -10 again, and
            ' exactly 0.001 becomes 0. The round trip holds for negatives whose size is above
            ' 0.001, because only those map below 0.001. The reverse pass expects the positive
            ' values the forward pass produced, since Log10 needs v > 0.
            For i = 0 To tValues.Count - 1
                If tValues.value(i) < 0.001 Then
                    value = tValues.value(i)
                    tValues.value(i) = -10 ^ (-Math.Log10(value) - 6)
                ElseIf tValues.value(i) = 0.001 Then
                    tValues.value(i) = 0
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' During noUpdate the axis is forced logarithmic, whatever the box state. Unlike the tcCum
    ''' handlers, tidyAxes also runs under noUpdate.
    ''' </summary>
    Private Sub chkLogScaleX_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLogScaleX.CheckStateChanged
        If noUpdate Then
            tcDiag.Axes.Bottom.Logarithmic = True
        End If
        tidyAxes(True, False)
    End Sub

    ''' <summary>
    ''' Mirrors chkLogScaleX for tcDiag's left axis and the Y side of tidyAxes.
    ''' </summary>
    Private Sub chkLogScaleY_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLogScaleY.CheckStateChanged
        If noUpdate Then
            tcDiag.Axes.Left.Logarithmic = True
        End If
        tidyAxes(False, True)
    End Sub

    ''' <summary>
    ''' Showing or hiding min/max changes the data range, so both axes are tidied again.
    ''' </summary>
    Sub chkMinMaxTotal_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMinMaxTotal.CheckStateChanged
        Dim i As Integer

        If noUpdate Then
            Exit Sub
        End If

        tidyAxes(True, True)

    End Sub

    ''' <summary>
    ''' The progress bar is reset before chart 1 is redrawn, since that redraw reports progress on
    ''' it.
    ''' </summary>
    Private Sub chkNetwork_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNetwork.CheckStateChanged
        If noUpdate Then
            Exit Sub
        End If
        pbNetwork.Value = 0
        updateChart(1)
    End Sub

    Private Sub chkHighlightDiag_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHighlightDiag.CheckedChanged
        If noUpdate Then Exit Sub
        ' Only the network scatter has other roads for the current one to stand out from.
        If chkNetwork.Checked Then updateChart(1)
    End Sub

    Private Sub chkNetworkCD_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNetworkCD.CheckStateChanged
        If noUpdate Then Exit Sub
        updateChart(0)
    End Sub

    ''' <summary>
    ''' With no variables selected there is nothing to redraw.
    ''' </summary>
    Private Sub chkTotalNetwork_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTotalNetwork.CheckStateChanged
        If noUpdate Then Exit Sub
        If selectedVariables(3).Count = 0 Then Exit Sub
        updateChart(3)
    End Sub

    ''' <summary>
    ''' Turning multi off keeps only the first selected variable. Both lists are trimmed together so
    ''' their indexes stay aligned; for example, with 4 entries, 3 are removed from index 1.
    ''' </summary>
    Private Sub chkMulti_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMulti.CheckStateChanged
        If noUpdate Then Exit Sub
        If Not chkMulti.Checked And selectedVariables(3).Count > 1 Then
            selectedVariables(3).RemoveRange(1, selectedVariables(3).Count - 1)
            selectedVariableNames(3).RemoveRange(1, selectedVariableNames(3).Count - 1)
            updateChart(3)
        End If
        ' The options panel is rebuilt only when it is showing.
        If _butHideParams_3.Visible Then populateOptions(3)
    End Sub

    ''' <summary>
    ''' The current and obsolete boxes share this handler. It redraws the graph on the selected tab:
    ''' tab 0 through refreshTCGraph, tab 1 as chart 1 and tab 2 as chart 3. Any other tab redraws
    ''' nothing.
    ''' </summary>
    Private Sub chkCurrent_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCurrent.CheckedChanged, chkObsolete.CheckedChanged
        If noUpdate Then Exit Sub
        Select Case ssTabs.SelectedIndex
            Case 0 : refreshTCGraph("")
            Case 1 : updateChart(1)
            Case 2 : updateChart(3)
        End Select
    End Sub

    Private Sub chkShowCurrent_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowCurrent.CheckStateChanged
        If noUpdate Then
            Exit Sub
        End If

        If selectedVariables(3).Count = 0 Then Exit Sub

        ' The current file's series start at currSeriesStart, in the second group of series, the
        ' ones controlled by graph type 1.
        dispCurrent(currSeriesStart)

    End Sub

    ''' <summary>
    ''' Four boxes share this handler. Only boxes 0 and 2 have a value box: txtSuppSc and txtSuppSf.
    ''' </summary>
    Private Sub chkSupp_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkSupp_3.CheckStateChanged, _chkSupp_2.CheckStateChanged, _chkSupp_1.CheckStateChanged, _chkSupp_0.CheckStateChanged
        If noUpdate Then
            Exit Sub
        End If
        txtSuppSc.Enabled = _chkSupp_0.Checked
        txtSuppSf.Enabled = _chkSupp_2.Checked
        updateSupp()
    End Sub

    ''' <summary>
    ''' The first selectedVariables(3).Count series follow graph type 0. The second loop starts
    ''' where the first stopped, so every later series follows type 1. For example, with 3 variables
    ''' and 8 series, series 0 to 2 follow type 0 and series 3 to 7 follow type 1.
    ''' </summary>
    Private Sub chkTotalGraphType_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkTotalGraphType_1.CheckStateChanged, _chkTotalGraphType_0.CheckStateChanged
        Dim i As Integer, j As Integer

        If noUpdate Then
            Exit Sub
        End If
        If selectedVariables(3).Count = 0 Then Exit Sub
        If tcTotal.SeriesCount > 0 Then
            For i = 0 To selectedVariables(3).Count - 1
                tcTotal.Series(i).Active = _chkTotalGraphType_0.Checked
            Next i
            For i = i To tcTotal.SeriesCount - 1
                tcTotal.Series(i).Active = _chkTotalGraphType_1.Checked
            Next i
        End If
        ' The current-file series sit in the type 1 group, so their display is applied again after
        ' that group's activity changes.
        If chkShowCurrent.Checked Then
            dispCurrent(currSeriesStart)
        End If

    End Sub

    ''' <summary>
    ''' Same noUpdate pattern as chkLogScaleX, for tcTotal's bottom axis. Both axes are tidied.
    ''' </summary>
    Private Sub chkTotalLogScale_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTotalLogScale.CheckStateChanged
        If noUpdate Then
            tcTotal.Axes.Bottom.Logarithmic = True
        End If
        tidyAxes(True, True)
    End Sub

    ''' <summary>
    ''' Returns tcCum's bottom axis to automatic limits. The zoom history buttons are disabled,
    ''' since there is no zoom left to step through.
    ''' </summary>
    Public Sub butResetZoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butResetZoom.Click

        txtZoom.Text = ""
        tcCum.Axes.Bottom.AutomaticMinimum = True
        tcCum.Axes.Bottom.AutomaticMaximum = True
        butPrevZoom.Enabled = False
        butNextZoom.Enabled = False

    End Sub

    Private Sub cbDisplay_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDisplay.SelectedIndexChanged
        If noUpdate Then
            Exit Sub
        End If

        ' The rehab controls are used only by display option 2, so they are shown only for that
        ' option.
        cbRehab.Visible = cbDisplay.SelectedIndex = 2
        txtRehab.Visible = cbDisplay.SelectedIndex = 2
        refreshTCGraph("")

    End Sub

    Private Sub cbRehab_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbRehab.CheckedChanged
        If noUpdate Then Exit Sub
        refreshTCGraph("")
    End Sub

    Private Sub ssMode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssMode.SelectedIndexChanged
        If noUpdate Then Exit Sub
        ' The mode tab index becomes graphType. The left-axis log box is offered only in mode 1.
        graphType = ssMode.SelectedIndex
        chkLogScaleCh.Visible = graphType = 1
        updateChart(0)
    End Sub
End Class
