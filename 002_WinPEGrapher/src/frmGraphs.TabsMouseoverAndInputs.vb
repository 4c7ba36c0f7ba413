Option Strict Off
Option Explicit On

Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports Common.lanneRio

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Residual Life"
    Public Function getResidualLife(ByRef tStrain As Double, ByRef nP As Double, ByRef nF As Double) As Double

        Dim premStrain, deltaNPoint, strainP As Double

        ' With nP or nF at zero no branch runs and the function returns the Double default of 0.
        If nP = 0 Or nF = 0 Then
        Else
            premStrain = Val(txtResAllowStr.Text) 'Allowable value of premature strain
            strainP = Val(txtResPreStr.Text) 'Amplitude at premature failure
            ' There are three regimes: at or below the allowable strain, between the allowable
            ' strain and the premature amplitude, and above the premature amplitude.
            If tStrain <= premStrain Then
                'The (N-Np) value that forms point on gradient 1 which gives strain (ignore data point)
                deltaNPoint = ELMOD2009StrainInv(tStrain, True, , Math.Pow(10, Math.Log10(premStrain) - Math.Log10(Elmod2009Strain(nF, True))))
            ElseIf tStrain <= strainP Then
                ' findPoint returns a log10 value of N, so it is raised back to a power of 10.
                deltaNPoint = Math.Pow(10, findPoint(premStrain, Math.Log10(nF), strainP, Math.Log10(nP), tStrain)) 'general eq to find that point (performed in log/log)
            Else
                'The (N-Np) value that forms point on gradient 1 which gives strain (ignore data point)
                deltaNPoint = ELMOD2009StrainInv(tStrain, True, , Math.Pow(10, Math.Log10(strainP) - Math.Log10(Elmod2009Strain(nP, True))))
            End If
            ' The result is a percentage, capped at 100. For example, nF = 1,000,000 and txtResLf
            ' = 100 give a divisor of 10,000; deltaNPoint = 500,000 then gives 50.
            getResidualLife = Math.Min(Val(deltaNPoint) / (nF / Val(txtResLf.Text)), 100)
        End If

    End Function
#End Region
    'UPGRADE_WARNING: Event optSupp.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub optSupp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optSupp_0.CheckedChanged, _optSupp_1.CheckedChanged

        ' Both option buttons raise CheckedChanged on a switch, including the one being cleared.
        ' Only the checked one updates, so updateSupp runs once per switch.
        If eventSender.Checked Then
            updateSupp()
        End If

    End Sub

    '''''''''''''''''''''
    'PROCESSING CONTROLS
    '''''''''''''''''''''
    Private Sub ssRes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssRes.SelectedIndexChanged
        Static oldResPanel As Short = ssRes.SelectedIndex

        ' Tab 0 rebuilds the creep damage charts from scratch, tab 1 refreshes the test pit CBR and
        ' chart, tab 2 refreshes post damage and tab 5 refreshes support. Other tabs only switch.
        If ssRes.SelectedIndex = 0 Then 'Creep damage
            'Is it just the graphs updating?
            If graphsUpdating Then Exit Sub

            ' While this flag is set, a nested SelectedIndexChanged exits early and tab switches
            ' on ssTabs are reverted. It must be cleared after the updates or both handlers stay
            ' blocked.
            graphsUpdating = True
            tcResPre.RemoveAllSeries()
            updateTraffic(-1, Val(txtResNf.Text))
            updateAllowStr()
            updateResPre()
            graphsUpdating = False
            'The "sequence" tab
        ElseIf ssRes.SelectedIndex = 1 Then         'Test pit
            updateAllowESA()
            updateAustroads84()
        ElseIf ssRes.SelectedIndex = 2 Then         'Post damage
            updateResPost()
        ElseIf ssRes.SelectedIndex = 5 Then         'Support
            updateSupp()
        Else
            'Just change tabs
        End If

        oldResPanel = ssRes.SelectedIndex

    End Sub

    'UPGRADE_WARNING: Event ssTabs.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub ssTabs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssTabs.SelectedIndexChanged
        Static oldTab As Short = ssTabs.SelectedIndex

        ' Mouse details exist on the first three tabs. Custom display, data filter and fuzzy
        ' options exist only on the diagnostic tab, and the fuzzy checks are reset on every
        ' switch.
        menShowMouse.Visible = ssTabs.SelectedIndex <= 2
        menShowCustom.Visible = ssTabs.SelectedIndex = 1
        menDataFilter.Visible = ssTabs.SelectedIndex = 1
        chkFuzzyX.Enabled = ssTabs.SelectedIndex = 1
        chkFuzzyY.Enabled = ssTabs.SelectedIndex = 1
        chkFuzzyX.Checked = False
        chkFuzzyY.Checked = False
        numSize.Value = 4

        ' The first click hides the mouseover panel. The second click shows it again only if the
        ' new tab offers it, so the panel is rebuilt for the new tab.
        If txtMouseover.Visible Then
            menShowMouse.PerformClick()
            If menShowMouse.Visible Then menShowMouse.PerformClick()
        End If

        ' The menu and control resets above still run during the nested call raised by the tab
        ' restore.
        If justChangeTab Then Exit Sub

        ' Switching tabs while graphs are rebuilt is undone by restoring oldTab. Assigning
        ' SelectedIndex raises this event again, and justChangeTab makes that nested call stop at
        ' the check above.
        If graphsUpdating Then
            justChangeTab = True
            ssTabs.SelectedIndex = oldTab
            justChangeTab = False
        Else
            If IsNothing(mouseoverVariables) Then mouseoverVariables = New List(Of mouseoverVariable)
            statVariables.Clear()
            statPercentages.Clear()
            butExport.Enabled = ssTabs.SelectedIndex < 4
            butExportGraph.Enabled = ssTabs.SelectedIndex < 3
            frmCrop.Visible = ssTabs.SelectedIndex < 3
            ' oldTab is only updated when a switch is accepted, so a refused switch returns to the
            ' last accepted tab.
            oldTab = ssTabs.SelectedIndex
            tidyAxes(True, True)
        End If

    End Sub

