' Handles the graph form's parameter panels, its chart layout and its saved presets. Collapsing a
' panel applies the variables chosen in it. A newly chosen diagnostic axis that is already a
' mouseover variable is swapped in place; otherwise the chart is cleared and redrawn through
' updateChart. Presets live in prevSettings.cfg as "<name>" header lines, each followed by option
' lines. Loading one copies its body into graphOptions.cfg for importOptions, and saving exports
' the current options to that file and appends them under a new header. The maximise buttons
' switch between the designed layout, scaled by the form's auto-scale dimensions, and full-screen
' charts, while the zoom buttons slide the cumulative chart's X window.
Option Strict Off
Option Explicit On

Imports Common.lanneRio.Excel

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

    Private c As Short

    Private Sub butHideParams_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butHideParams_4.Click, _butHideParams_0.Click, _butHideParams_1.Click, _butHideParams_2.Click, _butHideParams_5.Click, _butHideParams_3.Click
        ' The panel index is the third "_" field of the sender's name, read late-bound under
        ' Option Strict Off; for example "_butHideParams_4" splits into "", "butHideParams" and
        ' "4", giving 4.
        Dim Index As Short = CShort(Val(Split(eventSender.name, "_")(2)))

        Dim j As Integer
        ' Each control is looked up by the same index suffix, searching child containers too, and
        ' the first match is taken, so every panel index must have all four controls.
        Dim tv As System.Windows.Forms.TreeView = Me.Controls.Find("_tvOptions_" & CStr(Index), True)(0)
        Dim t As TextBox = Me.Controls.Find("_txtOptions_" & CStr(Index), True)(0)
        Dim b As Button = Me.Controls.Find("_butShowParams_" & CStr(Index), True)(0)
        Dim b2 As Button = Me.Controls.Find("_butHideParams_" & CStr(Index), True)(0)

        ' Collapses the group box back behind the charts; the X, Y and mouseover panels (1, 2, 5)
        ' share gbDiag, so they share its collapsed height.
        Select Case Index
            Case 0 : gbCum.SendToBack() : gbCum.Height = 60
            Case 1, 2, 5 : gbDiag.SendToBack() : gbDiag.Height = 107
            Case 3 : gbTotal.SendToBack() : gbTotal.Height = 60
        End Select
        tv.Height = 20
        tv.Scrollable = False
        tv.Nodes.Clear()
        b.Visible = True
        b2.Visible = False

        'to correct changes made previously to standardise treeview rendering
        tv.Nodes.Clear()
        Refresh()

        ' Indexes 0–4 use the selected-variable lists, as in updateChart. Index 5 uses the
        ' mouseover list instead.
        If Index < 5 Then
            ' Only a panel with at least one chosen variable and pending changes updates the
            ' chart; otherwise only the summary text box below is refreshed.
            If selectedVariableNames(Index).Count > 0 And madeChanges = True Then
                ' If the newly chosen X variable is already a mouseover variable, its values are
                ' swapped with the X values in place instead of rebuilding the chart, once the
                ' chart has its points.
                If Index = 1 And tcDiag.SeriesCount > 0 Then
                    For j = 0 To mouseoverVariables.Count - 1
                        If selectedVariableNames(1)(0) = mouseoverVariables(j).title Then
                            pointSeries = tcDiag.Series(0)
                            Dim i As Long
                            Dim tempPoint As teePoint
                            Dim tempD As Double
                            ' Each stored point trades its X with mouseover value j. For example,
                            ' X = 3 and Z(j) = 7 become X = 7 and Z(j) = 3. The edited point goes
                            ' back into tcDiagData and the series point's X is set to match, so
                            ' the chart moves without being rebuilt.
                            For i = 0 To tcDiagData.Count - 1
                                tempPoint = tcDiagData(i)
                                tempD = tempPoint.X
                                tempPoint.X = tempPoint.Z(j)
                                tempPoint.Z(j) = tempD
                                tcDiagData(i) = tempPoint
                                pointSeries(i).X = tempPoint.X
                            Next
                            tcDiag.Axes.Bottom.Title.Caption = selectedVariableNames(1)(0)
                            chkLogScaleX.Checked = getVarParam(selectedVariables(1)(0), "yaxis") = "Logarithmic"
                            ' Stepping each auto-axis box to unchecked and then checked makes sure
                            ' its state actually changes, so its change handling runs even if it
                            ' was already checked.
                            _chkAxisAuto_0.CheckState = 0
                            _chkAxisAuto_0.CheckState = 1
                            _chkAxisAuto_1.CheckState = 0
                            _chkAxisAuto_1.CheckState = 1
                            ' Clearing madeChanges marks the swap as done, which selects the
                            ' in-place branch below instead of the full redraw; Exit For keeps j
                            ' at the matched mouseover index.
                            madeChanges = False
                            Exit For
                        End If
                    Next j
                ElseIf Index = 2 And tcDiag.SeriesCount > 0 Then
                    For j = 0 To mouseoverVariables.Count - 1
                        If selectedVariableNames(2)(0) = mouseoverVariables(j).title Then
                            pointSeries = tcDiag.Series(0)
                            Dim k As Long
                            Dim tempPoint As teePoint
                            Dim tempD As Double
                            ' Same swap as for X, but on the Y values and the left axis.
                            For k = 0 To tcDiagData.Count - 1
                                tempPoint = tcDiagData(k)
                                tempD = tempPoint.Y
                                tempPoint.Y = tempPoint.Z(j)
                                tempPoint.Z(j) = tempD
                                tcDiagData(k) = tempPoint
                                pointSeries(k).Y = tempPoint.Y
                            Next
                            tcDiag.Axes.Left.Title.Caption = selectedVariableNames(2)(0)
                            chkLogScaleY.Checked = getVarParam(selectedVariables(2)(0), "yaxis") = "Logarithmic"
                            _chkAxisAuto_2.CheckState = 0
                            _chkAxisAuto_2.CheckState = 1
                            _chkAxisAuto_3.CheckState = 0
                            _chkAxisAuto_3.CheckState = 1
                            madeChanges = False
                            Exit For
                        End If
                    Next j
                End If
                ' madeChanges is False here only when a swap just happened, because it was True on
                ' entry to this block.
                If madeChanges = False Then
                    Dim temp As mouseoverVariable
                    ' The variable that held the axis before, identified by prevVariable, takes
                    ' over the mouseover slot j that the new axis variable vacated, with its
                    ' varname, title and range read from its parameters.
                    temp.ID = prevVariable
                    temp.varname = getVarParam(temp.ID, "varname")
                    temp.title = getVarParam(temp.ID, "Title")
                    temp.minimum = getVarParam(temp.ID, "xmin")
                    temp.maximum = getVarParam(temp.ID, "xmax")
                    temp.hide = False
                    mouseoverVariables(j) = temp
                    ' The colour list is rebuilt with "< Default >" at position 0, so mouseover
                    ' variable j sits at position j + 1 and stays selected.
                    cbColourVar.Items.Clear()
                    cbColourVar.Items.Add("< Default >")
                    If mouseoverVariables.Count > 0 Then
                        Dim i As Integer
                        For i = 0 To mouseoverVariables.Count - 1
                            cbColourVar.Items.Add(mouseoverVariables.Item(i).title)
                        Next
                        cbColourVar.SelectedIndex = j + 1
                    End If
                Else
                    ' Full redraw: the first chosen variable's "yaxis" parameter sets the
                    ' log-scale box. The old series are removed, and the preset combo is
                    ' deselected because the chart no longer matches a preset.
                    Dim ID As Integer = selectedVariables(Index)(0)
                    Dim log As Boolean = getVarParam(ID, "yaxis") = "Logarithmic"
                    Select Case Index
                        Case 0
                            chkLogScale.Checked = log
                            tcCum.RemoveAllSeries()
                            _cbPrevSettings_0.SelectedIndex = -1
                        Case 1
                            chkLogScaleX.Checked = log
                            tcDiag.RemoveAllSeries()
                            _cbPrevSettings_1.SelectedIndex = -1
                            ' Clearing functionX (and functionY below) drops any function
                            ' previously applied to that axis before updateChart runs.
                            functionX = ""
                        Case 2
                            chkLogScaleY.Checked = log
                            tcDiag.RemoveAllSeries()
                            _cbPrevSettings_1.SelectedIndex = -1
                            functionY = ""
                        Case 3
                            chkTotalLogScale.Checked = log
                            tcTotal.RemoveAllSeries()
                            _cbPrevSettings_2.SelectedIndex = -1
                    End Select
                    chkNetwork.Checked = False
                    ' chkNetwork is unchecked before every redraw.
                    updateChart(Index)
                End If
            End If
            ' The collapsed text box shows the single variable's name, or a placeholder when
            ' several are chosen; with none it keeps its old text.
            If selectedVariableNames(Index).Count = 1 Then
                t.Text = selectedVariableNames(Index)(0)
            ElseIf selectedVariableNames(Index).Count > 1 Then
                t.Text = "<Multiple Variables>"
            End If
        Else
            If mouseoverVariables.Count > 0 And madeChanges = True Then
                Dim ID As Integer = mouseoverVariables(0).ID
                Dim log As Boolean = getVarParam(ID, "yaxis") = "Logarithmic"
                _cbPrevSettings_1.SelectedIndex = -1
                ' The colour combo is disabled while it is refilled and enabled again before the
                ' redraw.
                cbColourVar.Enabled = False
                cbColourVar.Items.Clear()
                cbColourVar.Items.Add("< Default >")
                If mouseoverVariables.Count > 0 Then
                    For j = 0 To mouseoverVariables.Count - 1
                        cbColourVar.Items.Add(mouseoverVariables.Item(j).title)
                    Next
                    ' Position 1 is the first mouseover variable, since position 0 is "< Default
                    ' >".
                    cbColourVar.SelectedIndex = 1
                    chkLegend.Enabled = True
                End If
                cbColourVar.Enabled = True
                updateChart(Index)
            End If
            If mouseoverVariables.Count = 1 Then
                t.Text = mouseoverVariables(0).title
            ElseIf mouseoverVariables.Count > 1 Then
                t.Text = "<Multiple Variables>"
            End If
        End If
        ' The tree view is hidden and the text box takes its place as the collapsed panel's
        ' display.
        t.Visible = True
        tv.Visible = False 'not painting
    End Sub

    Private Sub butLast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butLast.Click
        ' Re-imports the options file last written by exportOptions or by loading a preset.
        importOptions("c:\Temp\graphOptions.cfg")
    End Sub

    Private Sub butMaximise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butMaximise_0.Click, _butMaximise_1.Click, _butMaximise_2.Click
        ' Width is the layout state. At 981 the side panels are closed to 673 first. Short of the
        ' screen's width the form is maximised, and at that width it is restored to 673 by 780.
        If Width = scaledWidth(981) Then
            menShowMouse.Text = Replace(menShowMouse.Text, "Hide", "Show")
            menShowCustom.Text = Replace(menShowCustom.Text, "Hide", "Show")
            Width = scaledWidth(673)
            txtMouseover.Visible = False
            txtCustom.Visible = False
            frmCustom.Visible = False
        End If
        ' After the check above, any width but the screen's means maximise (the first width
        ' follows the form's scaling), and the screen's means restore.
        Dim maximise As Boolean = Width <> Screen.PrimaryScreen.WorkingArea.Width
        ' Maximised, the charts fill the primary screen's working area and are brought in front of
        ' the panels; restored, they go back behind them at the designed 673 by 780 size, centred.
        If maximise Then
            Location = Screen.PrimaryScreen.WorkingArea.Location
            Size = Screen.PrimaryScreen.WorkingArea.Size
            tcCum.BringToFront()
            tcDiag.BringToFront()
            tcTotal.BringToFront()
        Else
            Width = scaledWidth(673)
            Height = scaledHeight(780)
            CenterToScreen()
            tcCum.SendToBack()
            tcDiag.SendToBack()
            tcTotal.SendToBack()
        End If

        ' The tab control follows the form size, and every chart below is sized from it, so it
        ' must be set first.
        ssTabs.Width = Me.Width - 20
        ssTabs.Height = Me.Height - scaledHeight(150)

        ' All side frames and parameter group boxes are hidden while maximised, leaving only the
        ' charts.
        frmCrop.Visible = Not maximise
        frmButtons.Visible = Not maximise
        frmCustom.Visible = Not maximise
        frmOptions.Visible = Not maximise
        gbCum.Visible = Not maximise
        gbDiag.Visible = Not maximise
        gbTotal.Visible = Not maximise

        ' Maximised charts sit at the top-left corner; restored ones sit below their parameter
        ' panels, which are taller for the diagnostic chart (100 rather than 54 designed units).
        tcCum.Top = If(maximise, 0, scaledHeight(54))
        tcCum.Left = If(maximise, 0, 6)
        tcCum.Width = ssTabs.Width - 16
        ' A fixed 52-pixel margin is kept when maximised, and a larger scaled margin when
        ' restored.
        tcCum.Height = ssTabs.Height - If(Not maximise, scaledHeight(142), 52)
        ' The log-scale and fixed-axis boxes are kept 29 pixels above each chart's bottom edge so
        ' they follow its new size.
        chkLogScale.Left = tcCum.Width - 80
        chkLogScale.Top = tcCum.Top + tcCum.Height - 29
        chkFixAxes.Top = tcCum.Top + tcCum.Height - 29
        butRefresh.Left = _butMaximise_1.Left - 41

        tcDiag.Top = If(maximise, 0, scaledHeight(100))
        tcDiag.Left = If(maximise, 0, 5)
        tcDiag.Width = ssTabs.Width - 15
        tcDiag.Height = ssTabs.Height - If(Not maximise, scaledHeight(168), 52)
        chkLogScaleX.Left = tcDiag.Width - scaledWidth(70)
        chkLogScaleX.Top = tcDiag.Top + tcDiag.Height - scaledHeight(29)


        tcTotal.Top = If(maximise, 0, scaledHeight(54))
        tcTotal.Left = If(maximise, 0, 6)
        tcTotal.Width = ssTabs.Width - 16
        tcTotal.Height = ssTabs.Height - If(Not maximise, scaledHeight(131), 52)
        chkTotalLogScale.Left = ssTabs.Width - 80
        chkTotalLogScale.Top = tcTotal.Top + tcTotal.Height - 29
        chkMinMaxTotal.Top = (tcTotal.Top + tcTotal.Height) - 29

        ' Each maximise button is pinned 24 pixels in from its chart's right edge and 6 pixels
        ' below its top.
        _butMaximise_0.Left = tcCum.Width - 24
        _butMaximise_0.Top = tcCum.Top + 6

        _butMaximise_1.Left = tcDiag.Width - 24
        _butMaximise_1.Top = tcDiag.Top + 6

        _butMaximise_2.Left = tcTotal.Width - 24
        _butMaximise_2.Top = tcTotal.Top + 6

    End Sub

    ''' <summary>A width of the designed layout in the form's scaling (the controls' font ratio).</summary>
    Private Function scaledWidth(ByVal designed As Integer) As Integer
        ' For example, with an auto-scale width of 7, scaledWidth(673) = 673 * 7 / 6 = 785.17,
        ' stored as 785; at a width of 6 the designed value is returned unchanged.
        Return designed * CurrentAutoScaleDimensions.Width / 6
    End Function

    ''' <summary>A height of the designed layout in the form's scaling.</summary>
    Private Function scaledHeight(ByVal designed As Integer) As Integer
        ' For example, with an auto-scale height of 16, scaledHeight(780) = 780 * 16 / 13 = 960.
        Return designed * CurrentAutoScaleDimensions.Height / 13
    End Function

    ''' <summary>
    ''' Slides the cumulative chart's X window right by the zoom step. Series(0) is read first, so
    ''' the chart needs at least one series. With the axis at 0–100, a step of 50 and data reaching
    ''' 180, clicks give 50–150, then 100–200, then nothing, since 200 &gt;= 180.
    ''' </summary>
    Private Sub butNextZoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butNextZoom.Click
        If Not IsNumeric(txtZoom.Text) Then Exit Sub
        Dim maxX As Double = tcCum.Series(0).XValues.Maximum
        Dim i As Integer
        For i = 0 To tcCum.SeriesCount - 1
            maxX = Math.Max(tcCum.Series(i).XValues.Maximum, maxX)
        Next
        If tcCum.Axes.Bottom.Maximum >= maxX Then Exit Sub
        tcCum.Axes.Bottom.Minimum = tcCum.Axes.Bottom.Minimum + Val(txtZoom.Text)
        tcCum.Axes.Bottom.Maximum = tcCum.Axes.Bottom.Maximum + Val(txtZoom.Text)
    End Sub

    Public Sub butOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butOK.Click
        ' The form is closed (its closing code runs) before the main window is zoomed to minZ and
        ' maxZ.
        Me.Close()
        frmMain.zoomGraphs(minZ, maxZ)
    End Sub

    Private Sub butPrevSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butPrevSettings_0.Click, _butPrevSettings_1.Click, _butPrevSettings_2.Click
        ' The preset panel index maps to the selection lists: 0 is the cumulative chart, 1 clears
        ' both the X (1) and Y (2) lists, and 2 is the totals chart, whose list is 3.
        Dim Index As Short = CShort(Val(Split(eventSender.name, "_")(2)))
        Dim contents As String
        If Index = 0 Then
            If _cbPrevSettings_0.SelectedIndex < 0 Then Exit Sub
            selectedVariableNames(Index) = New List(Of String)
            selectedVariables(Index) = New List(Of Integer)
            contents = _cbPrevSettings_0.Items(_cbPrevSettings_0.SelectedIndex)
        ElseIf Index = 1 Then
            If _cbPrevSettings_1.SelectedIndex < 0 Then Exit Sub
            selectedVariableNames(Index) = New List(Of String)
            selectedVariables(Index) = New List(Of Integer)
            selectedVariableNames(Index + 1) = New List(Of String)
            selectedVariables(Index + 1) = New List(Of Integer)
            contents = _cbPrevSettings_1.Items(_cbPrevSettings_1.SelectedIndex)
        ElseIf Index = 2 Then
            If _cbPrevSettings_2.SelectedIndex < 0 Then Exit Sub
            selectedVariableNames(Index + 1) = New List(Of String)
            selectedVariables(Index + 1) = New List(Of Integer)
            contents = _cbPrevSettings_2.Items(_cbPrevSettings_2.SelectedIndex)
        End If

        ' The preset file holds "<name>" header lines, each followed by that preset's option lines
        ' up to the next header.
        Dim s() As String = IO.File.ReadAllLines("c:\Temp\prevSettings.cfg")

        Dim i As Integer
        ' The search stops on the header whose text, between its first and last characters, equals
        ' the chosen name, and moves i past it. With no match the loop ends at UBound + 1 and
        ' nothing is copied.
        For i = 0 To UBound(s)
            If Strings.Left(s(i), 1) = "<" Then
                If Mid(s(i), 2, Len(s(i)) - 2) = contents Then
                    i = i + 1
                    Exit For
                End If
            End If
        Next

        ' The preset's body is copied line by line into graphOptions.cfg and stops at the next
        ' header. Importing goes through the same file as butLast, so presets and last options
        ' share one load path.
        FileOpen(1, "c:\Temp\graphOptions.cfg", OpenMode.Output)
        Do Until i > UBound(s)
            If Strings.Left(s(i), 1) = "<" Then
                Exit Do
            Else
                PrintLine(1, s(i))
                i = i + 1
            End If
        Loop
        FileClose(1)
        importOptions("c:\Temp\graphOptions.cfg")
    End Sub

    Private Sub STLGraphsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles STLGraphsToolStripMenuItem.Click
        ' The STL graphs are the Parameter Diag. preset of that name, drawn as its own button
        ' draws it (the preset's ssTabs line brings up the tab).
        If Not _cbPrevSettings_1.Items.Contains("STL Overlay and LDEs") Then Exit Sub
        _cbPrevSettings_1.SelectedItem = "STL Overlay and LDEs"
        butPrevSettings_Click(_butPrevSettings_1, eventArgs)
    End Sub

    Private Sub butAddSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butAddSettings_0.Click, _butAddSettings_1.Click, _butAddSettings_2.Click
        Dim Index As Short = CShort(Val(Split(eventSender.name, "_")(2)))
        ' The current chart's options, saved as graphOptions.cfg, become a named preset.
        exportOptions()
        Dim tName As String = InputBox("Name for these settings:", "Preset Settings")
        ' An empty answer, which is also what Cancel returns, saves nothing.
        If tName = "" Then Exit Sub
        File.AppendAllText("c:\Temp\prevSettings.cfg", "<" & tName & ">" & vbCrLf & File.ReadAllText("c:\Temp\graphOptions.cfg"))
        loadPrevSettings()
        ' After the preset lists are reloaded, the new name is selected in the combo of the panel
        ' whose button was clicked.
        CType(Controls.Find("_cbPrevSettings_" & Index, True)(0), ComboBox).SelectedItem = tName
    End Sub

    Private Sub butDeleteSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butDeleteSettings_0.Click, _butDeleteSettings_1.Click, _butDeleteSettings_2.Click
        Dim cb As ComboBox = Controls.Find("_cbPrevSettings_" & Split(eventSender.name, "_")(2), True)(0)
        If cb.SelectedIndex < 0 Then Exit Sub
        ' The "<name>" line and the lines up to the next header are removed.
        Dim s As New List(Of String)(File.ReadAllLines("c:\Temp\prevSettings.cfg"))
        ' For example, with lines "<A>", "x", "<B>", "y": deleting A finds i = 0 and j = 2 and
        ' removes two lines. Deleting B finds i = 2 and no later header (j = -1), so it removes 4
        ' - 2 = 2 lines to the end.
        Dim i As Integer = s.IndexOf("<" & cb.SelectedItem & ">")
        Dim j As Integer = s.FindIndex(i + 1, Function(l) Strings.Left(l, 1) = "<")
        s.RemoveRange(i, If(j < 0, s.Count, j) - i)
        File.WriteAllLines("c:\Temp\prevSettings.cfg", s)
        loadPrevSettings()
    End Sub

    ''' <summary>
    ''' Mirror of butNextZoom: slides the window left by the step until the axis minimum reaches the
    ''' smallest X over all series.
    ''' </summary>
    Private Sub butPrevZoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butPrevZoom.Click
        If Not IsNumeric(txtZoom.Text) Then Exit Sub
        Dim minX As Double = tcCum.Series(0).XValues.Minimum
        Dim i As Integer
        For i = 0 To tcCum.SeriesCount - 1
            minX = Math.Min(tcCum.Series(i).XValues.Minimum, minX)
        Next
        If tcCum.Axes.Bottom.Minimum <= minX Then Exit Sub
        tcCum.Axes.Bottom.Minimum = tcCum.Axes.Bottom.Minimum - Val(txtZoom.Text)
        tcCum.Axes.Bottom.Maximum = tcCum.Axes.Bottom.Maximum - Val(txtZoom.Text)
    End Sub

End Class
