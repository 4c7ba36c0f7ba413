' Manages two things on the diagram form: user-drawn lines kept as editable text in txtCustom, and
' the colouring, filtering, jitter and legend of the main point series tcDiag.Series(0). Custom
' lines make a round trip: getCustomCoords parses the text into customLines items, the add and
' delete handlers edit that list, and setCustomCoords writes it back and redraws it through
' butCustomUpdate_Click. Colouring runs from chkColourLog_CheckedChanged, which asks filteredPoint
' about each point, picks a colour, then refreshes the legend through updateLegend. Several
' handlers reassign the form-level pointSeries reference, so it cannot be assumed to hold the
' custom-point series.
Imports Common.lanneRio
Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends tPoint to the last custom line, or starts a new titled line when newLine is set or
    ''' no line exists yet; the set is reparsed from the text box, edited and written back, so hand
    ''' edits in the box are kept.
    ''' </summary>
    Public Sub addCustomPoint(tPoint As PointF, Optional newLine As Boolean = False)

        Dim lineList = getCustomCoords()
        Dim newLineItem As customLines
        Dim lineCoords As List(Of PointF)
        If newLine Or lineList.Count = 0 Then
            Dim t = InputBox("Please enter a title for the new line (or leave blank):", "Enter Line Title")
            newLineItem = New customLines
            ' The angle brackets are what getCustomCoords uses to recognise a title row; without
            ' them the title would be parsed as data or skipped.
            newLineItem.lineTitle = "<" & t & ">"
            lineCoords = New List(Of PointF)
        Else : newLineItem = lineList.Last
            lineCoords = newLineItem.lineCoords
            lineList.RemoveAt(lineList.Count - 1)
        End If
        lineCoords.Add(tPoint)
        newLineItem.lineCoords = lineCoords
        lineList.Add(newLineItem)
        setCustomCoords(lineList)

    End Sub

    ''' <summary>
    ''' Parses txtCustom row by row: a row starting with "&lt;" opens a new line, a row with a tab
    ''' or comma becomes a point when its first field is numeric, and anything else is skipped. A
    ''' line is only emitted once it has a point, so a title with no rows under it is dropped and a
    ''' title directly after it replaces it.
    ''' </summary>
    Public Function getCustomCoords() As List(Of customLines)

        Dim newPoint As PointF
        Dim newPoint2 As PointF
        Dim pLines As String()
        Dim pCoords As List(Of PointF)

        Dim newLine As customLines

        getCustomCoords = New List(Of customLines)
        pCoords = New List(Of PointF)

        pLines = Split(txtCustom.Text, vbNewLine)

        ' Text written by setCustomCoords always ends with vbNewLine, so its last Split element
        ' is the empty string after the final break; text typed without that break ends on a row.
        For i = 0 To pLines.GetUpperBound(0)
            If pLines(i) = "" Then
            ElseIf Microsoft.VisualBasic.Left(pLines(i), 1) = "<" Then
                If pCoords.Count > 0 Then
                    newLine.lineCoords = pCoords
                    getCustomCoords.Add(newLine)
                    pCoords = New List(Of PointF)
                End If
                newLine = New customLines
                newLine.lineTitle = pLines(i)
            ElseIf InStr(pLines(i), vbTab) > 0 Then
                If IsNumeric(Split(pLines(i), vbTab)(0)) Then
                    ' CDbl gives a Double that is stored in the Single fields of PointF, so
                    ' coordinates are held at single precision.
                    newPoint.X = CDbl(Split(pLines(i), vbTab)(0))
                    newPoint.Y = CDbl(Split(pLines(i), vbTab)(1))
                    pCoords.Add(newPoint)
                Else
                End If
            ElseIf InStr(pLines(i), ",") > 0 Then
                If IsNumeric(Split(pLines(i), ",")(0)) Then
                    newPoint2.X = CDbl(Split(pLines(i), ",")(0))
                    newPoint2.Y = CDbl(Split(pLines(i), ",")(1))
                    pCoords.Add(newPoint2)
                Else
                End If
            Else
                'nothing to add
            End If
        Next
        ' The final line has no following title to close it, so it is added here if it has points.
        If pCoords.Count > 0 Then
            newLine.lineCoords = pCoords
            getCustomCoords.Add(newLine)
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the text in the layout getCustomCoords reads: a title row, one X&lt;tab&gt;Y row
    ''' per point, then a blank row after each line; the update handler then redraws so chart and
    ''' text stay in step.
    ''' </summary>
    Public Sub setCustomCoords(tLines As List(Of customLines))

        txtCustom.Text = ""
        For i = 0 To tLines.Count - 1
            txtCustom.Text = txtCustom.Text & tLines(i).lineTitle & vbNewLine
            For j = 0 To tLines(i).lineCoords.Count - 1
                txtCustom.Text = txtCustom.Text & tLines(i).lineCoords(j).X & vbTab & tLines(i).lineCoords(j).Y & vbNewLine
            Next
            txtCustom.Text = txtCustom.Text & vbNewLine
        Next
        ' tcDiag is passed only to fill the sender argument; the handler reads tcDiag itself.
        butCustomUpdate_Click(tcDiag, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Removes the last point of the last line, or the whole line when that point is its only one,
    ''' then rewrites and redraws; for text built by addCustomPoint, repeated clicks undo points in
    ''' reverse order of adding.
    ''' </summary>
    Private Sub butCustomDelete_Click(sender As System.Object, e As System.EventArgs) Handles butCustomDelete.Click

        Dim tLines As List(Of customLines) = getCustomCoords()
        Dim tCoords As List(Of PointF)
        Dim lastLine As customLines
        ' The box may have been cleared by hand since the last update, leaving nothing to delete.
        If tLines.Count = 0 Then Exit Sub
        tCoords = tLines.Last.lineCoords
        If tCoords.Count = 1 Then
            tLines.RemoveAt(tLines.Count - 1)
        Else
            lastLine = tLines.Last
            tCoords.RemoveAt(tCoords.Count - 1)
            lastLine.lineCoords = tCoords
            ' Storing lastLine back at the last index keeps the list in step with the edited item
            ' whether customLines is a value type or a reference type.
            tLines(tLines.Count - 1) = lastLine
        End If
        setCustomCoords(tLines)

    End Sub

    Private Sub butCustomCopy_Click(sender As System.Object, e As System.EventArgs) Handles butCustomCopy.Click

        Clipboard.SetText(txtCustom.Text)
        MsgBox("Table copied to clipboard.")

    End Sub

    ''' <summary>
    ''' Redraws all custom lines: earlier custom series are removed, then one Points series takes
    ''' every vertex and one Line series is made per custom line.
    ''' </summary>
    Private Sub butCustomUpdate_Click(sender As Object, e As System.EventArgs) Handles butCustomUpdate.Click

        Dim tChart As TChart = tcDiag
        Dim pLines As List(Of customLines) = getCustomCoords()

        If tChart.Name = "tcDiag" Then
            ' Series beyond the first three are treated as earlier custom drawings; the loop ends
            ' once Dispose has brought the count down to three.
            Do While tChart.SeriesCount > 3
                tChart.Series(3).Dispose()
            Loop
        End If
        If pLines.Count > 0 Then
            pointSeries = New Styles.Points(tChart.Chart)
            pointSeries.Pointer.HorizSize = 3
            pointSeries.Pointer.VertSize = 3
            pointSeries.Pointer.Transparency = 50
            For i = 0 To pLines.Count - 1
                For j = 0 To pLines(i).lineCoords.Count - 1
                    ' A new Line series starts at each line's first point, so separate custom
                    ' lines are never joined to one another.
                    If j = 0 Then
                        lineSeries = New Styles.Line(tChart.Chart)
                        lineSeries.ColorEach = True
                        lineSeries.LinePen.Width = 3
                        lineSeries.LinePen.Transparency = 50
                        ' With ordering off, points stay in entry order instead of being sorted by
                        ' X, so a line can turn back on itself.
                        lineSeries.XValues.Order = ValueListOrder.None
                    End If
                    ' Colour depends only on the line index: i / pLines.Count is a Double, so
                    ' three lines get rainbow positions 0, 1/3 and 2/3, and each marker takes the
                    ' same colour as its line.
                    lineSeries.Add(pLines(i).lineCoords(j).X, pLines(i).lineCoords(j).Y, "User Defined Lines", getColour(rainbowColour((i / pLines.Count), 0, 12)))
                    pointSeries.Add(pLines(i).lineCoords(j).X, pLines(i).lineCoords(j).Y, "User Defined Lines", getColour(rainbowColour((i / pLines.Count), 0, 12)))
                Next
            Next
        End If
        ' The delete button is only enabled while at least one line exists.
        butCustomDelete.Enabled = pLines.Count > 0

    End Sub

    ''' <summary>
    ''' Sets the marker size of the main data series to the spinner value; with no series on the
    ''' chart nothing is resized.
    ''' </summary>
    Private Sub numSize_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numSize.ValueChanged

        If tcDiag.Series.Count = 0 Then
        Else
            pointSeries = tcDiag.Series(0)
            pointSeries.Pointer.HorizSize = numSize.Value
            pointSeries.Pointer.VertSize = numSize.Value
        End If

    End Sub

    ''' <summary>
    ''' Only Checked and Unchecked change anything, so an indeterminate state leaves the margin and
    ''' legend as they were; the larger bottom margin leaves space while gbLegend is shown.
    ''' </summary>
    Private Sub chkLegend_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLegend.CheckStateChanged

        Select Case chkLegend.CheckState
            Case CheckState.Checked
                updateLegend()
                tcDiag.Panel.MarginBottom = 15
                gbLegend.Visible = True
            Case CheckState.Unchecked
                tcDiag.Panel.MarginBottom = 4
                gbLegend.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Fills the legend for the colour variable chosen in cbColourVar: the scale picture follows
    ''' the variable's xOrder and the expanded flag, and five labels give the ends, middle and
    ''' quarter values. Nothing is done while the first entry or no entry is selected.
    ''' </summary>
    Public Sub updateLegend()

        Dim tepIndex As Int32
        Dim tep As Int16

        If cbColourVar.SelectedIndex <= 0 Then Exit Sub

        ' xOrder is found by matching the title, while the labels below read
        ' mouseoverVariables(SelectedIndex - 1), so both rely on combo entry k matching variable k
        ' - 1; with no title match tep stays 0.
        For i = 0 To mouseoverVariables.Count - 1
            If mouseoverVariables(i).title = CStr(cbColourVar.SelectedItem) Then
                tepIndex = mouseoverVariables(i).ID
                tep = Excel.getVarParam(tepIndex, "xOrder")
                Exit For
            End If
        Next

        ' xOrder -1, 0 and 1 each pick a scale picture; any other value keeps the current image.
        Select Case tep
            Case -1
                pbScale.Image = If(expandedColourScale, My.Resources.ColorScaleGRB, My.Resources.ColorScaleGR)
            Case 0
                pbScale.Image = If(expandedColourScale, My.Resources.ColorScaleBRGRB, My.Resources.ColorScaleRGR)
            Case 1
                pbScale.Image = If(expandedColourScale, My.Resources.ColorScaleBRG, My.Resources.ColorScaleRG)
        End Select

        gbLegend.Text = cbColourVar.SelectedItem
        ' With xOrder 0 the middle label is fixed at 1 and the quarter labels sit between each end
        ' and 1, as geometric means when log colouring is on: min 0.01 and max 100 give 0.1 and
        ' 10, while linearly min 0 and max 3 give 0.5 and 2.
        If tep = 0 Then
            If chkColourLog.Checked Then
                ' A minimum at or below zero has no usable Log10, so 0.0001 is shown in its place.
                lblScale0.Text = If(Val(mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum) > 0, mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum, "0.0001")
                lblScale4.Text = mouseoverVariables(cbColourVar.SelectedIndex - 1).maximum
                lblScale2.Text = 1
                lblScale1.Text = 10 ^ ((Math.Log10(Val(lblScale0.Text)) + Math.Log10(Val(lblScale2.Text))) / 2)
                lblScale3.Text = 10 ^ ((Math.Log10(Val(lblScale2.Text)) + Math.Log10(Val(lblScale4.Text))) / 2)
            Else
                lblScale0.Text = mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum
                lblScale4.Text = mouseoverVariables(cbColourVar.SelectedIndex - 1).maximum
                lblScale2.Text = 1
                lblScale1.Text = (Val(lblScale0.Text) + Val(lblScale2.Text)) / 2
                lblScale3.Text = (Val(lblScale2.Text) + Val(lblScale4.Text)) / 2
            End If
        Else
            ' Otherwise the middle label is the midpoint of the range, geometric for log
            ' colouring: min 1 and max 10000 give 10, 100 and 1000, while linearly min 0 and max 8
            ' give 2, 4 and 6.
            If chkColourLog.Checked Then
                lblScale0.Text = If(Val(mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum) > 0, mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum, "0.0001")
                lblScale4.Text = mouseoverVariables(cbColourVar.SelectedIndex - 1).maximum
                lblScale2.Text = 10 ^ ((Math.Log10(Val(lblScale0.Text)) + Math.Log10(Val(lblScale4.Text))) / 2)
                lblScale1.Text = 10 ^ ((Math.Log10(Val(lblScale0.Text)) + Math.Log10(Val(lblScale2.Text))) / 2)
                lblScale3.Text = 10 ^ ((Math.Log10(Val(lblScale2.Text)) + Math.Log10(Val(lblScale4.Text))) / 2)
            Else
                lblScale0.Text = mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum
                lblScale4.Text = mouseoverVariables(cbColourVar.SelectedIndex - 1).maximum
                lblScale2.Text = (Val(lblScale0.Text) + Val(lblScale4.Text)) / 2
                lblScale1.Text = (Val(lblScale0.Text) + Val(lblScale2.Text)) / 2
                lblScale3.Text = (Val(lblScale2.Text) + Val(lblScale4.Text)) / 2
            End If
        End If

    End Sub

    ''' <summary>
    ''' Jitters every X value of the main series, or restores the stored X values when unchecked,
    ''' then reapplies settings through butApply_Click. The loop runs over tcDiagData, so series 0
    ''' must hold one value per entry in the same order.
    ''' </summary>
    Private Sub chkFuzzyX_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFuzzyX.CheckedChanged

        Dim tXvalues As Styles.ValueList
        tXvalues = tcDiag.Series(0).XValues

        If chkFuzzyX.Checked Then
            If chkLogScaleX.Checked Then
                ' Log axes jitter in decades: an axis from 1 to 1000 gives 3/40 = 0.075, so each
                ' value is multiplied by roughly 0.917 to 1.090, with no clamping.
                Dim lroog As Double = (Math.Log10(tcDiag.Axes.Bottom.Maximum) - Math.Log10(tcDiag.Axes.Bottom.Minimum)) / 40
                For A As Int64 = 0 To tcDiagData.Count - 1
                    tXvalues.Value(A) = 10 ^ (Math.Log10(tXvalues.Value(A)) + (Rnd() - 0.5) * lroog)
                Next
            Else
                ' Linear jitter is at most half of a fortieth of the axis span each way: an axis
                ' from 0 to 100 gives 2.5, so offsets lie in [-1.25, 1.25), and results are
                ' clamped to the axis range.
                Dim roog As Double = (tcDiag.Axes.Bottom.Maximum - tcDiag.Axes.Bottom.Minimum) / 40
                For A As Int64 = 0 To tcDiagData.Count - 1
                    tXvalues.Value(A) = Math.Min(Math.Max(tXvalues.Value(A) + ((Rnd() - 0.5) * roog), tcDiag.Axes.Bottom.Minimum), tcDiag.Axes.Bottom.Maximum)
                Next
            End If
        Else
            For A As Int64 = 0 To tcDiagData.Count - 1
                ' Unchecking writes the original X values back, so the next jitter starts from
                ' true positions instead of stacking on earlier jitter.
                tXvalues.Value(A) = tcDiagData(A).X
            Next
        End If
        butApply_Click(butApply, New EventArgs)

    End Sub

    ''' <summary>
    ''' Same jitter and restore as for X, applied to Y values against the left axis range.
    ''' </summary>
    Private Sub chkFuzzyY_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFuzzyY.CheckedChanged

        Dim tYvalues As Styles.ValueList
        tYvalues = tcDiag.Series(0).YValues

        If chkFuzzyY.Checked Then
            If chkLogScaleY.Checked Then
                Dim lroog As Double = (Math.Log10(tcDiag.Axes.Left.Maximum) - Math.Log10(tcDiag.Axes.Left.Minimum)) / 40
                For A As Int64 = 0 To tcDiagData.Count - 1
                    tYvalues.Value(A) = 10 ^ (Math.Log10(tYvalues.Value(A)) + (Rnd() - 0.5) * lroog)
                Next
            Else
                Dim roog As Double = (tcDiag.Axes.Left.Maximum - tcDiag.Axes.Left.Minimum) / 40
                For A As Int64 = 0 To tcDiagData.Count - 1
                    tYvalues.Value(A) = Math.Min(Math.Max(tYvalues.Value(A) + ((Rnd() - 0.5) * roog), tcDiag.Axes.Left.Minimum), tcDiag.Axes.Left.Maximum)
                Next
            End If
        Else
            For A As Int64 = 0 To tcDiagData.Count - 1
                tYvalues.Value(A) = tcDiagData(A).Y
            Next
        End If
        butApply_Click(butApply, New EventArgs)

    End Sub

    ''' <summary>
    ''' Reports through pointColour how point i is filtered: -2 means hidden, -1 means greyed,
    ''' otherwise it holds the point's own colour or the value the caller passed in. The result is
    ''' True for hidden and greyed points.
    ''' </summary>
    Public Function filteredPoint(ByVal i As Integer, Optional ByRef pointColour As Int64 = Nothing) As Boolean

        ' YSC at or above zero marks a current point and below zero an obsolete one; a point of an
        ' unticked kind is hidden at once.
        If Not chkCurrent.Checked And tcDiagData(i).YSC >= 0 Then
            pointColour = -2
            Return True
        ElseIf Not chkObsolete.Checked And tcDiagData(i).YSC < 0 Then
            pointColour = -2
            Return True
        Else
            For tv = 0 To mouseoverVariables.Count - 1
                If mouseoverVariables(tv).enabled Then
                    ' An out-of-range value in an enabled variable greys the point, but the loop
                    ' goes on, so a later out-of-range variable set to hide still hides it.
                    If tcDiagData(i).Z(tv) < Val(mouseoverVariables(tv).minimum) Or tcDiagData(i).Z(tv) > Val(mouseoverVariables(tv).maximum) Then
                        If mouseoverVariables(tv).hide Then
                            pointColour = -2
                            Return True
                        Else
                            pointColour = -1
                        End If
                    End If
                ElseIf pointColour <> -1 Then
                    ' A row that is not enabled keeps the grey an earlier enabled row gave.
                    pointColour = tcDiagData(i).Colour
                End If
            Next
        End If
        Return pointColour = -1

    End Function

    ''' <summary>
    ''' Switches between the normal and expanded colour scales and recolours, which also refreshes
    ''' the legend picture.
    ''' </summary>
    Private Sub pbScale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbScale.Click
        expandedColourScale = Not expandedColourScale
        chkColourLog_CheckedChanged(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Recolours every point of the main series, then updates the filter badge, legend and export
    ''' options. Each point starts blue; when a colour variable is chosen and the point has Z
    ''' values, unfiltered points take a colour from scaleColour, otherwise filteredPoint alone
    ''' decides.
    ''' </summary>
    Public Sub chkColourLog_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkColourLog.CheckedChanged

        Dim grayed As Int64 = 0
        Dim cValue As Int64 = 0
        chkLegend.Enabled = cbColourVar.SelectedIndex > 0
        If tcDiag.Series.Count = 0 Then
        Else
            lblFilter.Visible = False
            pointSeries = tcDiag.Series(0)
            ' Counts come from series 0 but data from tcDiagData(i), so both must share length and
            ' order.
            For i = 0 To tcDiag.Series(0).XValues.Count - 1
                Dim cColour As Int64 = vbEBlue
                If cbColourVar.SelectedIndex > 0 AndAlso mouseoverVariables.Count > 0 AndAlso tcDiagData(i).Z.Count > 0 Then 'Different colour assigned.
                    If Not filteredPoint(i, cColour) Then
                        For j = 0 To mouseoverVariables.Count - 1
                            ' A point without a matching numeric value keeps whatever
                            ' filteredPoint left: the starting blue or the point's own colour.
                            If mouseoverVariables(j).title = CStr(cbColourVar.SelectedItem) And IsNumeric(tcDiagData(i).Z(j)) Then
                                Dim selID As Int32 = mouseoverVariables(j).ID
                                cColour = scaleColour(tcDiagData(i).Z(j), Val(mouseoverVariables(j).minimum), Val(mouseoverVariables(j).maximum), Excel.getVarParam(selID, "xOrder"), chkColourLog.Checked, expandedColourScale)
                            End If
                        Next
                    End If 'Different colour assigned.
                Else
                    If filteredPoint(i, cColour) Then 'do nothing, cColour has now been filled in.
                    End If
                End If
                ' Greyed points stay drawn in light grey, hidden ones are nulled so the series
                ' skips them; both count towards the filter badge.
                If cColour = -1 Then
                    pointSeries(i).Color = getColour(vbELGray)
                    grayed += 1
                ElseIf cColour = -2 Then
                    tcDiag.Series(0).SetNull(i)
                    grayed += 1
                Else
                    pointSeries(i).Color = getColour(cColour)
                    cValue += 1
                End If

            Next
            ' The badge colour follows the shown fraction: 30 shown of 40 gives 0.75 on the
            ' rainbow scale and the tooltip "30 points shown out of 40 (75%)".
            If grayed > 0 Then
                lblFilter.Visible = True
                lblFilter.ForeColor = Color.Black
                lblFilter.BackColor = getColour(rainbowColour(cValue / (cValue + grayed), 0, 4))
                ToolTip1.SetToolTip(lblFilter, cValue & " points shown out of " & (cValue + grayed) & " (" & Math.Round(cValue / (cValue + grayed) * 100, 1) & "%)")
            End If

            ' The series is hidden when no point received a colour, as when all are greyed or
            ' hidden or the series is empty.
            tcDiag.Series(0).Visible = cValue > 0
            updateLegend()

            exportOptions()
        End If

    End Sub

End Class