#Region "teeChart Code"
    'Mouse movement in the chart
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub teeChart_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tcTotal.MouseMove, tcDiag.MouseMove, tcCum.MouseMove

        'Update chart values
        Dim currentAxis As Steema.TeeChart.Axis = eventSender.Axes.Bottom
        Dim totalDist, newDist, xPos, yPos, neworiginal, newtrans As Double
        Dim toShow As String
        chartX = currentAxis.CalcPosPoint(eventArgs.X)

        ' Holding Ctrl lets the cursor leave the plot area without clearing the text, and the
        ' check at the "Display figures" step keeps the text frozen.
        If (chartX < currentAxis.Minimum Or chartX > currentAxis.Maximum) And _
            Not My.Computer.Keyboard.CtrlKeyDown Then
            txtMouseover.Text = ""
            Exit Sub
        End If

        currentAxis = eventSender.Axes.Left
        chartY = currentAxis.CalcPosPoint(eventArgs.Y)

        If (chartY < currentAxis.Minimum Or chartY > currentAxis.Maximum) And _
            Not My.Computer.Keyboard.CtrlKeyDown Then
            txtMouseover.Text = ""
            Exit Sub
        End If

        'Set values of the drag rectangle
        If Not IsNothing(rectTool) Then
            ' rectBack stays True only when the cursor is at or left of the anchor and at or above
            ' it. Moving past the anchor on either axis clears it.
            rectBack = True
            If eventArgs.X <= rectTool.Left Then
                ' When dragging left, the right edge stays fixed: new width = old right edge - X,
                ' then the left edge moves to X.
                rectTool.Width = rectTool.Left + rectTool.Width - eventArgs.X
                rectTool.Left = eventArgs.X
            Else
                rectTool.Width = eventArgs.X - rectTool.Left
                rectBack = False
            End If
            If eventArgs.Y <= rectTool.Top Then
                rectTool.Height = rectTool.Top + rectTool.Height - eventArgs.Y
                rectTool.Top = eventArgs.Y
            Else
                rectTool.Height = eventArgs.Y - rectTool.Top
                rectBack = False
            End If
        End If

        tcDiag.SendToBack()

        'Display figures
        If txtMouseover.Visible And Not My.Computer.Keyboard.CtrlKeyDown Then
            toShow = "HOLD CTRL KEY DOWN TO PAUSE MOUSE MOVE UPDATES" & vbNewLine & vbNewLine
            toShow = toShow & "X: " & chartX & vbNewLine
            toShow = toShow & "Y: " & chartY & vbNewLine & vbNewLine

            If menShowMouse.Visible Then
                'DIAGNOSTICS
                If ssTabs.SelectedIndex = 1 Then
                    currentAxis = eventSender.Axes.Bottom
                    ' A point matches if it lies within 3 pixels of the cursor on both axes.
                    ' Points removed by the data filter are never listed.
                    newtrans = currentAxis.CalcPosPoint(eventArgs.X - 3)
                    neworiginal = currentAxis.CalcPosPoint(eventArgs.X + 3)
                    currentAxis = eventSender.Axes.left
                    ' Screen Y grows downward, so on a normal left axis Y + 3 gives the lower
                    ' value bound (yPos) and Y - 3 the upper one (xPos). The 10 pixel box below
                    ' follows the same rule.
                    yPos = currentAxis.CalcPosPoint(eventArgs.Y + 3)
                    xPos = currentAxis.CalcPosPoint(eventArgs.Y - 3)
                    For i = 0 To tcDiagData.Count - 1
                        If Not filteredPoint(i) Then
                            'Is the point within the acceptable distance?
                            totalDist = tcDiagData.Item(i).X
                            newDist = tcDiagData.Item(i).Y
                            If totalDist >= newtrans And totalDist <= neworiginal And newDist >= yPos And newDist <= xPos Then
                                toShow = toShow & tcDiagData.Item(i).Label & vbNewLine & vbNewLine
                            End If
                        End If
                    Next
                    'TOTAL FATIGUE
                ElseIf ssTabs.SelectedIndex = 0 Or ssTabs.SelectedIndex = 2 Then
                    Dim temLabel As String = ""
                    currentAxis = eventSender.Axes.Bottom
                    newtrans = currentAxis.CalcPosPoint(eventArgs.X - 10)
                    neworiginal = currentAxis.CalcPosPoint(eventArgs.X + 10)
                    currentAxis = eventSender.Axes.left
                    yPos = currentAxis.CalcPosPoint(eventArgs.Y + 10)
                    xPos = currentAxis.CalcPosPoint(eventArgs.Y - 10)
                    Dim lastDistance As Double
                    Dim seriesID As Integer
                    For i = 0 To tcTotalData.Count - 1
                        ' Each series contributes 101 consecutive points to tcTotalData, so point
                        ' i belongs to series i \ 101; for example, i = 250 falls in series 2.
                        ' Points of hidden series are skipped.
                        seriesID = Int(i / 101)
                        If tcTotal.Series(seriesID).Active Then
                            'Is the point within the acceptable distance?
                            totalDist = tcTotalData.Item(i).X
                            newDist = tcTotalData.Item(i).Y
                            ' A Y of 0 starts a new curve. lastDistance is reset to the diagonal
                            ' of the hit box so the first in-box point of that curve is accepted.
                            If newDist = 0 Then
                                lastDistance = Math.Sqrt((neworiginal - newtrans) ^ 2 + (xPos - yPos) ^ 2)
                            End If
                            If totalDist >= newtrans And totalDist <= neworiginal And newDist >= yPos And newDist <= xPos Then
                                'Is this better than a previous point?
                                newDist = Math.Sqrt((totalDist - chartX) ^ 2 + (newDist - chartY) ^ 2)
                                If newDist < lastDistance Then
                                    temLabel = tcTotalData.Item(i).Label
                                    lastDistance = newDist
                                End If
                            End If

                            ' A Y of 100 ends a curve, so at most one label, the closest to the
                            ' cursor, is added per curve.
                            If tcTotalData.Item(i).Y = 100 Then
                                If Not temLabel = "" Then
                                    toShow = toShow & temLabel & vbNewLine & vbNewLine
                                    temLabel = ""
                                End If
                            End If
                        End If
                    Next
                End If
                txtMouseover.Text = toShow
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

    End Sub

    Private Sub tvOptions_DoubleClick(ByVal eventSender As System.Windows.Forms.TreeView, ByVal eventArgs As System.EventArgs) Handles _tvOptions_0.DoubleClick, _tvOptions_1.DoubleClick, _tvOptions_2.DoubleClick, _tvOptions_3.DoubleClick, _tvOptions_4.DoubleClick, _tvOptions_5.DoubleClick

        ' The index is the third part of the control name. For example, "_tvOptions_3" splits into
        ' "", "tvOptions", "3", giving 3.
        Dim Index As Short = Val(Split(eventSender.Name, "_")(2))

        If eventSender.SelectedNode Is Nothing Then
            ' A double-click on empty space opens the parameter panel for lists 1 to 4 only.
            If Index > 0 And Index <= 4 Then
                butShowParams_Click(Controls.Find("_butShowParams_" & Index, True)(0), New System.EventArgs)
            End If
        Else
            ' Only nodes whose name starts with "_" are selectable variables. The digits after the
            ' underscore are the variable number, so "_17" gives 17.
            If Not Microsoft.VisualBasic.Left(eventSender.SelectedNode.Name, 1) = "_" Then Exit Sub
            madeChanges = True
            'change to bold
            With eventSender.SelectedNode
                changeBoldFont(.NodeFont, eventSender.Font)
            End With
            ' The selection is rebuilt from every bold "_" node on the second tree level. Bold
            ' nodes without the underscore are passed back through changeBoldFont and not added.
            If Index < 5 Then
                selectedVariables(Index) = New List(Of Integer)
                selectedVariableNames(Index) = New List(Of String)
                For Each firstNode As System.Windows.Forms.TreeNode In eventSender.Nodes
                    For Each secondNode As TreeNode In firstNode.Nodes
                        If Not IsNothing(secondNode.NodeFont) Then
                            If secondNode.NodeFont.Bold Then
                                If Not Microsoft.VisualBasic.Left(secondNode.Name, 1) = "_" Then
                                    With secondNode
                                        changeBoldFont(.NodeFont, eventSender.Font)
                                    End With
                                Else
                                    selectedVariables(Index).Add(Val(Mid(secondNode.Name, 2)))
                                    selectedVariableNames(Index).Add(secondNode.Text)
                                End If
                            End If
                        End If
                    Next secondNode
                Next firstNode

                ' List 3 stays open while chkMulti is checked so several variables can be picked.
                ' List 0 is never hidden here.
                If Index > 0 And (Not Index = 3 Or Not chkMulti.Checked) Then
                    butHideParams_Click(Controls.Find("_butHideParams_" & Index, True)(0), New EventArgs)
                End If
            Else
                ' Any index of 5 or above fills the mouseover variable list instead of a selection
                ' list. The Data Filter grid was built from the old list, so it closes (Data Filter
                ' then shows the new one).
                frmFilter.Close()
                mouseoverVariables = New List(Of mouseoverVariable)
                For Each firstNode As System.Windows.Forms.TreeNode In eventSender.Nodes
                    For Each secondNode As TreeNode In firstNode.Nodes
                        If Not IsNothing(secondNode.NodeFont) Then
                            If secondNode.NodeFont.Bold Then
                                If Not Microsoft.VisualBasic.Left(secondNode.Name, 1) = "_" Then
                                    With secondNode
                                        changeBoldFont(.NodeFont, eventSender.Font)
                                    End With
                                Else
                                    Dim moVar As mouseoverVariable
                                    With moVar
                                        .add(Val(Mid(secondNode.Name, 2)))
                                    End With
                                    mouseoverVariables.Add(moVar)
                                End If
                            End If
                        End If
                    Next secondNode
                Next firstNode
            End If
        End If

    End Sub

    'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.name. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub tvOptions_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _tvOptions_4.Leave

        Dim Index As Short = Val(Split(eventSender.name, "_")(2))

    End Sub

