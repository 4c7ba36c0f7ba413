' Handles the graph form's buttons for axis limits, result-file choice, custom terminal
' percentages, option panels, axis swapping and the statistics list. Crop percentages become axis
' bounds by collecting every X or Y value from all series of the chart on the selected tab,
' sorting them and reading the values at the ranks the percentages give. Many handlers share
' form-level state: tPerc is reused as scratch by several of them, and selectedVariables and
' selectedVariableNames are indexed by option panel. statVariables, statPercentages and lstStats
' are kept in step entry by entry. Reset and addVariable run other handlers by calling them
' directly with a new EventArgs.
Imports Steema.TeeChart
Imports Common.lanneRio.MathFunctions
Imports Common.lanneRio.DirSearch
Imports Common.lanneRio.Excel

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "OldGraphs"
#Region "Propigated Events"
    Public Sub butApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butApply.Click
        Dim tcData As TChart
        Dim co As Boolean, newMax As Double, newMin As Double
        Dim tAxis0 As Short, tAxis1 As Short, tAxis2 As Short, tAxis3 As Short, tSeries As Integer, tValue As Integer, ub As String, UB2 As Integer

        ' Int(Val(...)) truncates the lower crop percentage, and non-numeric text gives 0. tPerc
        ' is a form-level field that other handlers also overwrite.
        tPerc = Int(Val(_txtCrop_0.Text))

        If tPerc < 0 Then tPerc = 0

        Dim newCrop0 As Short, newCrop1 As Short

        _txtCrop_0.Text = CStr(tPerc)
        newCrop0 = Int(Val(_txtCrop_0.Text))
        newCrop1 = Int(Val(_txtCrop_1.Text))

        ' Only the upper crop value is capped, at 100. The lower one was floored at 0 above.
        If newCrop1 > 100 Then newCrop1 = 100 '100 percent is upper bounds
        _txtCrop_1.Text = CStr(newCrop1)
        newCrop1 = Int(Val(_txtCrop_1.Text))

        ' A crop window narrower than 20 points is widened to 20, split evenly on both sides. For
        ' example, 50 and 60 give diff = (20 - 10) / 2 = 5, so the window becomes 45 to 65. A
        ' window that would pass 0 snaps to 0–20, and one that would pass 100 snaps to 80–100.
        If newCrop0 > newCrop1 - 20 Then
            Dim diff As Short
            diff = ((20 - (newCrop1 - newCrop0)) / 2)
            If newCrop0 - diff < 0 Then
                newCrop0 = 0
                newCrop1 = 20
            ElseIf newCrop1 + diff > 100 Then
                newCrop0 = 80
                newCrop1 = 100
            Else
                newCrop0 = newCrop0 - diff
                newCrop1 = newCrop1 + diff
            End If
            ' Only the widened values are written back on this click. The chart is left unchanged
            ' until Apply is pressed again.
            _txtCrop_0.Text = CStr(newCrop0)
            _txtCrop_1.Text = CStr(newCrop1)
        Else

            ' The selected tab picks the chart. Tab indices other than 0, 1 or 2 leave tcData
            ' unset.
            If ssTabs.SelectedIndex = 0 Then
                tcData = tcCum
            ElseIf ssTabs.SelectedIndex = 1 Then
                tcData = tcDiag
            ElseIf ssTabs.SelectedIndex = 2 Then
                tcData = tcTotal
            End If

            ' Passing the text through Val and back normalises it, so "12abc" shows as "12". co
            ' records whether any of the four automatic boxes is unchecked.
            _txtAxis_0.Text = CStr(Val(_txtAxis_0.Text))
            If _chkAxisAuto_0.Checked = False Then co = True

            _txtAxis_1.Text = CStr(Val(_txtAxis_1.Text))
            If _chkAxisAuto_1.Checked = False Then co = True
            _txtAxis_2.Text = CStr(Val(_txtAxis_2.Text))
            If _chkAxisAuto_2.Checked = False Then co = True
            _txtAxis_3.Text = CStr(Val(_txtAxis_3.Text))
            If _chkAxisAuto_3.Checked = False Then co = True

            ' Only unchecked boxes turn off automatic scaling and set a fixed limit. A checked box
            ' leaves that axis bound as the chart already has it.
            If co = True Then
                If _chkAxisAuto_0.Checked = False Then
                    tcData.Axes.Bottom.AutomaticMinimum = False
                    tcData.Axes.Bottom.Minimum = Val(_txtAxis_0.Text)
                End If
                If _chkAxisAuto_1.Checked = False Then
                    tcData.Axes.Bottom.AutomaticMaximum = False
                    tcData.Axes.Bottom.Maximum = Val(_txtAxis_1.Text)
                End If
                If _chkAxisAuto_2.Checked = False Then
                    tcData.Axes.Left.AutomaticMinimum = False
                    tcData.Axes.Left.Minimum = Val(_txtAxis_2.Text)
                End If
                If _chkAxisAuto_3.Checked = False Then
                    tcData.Axes.Left.AutomaticMaximum = False
                    tcData.Axes.Left.Maximum = Val(_txtAxis_3.Text)
                End If
            End If

            ' Horizontal cropping uses only the first two crop fields. It works on ranks of the
            ' pooled X values of every series, not on a share of the value range.
            If Val(_txtCrop_0.Text) > 0 Or Val(_txtCrop_1.Text) < 100 Then
                tcData.Axes.Bottom.AutomaticMinimum = False
                tcData.Axes.Bottom.AutomaticMaximum = False

                Dim allSeriesData As New List(Of Object), rd As Integer
                For tSeries = 0 To tcData.SeriesCount - 1
                    For tValue = 0 To tcData.Series(tSeries).XValues.Count - 1
                        allSeriesData.Add(tcData.Series(tSeries).XValues.Value(tValue))
                    Next
                Next
                allSeriesData.Sort()


                ' rd and UB2 are positions in the sorted list. Each is the crop percentage times
                ' the value count, rounded by RoundDown or RoundUp, and UB2 has 1 taken off to
                ' make it zero-based. With 200 values, 10% and 90% give products of 20 and 180.
                rd = RoundDown(Val(_txtCrop_0.Text) / 100 * allSeriesData.Count, 0)
                UB2 = RoundUp(Val(_txtCrop_1.Text) / 100 * allSeriesData.Count, 0) - 1

                ' The axis bounds become actual data values at those ranks, so the shown range is
                ' set by how many points fall inside it.
                tcData.Axes.Bottom.Minimum = allSeriesData(rd)
                tcData.Axes.Bottom.Maximum = allSeriesData(UB2)
            End If

            ' Vertical cropping mirrors the horizontal block, using the Y values and crop fields 2
            ' and 3.
            If Val(_txtCrop_2.Text) > 0 Or Val(_txtCrop_3.Text) < 100 Then
                tcData.Axes.Left.AutomaticMinimum = False
                tcData.Axes.Left.AutomaticMaximum = False

                Dim allSeriesData As New List(Of Object), rd As Integer
                For tSeries = 0 To tcData.SeriesCount - 1
                    For tValue = 0 To tcData.Series(tSeries).YValues.Count - 1
                        allSeriesData.Add(tcData.Series(tSeries).YValues.Value(tValue))
                    Next
                Next
                allSeriesData.Sort()


                ' Math.Max and Math.Min hold both indices within 0 to Count - 1 before the list is
                ' read.
                rd = Math.Max(0, RoundDown(Val(_txtCrop_2.Text) / 100 * allSeriesData.Count, 0))
                UB2 = Math.Min(allSeriesData.Count - 1, RoundUp(Val(_txtCrop_3.Text) / 100 * allSeriesData.Count, 0) - 1)

                tcData.Axes.Left.Minimum = allSeriesData(rd)
                tcData.Axes.Left.Maximum = allSeriesData(UB2)
            End If

            tidyAxes(True, True)

            ' Apply stays disabled after a successful run. The reset handler enables it again
            ' before calling it.
            butApply.Enabled = False

        End If

    End Sub

    Private Sub butResCurrent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butResCurrent_1.Click, _butResCurrent_0.Click
        ' The index comes from the control name. "_butResCurrent_1" splits on "_" into "",
        ' "butResCurrent" and "1", so element 2 is the index.
        Dim Index As Short = CShort(Val(Split(eventSender.name, "_")(2)))
        Dim newText, currResultsFile As String

        ' Both branches take currFileBase. Index 0 stores it as the pre-rehab results file and
        ' index 1 as the post-rehab one.
        If Index = 0 Then
            currResultsFile = currFileBase
            fileResPre = currResultsFile
            ' The textbox shows ".." plus the result of lastNDirs, while the tooltip keeps the
            ' full path.
            txtResPre.Text = ".." & lastNDirs(currResultsFile, 1)
            ToolTip1.SetToolTip(txtResPre, currResultsFile)
        Else
            currResultsFile = currFileBase
            fileResPost = currResultsFile
            txtResPost.Text = ".." & lastNDirs(currResultsFile, 1)
            ToolTip1.SetToolTip(txtResPost, currResultsFile)
        End If
        ssRes.Visible = False
    End Sub

    ''' <summary>
    ''' Turns all four automatic boxes on, sets the crop to 0–100, then runs Apply. For these values
    ''' Apply's limit and crop blocks set nothing; only text normalisation and tidyAxes run.
    ''' </summary>
    Public Sub butResetCrop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butResetCrop.Click
        Dim Ind As Short
        _chkAxisAuto_0.CheckState = Windows.Forms.CheckState.Checked
        _chkAxisAuto_1.CheckState = Windows.Forms.CheckState.Checked
        _chkAxisAuto_2.CheckState = Windows.Forms.CheckState.Checked
        _chkAxisAuto_3.CheckState = Windows.Forms.CheckState.Checked
        _txtCrop_0.Text = "0"
        _txtCrop_1.Text = "100"
        _txtCrop_2.Text = "0"
        _txtCrop_3.Text = "100"
        butApply.Enabled = True
        butApply_Click(butApply, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The default of -1 means "leave unchanged". Any value above -1, including 0, is copied to all
    ''' matching textboxes.
    ''' </summary>
    Public Sub updateTraffic(Optional ByRef nP As Double = -1, Optional ByRef nF As Double = -1)
        If nP > -1 Then
            txtResNp.Text = CStr(nP)
            txtResNoPreNp.Text = CStr(nP)
            txtResPreNp.Text = CStr(nP)
        End If
        If nF > -1 Then
            txtResNf.Text = CStr(nF)
            txtResNoPreNf.Text = CStr(nF)
            txtResPreNf.Text = CStr(nF)
            txtResGMPNf.Text = CStr(nF)
        End If
        ' The ratio is computed from the textboxes, so passing only one count reuses the other's
        ' previous value. For example, Nf 150 and Np 400 give 0.375. Nothing is updated while Np
        ' is 0 or less.
        If Val(txtResNp.Text) > 0 Then
            txtResFP.Text = CStr(Math.Round(Val(txtResNf.Text) / Val(txtResNp.Text), 3))
        End If
    End Sub

    Private Sub butResGenerate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butResGenerate.Click
        MsgBox("This subroutine needs to be updated.")
    End Sub

    Private Sub butResNoPreTermCustom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butResNoPreTermCustom.Click
        ' InputBox returns an empty string on Cancel, so empty input is treated as cancelled.
        Dim customText As String = InputBox("Please enter the percentage of the road in a terminal condition", "Enter Custom Percentage", CStr(sldResNoPreTerm.Value))
        If customText = "" Then
            'do nothing; canceled
        Else
            ' Non-numeric input, or input whose rounded value falls outside the slider's range, is
            ' dropped without a message.
            If Not IsNumeric(customText) OrElse Math.Round(CDbl(customText)) < sldResNoPreTerm.Minimum OrElse Math.Round(CDbl(customText)) > sldResNoPreTerm.Maximum Then Exit Sub
            tPerc = CDbl(customText)
            lblResNoPreTerm.Text = CStr(tPerc) & "%"
            ' The label keeps the exact entry, such as "37.6%", while the slider holds the value
            ' converted to its integer type. Red marks the value as custom, and the two update
            ' calls recompute results that depend on it.
            sldResNoPreTerm.Value = tPerc
            lblResNoPreTerm.ForeColor = System.Drawing.Color.Red
            updateAllowESA()
            updateAustroads84()
        End If
    End Sub

    Private Sub butResOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butResOK.Click
        ' Restores the four normal result tabs and hides the fifth, undoing what butWizard_Click
        ' set up, then closes the panel.
        ssRes.TabPages(0).Show()
        ssRes.TabPages(1).Show()
        ssRes.TabPages(2).Show()
        ssRes.TabPages(3).Show()
        ssRes.TabPages(4).Hide()
        ssRes.Visible = False
    End Sub

    Private Sub butResSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butResSelect_1.Click, _butResSelect_0.Click
        ' The index is read from the button name, as in butResCurrent_Click.
        Dim Index As Short = CShort(Val(Split(eventSender.name, "_")(2)))
        Dim newText, newSub, newText1 As String
        'the specificed file is the \base file.


        If Index = 0 Then
            ' Browsing starts one directory above currFileBase, as returned by backNDirs.
            newText = BrowseForFolder("Choose a pre-rehab file", backNDirs(currFileBase, 1))
        Else
            newText = BrowseForFolder("Choose a post-rehab file", backNDirs(currFileBase, 1))
        End If
        If Len(newText) = 0 Then Exit Sub

        newText = newText & "\"
        ' Dir returns only the first file in the chosen folder matching *_Detail.xls. No match, or
        ' a cancelled browse, exits without changing anything.
        newSub = Dir(newText & "*_Detail.xls")

        If newSub = "" Then
            Exit Sub
        End If

        If Index = 0 Then
            ' Dropping the last 11 characters removes "_Detail.xls", so "...\Run1_Detail.xls" is
            ' stored as the base "...\Run1".
            newText1 = Strings.Left(newText & newSub, Len(newText & newSub) - 11)
            fileResPre = newText1
            txtResPre.Text = ".." & lastNDirs(newText1, 1)
            ToolTip1.SetToolTip(txtResPre, newText1)
        Else
            newText1 = Strings.Left(newText & newSub, Len(newText & newSub) - 11)
            fileResPost = newText1
            txtResPost.Text = ".." & lastNDirs(newText1, 1)
            ToolTip1.SetToolTip(txtResPost, newText1)
        End If
        ssRes.Visible = False
    End Sub

    Private Sub butResTermCustom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butResTermCustom.Click
        ' Same flow as butResNoPreTermCustom_Click for the other slider, but no dependent results
        ' are recomputed here.
        Dim customText As String = InputBox("Please enter the percentage of the road in a terminal condition", "Enter Custom Percentage", CStr(sldResTerm.Value))
        If customText = "" Then
            'do nothing; canceled
        Else
            If Not IsNumeric(customText) OrElse Math.Round(CDbl(customText)) < sldResTerm.Minimum OrElse Math.Round(CDbl(customText)) > sldResTerm.Maximum Then Exit Sub
            tPerc = CDbl(customText)
            lblResTerm.Text = CStr(tPerc) & "%"
            sldResTerm.Value = tPerc
            lblResTerm.ForeColor = System.Drawing.Color.Red
        End If
    End Sub

    Sub butShowParams_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butShowParams_4.Click, _butShowParams_0.Click, _butShowParams_5.Click, _butShowParams_2.Click, _butShowParams_1.Click, _butShowParams_3.Click
        ' The index is read from the button name and picks the matching tree, textbox and
        ' hide/show buttons by the same suffix.
        Dim thisIndex As Short = CShort(Val(Split(eventSender.name, "_")(2)))
        Dim butHideParams, butShowParams As Button
        Dim txtOptions As TextBox
        Dim tvOptions As TreeView

        ' Clicks are ignored while graphs are updating, and a pending refresh is run first so the
        ' options reflect current data.
        If graphsUpdating Then
            Exit Sub
        End If

        If butRefresh.Visible Then
            butRefresh_Click(Me, New System.EventArgs())
        End If

        'expand options bar
        selectedRange.Clear()

        ' Controls.Find with True also searches nested containers. Element 0 is the single control
        ' expected for each name.
        tvOptions = Me.Controls.Find("_tvOptions_" & thisIndex, True)(0)
        txtOptions = Me.Controls.Find("_txtOptions_" & thisIndex, True)(0)
        butHideParams = Me.Controls.Find("_butHideParams_" & thisIndex, True)(0)
        butShowParams = Me.Controls.Find("_butShowParams_" & thisIndex, True)(0)
        tvOptions.Visible = True
        txtOptions.Visible = False
        butHideParams.Visible = True
        butShowParams.Visible = False


        Select Case thisIndex
            Case 0 'cumulative
                gbCum.BringToFront()
                ' The group box grows by the chart height plus 6, so it covers the chart. The
                ' option tree then fills it down to 6 below the bottom. Indices 1, 2 and 5 share
                ' the diagram group, and index 4 uses a fixed height.
                gbCum.Height = gbCum.Height + tcCum.Height + 6
                tvOptions.Height = gbCum.Height - tvOptions.Top - 6
            Case 1, 2, 5 'diag
                gbDiag.BringToFront()
                gbDiag.Height = gbDiag.Height + tcDiag.Height + 6
                tvOptions.Height = gbDiag.Height - tvOptions.Top - 6
            Case 3
                gbTotal.BringToFront()
                gbTotal.Height = gbTotal.Height + tcTotal.Height + 6
                tvOptions.Height = gbTotal.Height - tvOptions.Top - 6
            Case 4 'network
                tvOptions.Height = 435
        End Select


        With tvOptions
            .BringToFront()
            .Scrollable = True
            .Focus()
        End With
        ' madeChanges is cleared before populateOptions so later edits in the tree can be told
        ' apart from the initial fill.
        madeChanges = False
        populateOptions(thisIndex)
    End Sub

    Private Sub butFunction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butFunctionX.Click, butFunctionY.Click
        ' Marks which axis the function dialog edits by setting functionX or functionY to "x",
        ' then shows the dialog modally.
        If eventSender Is butFunctionX Then functionX = "x" Else functionY = "x"
        frmFunction.ShowDialog()
    End Sub

    Private Sub menDataFilter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menDataFilter.Click
        ' The filter form opens only when diagram data and mouseover variables both exist. Both
        ' counts are evaluated because And does not short-circuit.
        If tcDiagData.Count > 0 And mouseoverVariables.Count > 0 Then frmFilter.Show()
    End Sub

    Private Sub butStatAbort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butStatAbort.Click
        ' Sets the abortNetwork flag and hides the button so abort can be requested only once.
        abortNetwork = True
        butStatAbort.Visible = False
    End Sub

    Public Sub butStatAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butStatAdd.Click
        ' A statistic needs a variable in option slot 4, which addVariable fills.
        If selectedVariableNames(4).Count = 0 Then
            Exit Sub
        End If
        Dim optionAdd As RadioButton
        ' Option 6 requests a deviation, stored with the percentage -1 as its marker.
        If _optPerc_6.Checked = True Then
            statVariables.Add(selectedVariables(4)(0))
            statPercentages.Add(-1)
            lstStats.Items.Add(selectedVariableNames(4)(0) & " - Deviation")
        Else
            ' Options 0 to 4 read the percentage from their own caption, and option 5 from
            ' txtStatPerc. The value is divided by 100, so "90" is stored as 0.9.
            For i = 0 To 5
                optionAdd = Me.Controls.Find("_optPerc_" & i, True)(0)
                If optionAdd.Checked = True Then
                    If i < 5 Then
                        tPerc = Val(optionAdd.Text) / 100
                    Else
                        tPerc = Val(txtStatPerc.Text) / 100
                    End If
                    Exit For
                End If
            Next
            ' A percentage of 0, for example from blank custom text, adds nothing.
            If tPerc = 0 Then Exit Sub
            statVariables.Add(selectedVariables(4)(0))
            statPercentages.Add(tPerc)
            lstStats.Items.Add(selectedVariableNames(4)(0) & " - " & CStr(tPerc * 100) & "%")
        End If
    End Sub

    Public Sub butStatRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butStatRemove.Click
        If lstStats.SelectedIndex = -1 Then Exit Sub
        ' Each lstStats entry n matches statVariables and statPercentages entry n. The list box
        ' item is removed last because removing it changes SelectedIndex.
        statVariables.RemoveAt(lstStats.SelectedIndex)
        statPercentages.RemoveAt(lstStats.SelectedIndex)
        lstStats.Items.RemoveAt(lstStats.SelectedIndex)
        If lstStats.Items.Count > 0 Then lstStats.SelectedIndex = 0
    End Sub

    Private Sub butStats_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butStats.Click
        MsgBox("This subroutine needs to be rewritten")
    End Sub

    Private Sub butSwitchAxes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butSwitchAxes.Click
        If graphsUpdating Then
            Exit Sub
        End If

        Dim temp As String, tempNum As Double, i As Integer, tempP As teePoint, tempLst As List(Of Integer), tempLstN As List(Of String), n As Integer, sI As Integer, chkS As CheckState

        ' Swaps X and Y for each point of series 0, and mirrors the new coordinates into
        ' tcDiagData at the same index. Each tcDiagData entry is read, changed and written back.
        For i = 0 To tcDiag.Series(0).XValues.Count - 1
            tempNum = tcDiag.Series(0).XValues.Value(i)
            tcDiag.Series(0).XValues.Value(i) = tcDiag.Series(0).YValues.Value(i)
            tcDiag.Series(0).YValues.Value(i) = tempNum
            tempP = tcDiagData(i)
            tempP.X = tcDiag.Series(0).XValues.Value(i)
            tempP.Y = tcDiag.Series(0).YValues.Value(i)
            tcDiagData(i) = tempP
        Next

        ' The remaining series are swapped in place without a tcDiagData copy.
        For sI = 1 To tcDiag.SeriesCount - 1
            For i = 0 To tcDiag.Series(sI).XValues.Count - 1
                tempNum = tcDiag.Series(sI).XValues.Value(i)
                tcDiag.Series(sI).XValues.Value(i) = tcDiag.Series(sI).YValues.Value(i)
                tcDiag.Series(sI).YValues.Value(i) = tempNum
            Next
        Next


        ' Axis titles, variable slots 1 and 2, their names, the option trees and textboxes, and
        ' the log-scale boxes are all swapped, so the options match the flipped chart.
        temp = tcDiag.Axes.Left.Title.Caption
        tcDiag.Axes.Left.Title.Caption = tcDiag.Axes.Bottom.Title.Caption
        tcDiag.Axes.Bottom.Title.Caption = temp

        tempLst = selectedVariables(1)
        selectedVariables(1) = selectedVariables(2)
        selectedVariables(2) = tempLst

        tempLstN = selectedVariableNames(1)
        selectedVariableNames(1) = selectedVariableNames(2)
        selectedVariableNames(2) = tempLstN

        Call _tvOptions_1.Nodes.Clear()
        If selectedVariableNames(1).Count > 0 Then
            Call _tvOptions_1.Nodes.Add(selectedVariableNames(1)(0))
            _txtOptions_1.Text = selectedVariableNames(1)(0)
        End If
        Call _tvOptions_2.Nodes.Clear()
        If selectedVariableNames(2).Count > 0 Then
            Call _tvOptions_2.Nodes.Add(selectedVariableNames(2)(0))
            _txtOptions_2.Text = selectedVariableNames(2)(0)
        End If

        chkS = chkLogScaleX.CheckState
        chkLogScaleX.CheckState = chkLogScaleY.CheckState
        chkLogScaleY.CheckState = chkS

        tidyAxes(True, True)
    End Sub

    Private Sub butWizard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butWizard.Click
        ' Hides the four normal result tabs and shows and selects the fifth, reversed by
        ' butResOK_Click.
        ssRes.TabPages(0).Hide()
        ssRes.TabPages(1).Hide()
        ssRes.TabPages(2).Hide()
        ssRes.TabPages(3).Hide()
        ssRes.TabPages(4).Show()

        ssRes.SelectedIndex = 4
        ssRes.Visible = True
    End Sub

    Private Sub cbDisplayNet_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDisplayNet.SelectedIndexChanged
        ' noUpdate suppresses redraws during programmatic changes, and the network chart updates
        ' only once a variable sits in slot 3.
        If noUpdate Then
            Exit Sub
        End If
        If selectedVariables(3).Count = 0 Then
            Exit Sub
        End If
        updateChart(3)
    End Sub


    Private Sub addVariable(ByRef tVariable As String)
        ' Replaces slot 4 with just this variable, looked up by LUV_id in "Detail" with its title
        ' from getVarParam. It then adds a statistic using whichever percentage option is
        ' currently checked.
        selectedVariables(4) = New List(Of Integer)
        selectedVariableNames(4) = New List(Of String)
        Dim tempV As Integer = LUV_id(tVariable, "Detail")
        selectedVariables(4).Add(tempV)
        selectedVariableNames(4).Add(getVarParam(tempV, "Title"))
        butStatAdd_Click(butStatAdd, New System.EventArgs())
    End Sub
#End Region
#End Region

End Class
