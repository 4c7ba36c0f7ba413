' Fits the chart axes on the active tab to the plotted data, fills the variable option trees, and
' handles several checkbox, menu and button events of the graphs form. tidyAxes picks the chart
' for the selected tab and scans every series for its range. The range may start from the stored
' bounds of the first selected variable. It then sets fixed or log axis limits and copies the
' final limits into the axis text boxes. populateOptions builds group nodes from the Detail and
' Dev tables and marks the selected and mouseover variables. The event handlers update the shared
' mouseoverVariables list and then redraw through updateChart or the colour-log handler.
Option Strict Off
Option Explicit On
Imports Common.lanneRio
Imports WinPEGrapher.modDecl
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Steema.TeeChart
Partial Friend Class frmGraphs
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The selected tab fixes the chart, the two log flags and, on the diagram and total tabs,
    ''' whether stored variable bounds seed the range. The total tab always turns the left-axis pass
    ''' off.
    ''' </summary>
    Sub tidyAxes(Optional ByVal tidyBottomAxis As Boolean = True, Optional ByVal tidyLeftAxis As Boolean = True)
        Dim Chart As Steema.TeeChart.TChart
        Dim xMouseID As Integer = -1
        Dim yMouseID As Integer = -1
        Dim Log As Boolean, LogCh As Boolean
        Dim xMax As Double, yMax As Double, xMin As Double, yMin As Double

        If ssTabs.SelectedIndex = 0 Then
            Chart = tcCum
            Log = chkLogScale.Checked
            LogCh = chkLogScaleCh.Checked
        ElseIf ssTabs.SelectedIndex = 1 Then
            Chart = tcDiag
            ' With chkMinMaxTotal checked, the first selected X and Y variable IDs are kept so
            ' their stored "xmin"/"xmax" params seed the range in place of the first data point.
            If chkMinMaxTotal.Checked And selectedVariables(1).Count > 0 Then xMouseID = selectedVariables(1)(0)
            If chkMinMaxTotal.Checked And selectedVariables(2).Count > 0 Then yMouseID = selectedVariables(2)(0)
            Log = chkLogScaleX.Checked
            LogCh = chkLogScaleY.Checked
        ElseIf ssTabs.SelectedIndex = 2 Then
            Chart = tcTotal
            If chkMinMaxTotal.Checked And selectedVariables(3).Count > 0 Then xMouseID = selectedVariables(3)(0)
            tidyLeftAxis = False
            Log = chkTotalLogScale.Checked
            LogCh = False
        Else
            Exit Sub
        End If

        ' noUpdate is only tested after the chart is chosen, and the method leaves every axis
        ' unchanged when it is set.
        If noUpdate Then Exit Sub

        ' The scan below seeds from the first point of series 0, so at least one series is needed.
        If Chart.SeriesCount = 0 Then Exit Sub

        Dim j As Integer

        If tidyBottomAxis Then
            Dim m As Double, k As Integer, xMouse As Double
            If xMouseID >= 0 Then
                xMin = CDbl(getVarParam(xMouseID, "xmin"))
                xMax = CDbl(getVarParam(xMouseID, "xmax"))
            Else
                xMin = Chart.Series(0).XValues.Value(0)
                xMax = xMin
            End If

            ' m holds the smallest positive value, the lower bound for a log axis, because log10
            ' of zero or a negative value has no result. Example: seed 2, then values 0, 0.03 and
            ' 5 give m = 0.03, xMin = 0 and xMax = 5. A seed of 0 would keep m at 0.
            m = xMax
            For j = 0 To Chart.SeriesCount - 1
                For k = 0 To Chart.Series(j).XValues.Count - 1
                    xMouse = Chart.Series(j).XValues.Value(k)
                    If xMouse > 0 Then m = Math.Min(m, xMouse)
                    xMin = Math.Min(xMin, xMouse)
                    xMax = Math.Max(xMax, xMouse)
                Next k
            Next j
            With Chart.Axes.Bottom
                .AutomaticMinimum = False
                .AutomaticMaximum = False
                ' The data limits are only applied when the auto box is checked and the crop text
                ' is exactly "0" or "100". Otherwise the axis keeps whatever limits it already
                ' had.
                If _chkAxisAuto_0.Checked And _txtCrop_0.Text = "0" Then .Minimum = xMin
                If _chkAxisAuto_1.Checked And _txtCrop_1.Text = "100" Then .Maximum = xMax
                ' On a log axis the auto minimum becomes the power of ten at or below m. Example:
                ' m = 0.03 gives log10 = -1.52, Int = -2, minimum 0.01.
                If _chkAxisAuto_0.Checked And Log Then .Minimum = If(Log = False, RoundDown(m, -Int(Math.Log10(m))), 10 ^ [Int](Math.Log10(m)))
                .Logarithmic = Log
                .Labels.ValueFormat = If(Log, "#.#E+0", "#,##0.###")
                ' An increment of 0 on a log axis leaves tick spacing to TeeChart. On a linear
                ' axis, getInc derives it from the limits just set, and the rounding below depends
                ' on it.
                .Increment = If(Log, 0, getInc(.Minimum, .Maximum))
                If (_chkAxisAuto_0.Checked And _txtCrop_0.Text = "0") Then .Minimum = If(Log = False, RoundDown(.Minimum, -Int(Math.Log10(.Increment))), .Minimum)
                ' The linear maximum is rounded up at the same digit count. The log maximum
                ' becomes 10 raised to one more than RoundDown of log10 of the maximum, which
                ' places it on a power of ten above the data.
                If (_chkAxisAuto_1.Checked And _txtCrop_1.Text = "100") Then .Maximum = If(Log = False, RoundUp(.Maximum, -Int(Math.Log10(.Increment))), 10 ^ (RoundDown(Math.Log10(.Maximum)) + 1))
                ' Eight minor ticks split each log decade at 2 through 9. Three minor ticks split
                ' each linear increment into quarters.
                .MinorTickCount = If(Log, 8, 3)
                .MinorGrid.Visible = Log
                .MinorGrid.Style = System.Drawing.Drawing2D.DashStyle.Dot
                .MinorGrid.Color = getColour(vbELGray)
                .Grid.Color = getColour(vbEDGray)
                .Labels.Angle = 0
                Chart.Refresh()
            End With
        End If

        ' Mirrors the bottom-axis pass on Y values with LogCh and the _2/_3 auto and crop
        ' controls.
        If tidyLeftAxis Then
            Dim m As Double, k As Integer, yMouse As Double
            If yMouseID >= 0 Then
                ' The stored bounds of the Y variable are read under the same "xmin"/"xmax" keys
                ' as the X variable.
                yMin = CDbl(getVarParam(yMouseID, "xmin"))
                yMax = CDbl(getVarParam(yMouseID, "xmax"))
            Else
                yMin = Chart.Series(0).YValues.Value(0)
                yMax = yMin
            End If
            m = yMax
            For j = 0 To Chart.SeriesCount - 1
                ' Bars (histogram counts) rise from 0, so the axis starts there at the highest.
                If TypeOf Chart.Series(j) Is Styles.Bar Then yMin = Math.Min(yMin, 0)
                For k = 0 To Chart.Series(j).YValues.Count - 1
                    yMouse = Chart.Series(j).YValues.Value(k)
                    If yMouse > 0 Then m = Math.Min(m, yMouse)
                    yMin = Math.Min(yMin, yMouse)
                    yMax = Math.Max(yMax, yMouse)
                Next k
            Next j

            With Chart.Axes.Left
                .AutomaticMinimum = False
                .AutomaticMaximum = False
                If _chkAxisAuto_2.Checked And _txtCrop_2.Text = "0" Then .Minimum = yMin
                If _chkAxisAuto_3.Checked And _txtCrop_3.Text = "100" Then .Maximum = yMax
                If _chkAxisAuto_2.Checked And LogCh Then .Minimum = If(LogCh = False, RoundDown(m, -Int(Math.Log10(m))), 10 ^ [Int](Math.Log10(m)))

                .Logarithmic = LogCh
                .Labels.ValueFormat = If(LogCh, "#.#E+0", "#,##0.###")
                .Increment = If(LogCh, 0, getInc(.Minimum, .Maximum))
                If (_chkAxisAuto_2.Checked And _txtCrop_2.Text = "0") Then .Minimum = If(LogCh = False, RoundDown(.Minimum, -Int(Math.Log10(.Increment))), .Minimum)
                If (_chkAxisAuto_3.Checked And _txtCrop_3.Text = "100") Then .Maximum = If(LogCh = False, RoundUp(.Maximum, -Int(Math.Log10(.Increment))), 10 ^ (RoundDown(Math.Log10(.Maximum)) + 1))
                .MinorTickCount = If(LogCh, 8, 3)
                .MinorGrid.Visible = LogCh
                .MinorGrid.Style = System.Drawing.Drawing2D.DashStyle.Dot
                .MinorGrid.Color = getColour(vbELGray)
                .Grid.Color = getColour(vbEDGray)
                .Labels.Angle = 0
                Chart.Refresh()
            End With
        End If

        ' The axis limits are copied back into the text boxes for every auto-checked box,
        ' including axes skipped by the flags. Option Strict Off lets the Double convert to text
        ' implicitly.
        If _chkAxisAuto_0.Checked Then _txtAxis_0.Text = Chart.Axes.Bottom.Minimum
        If _chkAxisAuto_1.Checked Then _txtAxis_1.Text = Chart.Axes.Bottom.Maximum
        If _chkAxisAuto_2.Checked Then _txtAxis_2.Text = Chart.Axes.Left.Minimum
        If _chkAxisAuto_3.Checked Then _txtAxis_3.Text = Chart.Axes.Left.Maximum

    End Sub

    ''' <summary>
    ''' Index selects the tree named "_tvOptions_" plus Index. The tree is cleared and rebuilt on
    ''' every call.
    ''' </summary>
    Sub populateOptions(ByVal Index As Short)
        Dim i As Integer, j As Integer
        Dim tv As TreeView = CType(Me.Controls.Find("_tvOptions_" & Index, True)(0), TreeView)
        With tv
            .Nodes.Clear()
            ' Group nodes are keyed by group name and created the first time Find, searching all
            ' levels, misses them. Detail rows become children keyed "_" plus the row number.
            For i = 0 To dataCols.Tables("Detail").Rows.Count - 1
                With dataCols.Tables("Detail").Rows(i)
                    ' Rows with an empty Title are left out of the tree.
                    If .Item("Title") <> "" Then
                        If tv.Nodes.Find(!Group, True).Length = 0 Then tv.Nodes.Add(!Group, !Group)
                        tv.Nodes.Find(!Group, True)(0).Nodes.Add("_" & i, !Title)
                    End If
                End With
            Next i
            For i = 0 To dataCols.Tables("Dev").Rows.Count - 1
                With dataCols.Tables("Dev").Rows(i)
                    If .Item("Title") <> "" Then
                        If tv.Nodes.Find(!Group, True).Length = 0 Then tv.Nodes.Add(!Group, !Group)
                        ' The + binds tighter than &, so Dev row 2 gets key "_302". Keys only stay
                        ' clear of Detail keys while Detail has fewer than 300 rows.
                        tv.Nodes.Find(!Group, True)(0).Nodes.Add("_" & 300 + i, !Title)
                    End If
                End With
            Next i
            ' For indexes below 5, the mouseover pass runs once per selected name. With no
            ' selected names, mouseover variables are not marked at all.
            If Index < 5 Then
                For i = 0 To selectedVariableNames(Index).Count - 1
                    For Each n As TreeNode In .Nodes
                        For Each n1 As TreeNode In n.Nodes
                            For j = 0 To mouseoverVariables.Count - 1
                                With mouseoverVariables(j)
                                    If .title = n1.Text Then
                                        n1.Parent.Expand()
                                        With n1
                                            changeBoldFont(.NodeFont, tv.Font)
                                            changeItalicFont(.NodeFont, tv.Font)
                                        End With
                                    End If
                                End With
                            Next
                        Next
                    Next
                    For Each p As TreeNode In .Nodes
                        For Each p1 As TreeNode In p.Nodes
                            If selectedVariableNames(Index)(i) = p1.Text Then
                                p1.Parent.Expand()
                                ' Multi-select lists (index 0, or index 3 with chkMulti) bold
                                ' every match. Other lists select the node and record the first
                                ' selected variable as prevVariable. Exit For only leaves the
                                ' inner child loop.
                                If Index = 0 Or (Index = 3 And chkMulti.Checked) Or Index > 4 Then
                                    With p1
                                        changeBoldFont(.NodeFont, tv.Font)
                                    End With
                                Else
                                    .SelectedNode = p1
                                    prevVariable = selectedVariables(Index)(0)
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                Next i
            Else
                ' Index 5 and above have no selection, so only mouseover variables are bolded.
                For i = 0 To mouseoverVariables.Count - 1
                    For Each p As TreeNode In .Nodes
                        For Each p1 As TreeNode In p.Nodes
                            With mouseoverVariables(i)
                                If .title = p1.Text Then
                                    p1.Parent.Expand()
                                    changeBoldFont(p1.NodeFont, tv.Font)
                                End If
                            End With
                        Next p1
                    Next p
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Maps tabs 0 and 1 to themselves and tabs 2 to 4 onto 3 to 5, skipping 2. Any other value
    ''' falls through and returns 0. tTab is never changed despite being ByRef.
    ''' </summary>
    Function getIndex(ByRef tTab As Integer) As Integer
        Select Case tTab
            Case 0 To 1
                getIndex = tTab
            Case 2 To 4
                getIndex = tTab + 1
        End Select
    End Function

    Private Sub cbColourVar_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbColourVar.SelectedIndexChanged
        Dim Index As Long
        Dim n As Long
        ' Returns without change while the combo is disabled.
        If cbColourVar.Enabled = False Then Exit Sub
        chkLegend.Enabled = True
        chkColourLog.Enabled = True
        ' The loop leaves Index equal to Count when no mouseover variable has the chosen title.
        For Index = 0 To mouseoverVariables.Count - 1
            If mouseoverVariables(Index).title = CStr(cbColourVar.SelectedItem) Then Exit For
        Next
        If Index < mouseoverVariables.Count Then
            Dim mouseoverVariable As mouseoverVariable = mouseoverVariables(Index)
            n = Val(mouseoverVariable.ID)
            With chkColourLog
                ' The log box follows the variable's stored "yAxis" param.
                .CheckState = If(getVarParam(n, "yAxis") = "Logarithmic", CheckState.Checked, CheckState.Unchecked)
            End With
        Else
            n = 0
            chkColourLog.CheckState = CheckState.Unchecked
            chkLegend.CheckState = CheckState.Unchecked
        End If
        ' The handler is called directly because setting an unchanged CheckState raises no event,
        ' yet the colouring still has to be redrawn.
        chkColourLog_CheckedChanged(sender, e)
    End Sub

    Private Sub chkTotalMouseover_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTotalMouseover.CheckStateChanged
        If noUpdate = True Then Exit Sub
        ' Both branches rebuild the hover list, so the Data Filter grid built from it closes.
        frmFilter.Close()
        ' Checked shows the modal parameter dialog with the stored hover names bolded. Unchecked
        ' empties the hover list. updateChart(3) runs only after ShowDialog returns.
        If chkTotalMouseover.Checked Then
            For Each selectedVariableName As String In selectedVariableNames(5)
                For Each grp As TreeNode In frmGraphsParam.tvOptions.Nodes
                    For Each nd As TreeNode In grp.Nodes
                        If selectedVariableName = nd.Text Then
                            With nd
                                changeBoldFont(.NodeFont, frmGraphsParam.tvOptions.Font)
                            End With
                            nd.Parent.Expand()
                        End If
                    Next
                Next
            Next
            frmGraphsParam.ShowDialog()
        Else
            mouseoverVariables = New List(Of mouseoverVariable)
        End If
        updateChart(3)
    End Sub

    Private Sub txtOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _txtOptions_0.Click, _txtOptions_1.Click, _txtOptions_2.Click, _txtOptions_3.Click, _txtOptions_4.Click, _txtOptions_5.Click
        ' The index comes from the sender's name: "_txtOptions_3" splits into "", "txtOptions" and
        ' "3", so element 2 gives 3.
        Dim i As Short = Val(VB.Split(sender.name, "_")(2))
        Dim but As Button = CType(Me.Controls.Find("_butShowParams_" & i, True)(0), Button)
        butShowParams_Click(but, New EventArgs)
    End Sub

    Private Sub abortNetworkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAbortNetwork.Click, butAbortNetworkCD.Click, butAbort.Click
        ' Only sets the shared flag. Code that reads abortNetwork decides when to stop.
        abortNetwork = True
    End Sub

    Private Sub ShowMouseCustom(ByVal sender As Object, ByVal e As System.EventArgs) Handles menShowMouse.Click, menShowCustom.Click
        Dim Chart As Steema.TeeChart.TChart
        If ssTabs.SelectedIndex = 0 Then
            Chart = tcCum
        ElseIf ssTabs.SelectedIndex = 1 Then
            Chart = tcDiag
        ElseIf ssTabs.SelectedIndex = 2 Then
            Chart = tcTotal
        End If
        If sender.text = "Hide Custom Lines" Then
            ' Keeps the first three diagram series. The loop ends only because each Dispose
            ' removes series 3 and lowers SeriesCount.
            While tcDiag.SeriesCount > 3
                tcDiag.Series(3).Dispose()
            End While
        End If
        ' The menu text flips, so afterwards "Hide" means that panel is now shown.
        If VB.Left(sender.text, 4) = "Show" Then
            sender.text = Replace(sender.text, "Show", "Hide")
        Else
            sender.text = Replace(sender.text, "Hide", "Show")
        End If

        ' With both panels shown, each gets half the chart height minus 3, with a 6-pixel gap
        ' between them. Example: chart height 400 gives heights of 197 and a custom top 203 below
        ' the mouseover top.
        If VB.Left(menShowMouse.Text, 4) = "Hide" And VB.Left(menShowCustom.Text, 4) = "Hide" Then
            Me.Width = scaledWidth(981)
            txtMouseover.Top = MainMenu1.Height + ssTabs.Top + Chart.Top
            txtMouseover.Height = VB.Int(Chart.Height / 2) - 3
            txtMouseover.Visible = True
            txtCustom.Top = txtMouseover.Top + txtMouseover.Height + 6
            txtCustom.Height = txtMouseover.Height
            txtCustom.Visible = True
            frmCustom.Top = txtCustom.Top + txtCustom.Height
            frmCustom.Visible = True
        ElseIf VB.Left(menShowMouse.Text, 4) = "Hide" Then
            Me.Width = scaledWidth(981)
            txtMouseover.Top = MainMenu1.Height + ssTabs.Top + Chart.Top
            txtMouseover.Height = Chart.Height
            txtMouseover.Visible = True
            txtCustom.Visible = False
            frmCustom.Visible = False
        ElseIf VB.Left(menShowCustom.Text, 4) = "Hide" Then
            Me.Width = scaledWidth(981)
            txtCustom.Top = MainMenu1.Height + ssTabs.Top + Chart.Top
            txtCustom.Height = Chart.Height
            txtCustom.Visible = True
            frmCustom.Top = txtCustom.Top + txtCustom.Height
            frmCustom.Visible = True
            txtMouseover.Visible = False
        Else
            ' With neither panel shown, the form shrinks to its narrow scaled width and hides all
            ' three panels.
            Me.Width = scaledWidth(673)
            txtMouseover.Visible = False
            txtCustom.Visible = False
            frmCustom.Visible = False
        End If
        ' The custom text is refreshed whenever its panel ends up visible.
        If txtCustom.Visible Then butCustomUpdate_Click(Me, New EventArgs)
    End Sub

End Class