#End Region

    'Listen for a return at the header settings
    'UPGRADE_WARNING: Event txtAxis.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtAxis_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtAxis_0.TextChanged, _txtAxis_1.TextChanged, _txtAxis_2.TextChanged, _txtAxis_3.TextChanged

        butApply.Enabled = True

    End Sub

    'UPGRADE_WARNING: Event txtAxis.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtAxis_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtAxis_0.KeyUp, _txtAxis_1.KeyUp, _txtAxis_2.KeyUp, _txtAxis_3.KeyUp

        Dim KeyCode As Short = eventArgs.KeyCode
        ' Enter applies the axis settings as if Apply were clicked.
        If KeyCode = Windows.Forms.Keys.Return Then butApply_Click(butApply, New EventArgs)

    End Sub

    'Update the bin size
    'UPGRADE_WARNING: Event txtBinSize.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtBinSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBinSize.TextChanged

        butBinUpdate.Enabled = True

    End Sub

    Private Sub butBinUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butBinUpdate.Click
        If selectedVariables(0).Count > 0 Then updateChart(0)
        ' After the redraw, which writes the bin width back into txtBinSize and so re-enables this button.
        butBinUpdate.Enabled = False
    End Sub

    'Listen for a change to the differnet cropping methods
    'UPGRADE_WARNING: Event txtCrop.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtCrop_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtCrop_0.TextChanged, _txtCrop_1.TextChanged, _txtCrop_2.TextChanged, _txtCrop_3.TextChanged

        butApply.Enabled = True

    End Sub

    'UPGRADE_WARNING: Event txtCrop.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtCrop_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtCrop_0.KeyUp, _txtCrop_1.KeyUp, _txtCrop_2.KeyUp, _txtCrop_3.KeyUp

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Enter applies the cropping as if Apply were clicked.
        If KeyCode = Windows.Forms.Keys.Return Then butApply_Click(butApply, New EventArgs)

    End Sub

    'UPGRADE_WARNING: Event txtCurvFac.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtCurvFac_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCurvFac.TextChanged

        ' While noUpdate is set, edits trigger no recalculation.
        If noUpdate Then Exit Sub

        ' Disabling the box makes a TextChanged raised on it during the recalculation skip this
        ' block. Focus moves to the chart first because a disabled box cannot keep it, and it is
        ' returned afterwards.
        If txtCurvFac.Enabled Then
            tcResDC.Focus()
            txtCurvFac.Enabled = False
            updateDeflectionCurvature()
            txtCurvFac.Enabled = True
            txtCurvFac.Focus()
        End If

    End Sub

    'UPGRADE_WARNING: Event txtDataEntry.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtDataEntry_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDataEntry.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim dataValue As String

        Select Case KeyAscii
            'Allow deletion and maybe numbers or a period
            Case 8, 46, 48 To 57
                'Delete key
                If KeyAscii = 8 Then
                    If txtDataEntry.SelectionStart > 0 Then
                        ' The text is built as it would look after the key, and the key is refused
                        ' if that text is not numeric. Backspace removes the character before the
                        ' caret together with any selection.
                        dataValue = Microsoft.VisualBasic.Left(txtDataEntry.Text, txtDataEntry.SelectionStart - 1) & Mid(txtDataEntry.Text, txtDataEntry.SelectionStart + txtDataEntry.SelectionLength + 1)
                    Else : dataValue = Mid(Me.txtDataEntry.Text, txtDataEntry.SelectionStart + txtDataEntry.SelectionLength + 1)
                    End If
                    ' An empty result is treated as 0 so the box can be cleared.
                    If dataValue = "" Then dataValue = 0
                Else
                    dataValue = Microsoft.VisualBasic.Left(txtDataEntry.Text, txtDataEntry.SelectionStart) & Chr(KeyAscii) & Mid(txtDataEntry.Text, txtDataEntry.SelectionStart + txtDataEntry.SelectionLength + 1)
                End If
                If Not IsNumeric(dataValue) Then
                    KeyAscii = 0
                End If
            ' Enter closes the entry box and recalculates.
            Case 13
                txtDataEntry.Visible = False
                updateResPre()
            Case Else
                KeyAscii = 0
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)

        ' Setting Handled stops a refused character from reaching the box.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    'UPGRADE_WARNING: Event txtDeflFac.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtDeflFac_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeflFac.TextChanged

        If noUpdate Then Exit Sub

        ' Focus is parked on the chart while the box is disabled for the recalculation. Unlike
        ' txtCurvFac, there is no Enabled check before recalculating.
        tcResDC.Focus()
        txtDeflFac.Enabled = False
        updateDeflectionCurvature()
        txtDeflFac.Enabled = True
        txtDeflFac.Focus()

    End Sub

    'Update the net bin size
    'UPGRADE_WARNING: Event txtNetBin.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtNetBin_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNetBin.TextChanged

        If noUpdate Then Exit Sub

        Dim binSize As Double = Val(txtNetBin.Text)
        ' A bin size of zero is ignored, which also avoids dividing by zero below.
        If binSize = 0 Then Exit Sub

        ' The last series of tcTotal, once it is the histogram, is replaced.
        If TypeOf tcTotal.Series(tcTotal.SeriesCount - 1) Is Styles.Bar Then tcTotal.Series(tcTotal.SeriesCount - 1).Dispose()

        'Add a new series
        barSeries = New Styles.Bar(tcTotal.Chart)
        barSeries.BarWidthPercent = 95
        barSeries.Marks.Visible = False
        ' The first bin starts on a multiple of the bin size. For example, 12.4 with a size of 5
        ' gives Math.Floor(2.48) = 2, so the first bin is "10 - 15", with its bar at 12.5.
        ' Math.Floor always rounds down.
        Dim minval As Double = Math.Floor(cumCompData(0) / binSize) * binSize
        Dim maxval As Double = minval + binSize, currentChecking As Short = 0
        Dim rangeName As String

        Dim bins As Short = 0

        For i = 0 To cumCompData.Count - 1

            If cumCompData(i) < maxval Then
                currentChecking = currentChecking + 1
            Else
                bins = bins + 1
                rangeName = CStr(minval) & " - " & CStr(maxval)
                barSeries.Add(minval + binSize / 2, currentChecking, rangeName, getColour(vbEDBlue))

                currentChecking = 0
                minval = maxval
                maxval = minval + binSize
                ' The value that closed a bin is checked again against the next bin, so it is
                ' counted once.
                i = i - 1
            End If
        Next i
        ' The end of the data closes the last bin.
        barSeries.Add(minval + binSize / 2, currentChecking, CStr(minval) & " - " & CStr(maxval), getColour(vbEDBlue))

    End Sub

#Region "Update Residual Life Tab"
    Public Sub updateAllowStr()

        'Current method used to calculate allowable strain
        '1) Strain from premature failure (creep damage), is then used to calculate phase trasformation strain amplitude (tnz)
        '2) This is then used to calculate percentage of parent cycles to failure

        If Val(txtResPreStr.Text) = 0 Then
            txtResAllowStr.Text = ""
        ElseIf Val(txtResFP.Text) = 0 Then
            txtResAllowStr.Text = ""
        ElseIf Not IsNumeric(txtResPreNf.Text) Or Not IsNumeric(txtResPreNp.Text) Then
            txtResAllowStr.Text = ""
        Else
            ' The allowable strain is the premature strain scaled by tnzPremStrain(Nf) /
            ' tnzPremStrain(Np), rounded to a whole number. CDbl, unlike Val, raises an exception
            ' on empty or non-numeric text, so both boxes must hold numbers here.
            txtResAllowStr.Text = Math.Round(Val(txtResPreStr.Text) * tnzPremStrain(CDbl(txtResPreNf.Text)) / tnzPremStrain(CDbl(txtResPreNp.Text)), 0)
        End If

    End Sub

    'UPGRADE_WARNING: Event txtResDCLife.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtResDCLife_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResDCLife.TextChanged

        If noUpdate Then Exit Sub

        ' Focus is parked on the chart while the box is disabled for the recalculation.
        tcResDC.Focus()
        txtResDCLife.Enabled = False
        updateDeflectionCurvature()
        txtResDCLife.Enabled = True
        txtResDCLife.Focus()

    End Sub

    'UPGRADE_WARNING: Event txtResFP.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtResFP_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResFP.KeyUp

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Nf = Np × FP. For example, Np = 200,000 and FP = 5 give 1,000,000.
        txtResNf.Text = Val(txtResNp.Text) * Val(txtResFP.Text)

        updateAllowStr()

        updateResPost()

    End Sub

    'UPGRADE_WARNING: Event txtResGMPFc.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtResGMPFc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResGMPFc.TextChanged

        If noUpdate Then Exit Sub

        updateResPre()

    End Sub

    'UPGRADE_WARNING: Event txtResGMPFc.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtResGMPFc_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResGMPFc.Leave

    End Sub

    'UPGRADE_WARNING: Event txtResGMPLf.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtResGMPLf_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResGMPLf.KeyUp

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        updateResPost()

    End Sub

    'UPGRADE_WARNING: Event txtResGMPNf.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtResGMPNf_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResGMPNf.KeyUp

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' The entered Nf is copied into the residual life input before post damage is
        ' recalculated.
        txtResNf.Text = txtResGMPNf.Text
        updateResPost()

    End Sub

    'UPGRADE_WARNING: Event txtResGMPssf.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_NOTE: Handles was upgraded to handle other events. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1ED89476-DCCD-4310-8C8A-9EB415FAE18C"'
    Private Sub txtResGMPssf_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResGMPssf.KeyUp

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        updateResPost()

    End Sub
#End Region

End Class
