' Implements the grapher form's event handlers: loading saved display options, key shortcuts,
' moving between graphs in the schedule, building the menu and chart lists at load, closing, and
' the percentile prompt. loadDisplayOptions reads the options into displayOpt, and
' applyDisplayOptions replays the matching click handlers, which toggle, after resetting every
' menu to its off state. Handlers that leave the form call unloadCurrent first and treat
' Excel.dlgError as a cancel, and updateGraphs is held False while the form is torn down so Resize
' does not redraw. Several handlers index menu lists that frmMain_Load builds by name.
Option Strict Off
Option Explicit On

Imports Steema.TeeChart
Imports Common.lanneRio

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing when Excel.inFileBase is empty. Otherwise it loads defaults and reads
    ''' program.cfg from the directory given by DirSearch.backNDirs. The file holds an optional
    ''' "Custom" header, followed by a count N and 2*N lines that are skipped (a count of "3" skips
    ''' 6 lines). Then come the edit mode, options 1 and 2, option 3 with two percentiles, options 4
    ''' to 6, and an optional option 7. Val turns unreadable text into 0, which means off. File
    ''' number 1 must be free when this runs.
    ''' </summary>
    Public Sub loadDisplayOptions()
        Dim ii As Integer
        Dim tSplit() As String
        Dim tLine As String
        Dim nLines As Integer
        If Excel.inFileBase = "" Then
        Else
            Call loadDefaultDisplayOptions()
            If Not System.IO.File.Exists(DirSearch.backNDirs(Excel.inFileBase, 1) & "program.cfg") Then
                menEditMode.Checked = editMode
            Else
                FileOpen(1, DirSearch.backNDirs(Excel.inFileBase, 1) & "program.cfg", OpenMode.Input)
                tLine = LineInput(1)
                ' A file of only one line runs menDisp_Click, and the defaults are used for
                ' everything else.
                If EOF(1) Then
                    Call menDisp_Click(menDisp, New System.EventArgs())
                Else
                    ' When the first line is not "Custom", it is dropped and the next line is read
                    ' as the edit mode.
                    If Microsoft.VisualBasic.Left(tLine, 6) = "Custom" Then
                        tLine = LineInput(1)
                        ' Int drops any fraction before doubling, so "2.7" skips 4 lines.
                        nLines = CInt(2 * Int(Val(tLine)))
                        For ii = 1 To nLines
                            tLine = LineInput(1)
                        Next ii
                    End If
                    tLine = LineInput(1)
                    menEditMode.Checked = (tLine = "True")
                    tLine = LineInput(1)
                    displayOpt(1) = CInt(Val(tLine))
                    tLine = LineInput(1)
                    displayOpt(2) = CInt(Val(tLine))
                    tLine = LineInput(1)
                    tSplit = Split(tLine, " ")
                    displayOpt(3) = CInt(Val(tSplit(0)))
                    ' Percentiles are read from this line only when averaging is on, for example
                    ' "1 0.5 0.05". A line holding only "1" has no tSplit(1), and the read fails.
                    If displayOpt(3) = 1 Then
                        perc1 = tSplit(1)
                        perc2 = tSplit(2)
                    End If
                    tLine = LineInput(1)
                    displayOpt(4) = CInt(Val(tLine))
                    tLine = LineInput(1)
                    displayOpt(5) = CInt(Val(tLine))
                    tLine = LineInput(1)
                    displayOpt(6) = CInt(Val(tLine))
                    ' Option 7 is optional, so older files without the line keep the default CUSUM
                    ' choice.
                    If Not EOF(1) Then
                        tLine = LineInput(1)
                        displayOpt(7) = CInt(Val(tLine))
                    End If
                End If
                FileClose(1)
            End If
            Call applyDisplayOptions()
            Call adjustGraphs()
        End If
    End Sub
    ''' <summary>
    ''' The click handlers toggle, so every menu is first set to its off state. Each handler is then
    ''' called once for each option equal to 1, which leaves the menus matching displayOpt.
    ''' </summary>
    Public Sub applyDisplayOptions()
        Dim ii As Integer
        menDisp.Checked = False
        menSec.Checked = False
        menAverage.Checked = False
        menConvert.Text = "Convert to S&quare Wave Graph"
        menToggle.Text = "Set &Background to White"
        menLabels.Checked = False
        For ii = 0 To menCUSUM.Count - 1
            menCUSUM.Item(ii).Checked = False
        Next ii
        If displayOpt(1) = 1 Then Call menDisp_Click(menDisp, New System.EventArgs())
        If displayOpt(2) = 1 Then Call menSec_Click(menSec, New System.EventArgs())
        If displayOpt(3) = 1 Then Call menAverage_Click(menAverage, New System.EventArgs())
        If displayOpt(4) = 1 Then Call menConvert_Click(menConvert, New System.EventArgs())
        ' negativeDisplay forces the background toggle whatever option 5 holds.
        If displayOpt(5) = 1 Or negativeDisplay Then Call menToggle_Click(menToggle, New System.EventArgs())
        ' Labels are switched from the opposite state, so a saved 0 hides the chart titles too.
        menLabels.Checked = (displayOpt(6) <> 1)
        Call menLabels_Click(menLabels, New System.EventArgs())
        ' Option 7 is a 1-based index into menCUSUM, with 0 for none; a value of 2 clicks menCUSUM
        ' item 1. This relies on menCUSUM being in name order with no gaps.
        If displayOpt(7) > 0 Then Call menCUSUM_Click(menCUSUM.Item(CShort(displayOpt(7) - 1)), New System.EventArgs())
        Call refreshPanel(False)
    End Sub
    ''' <summary>
    ''' Returns to the schedule list. updateGraphs is cleared so Resize skips adjustGraphs while the
    ''' form is unloaded and disposed.
    ''' </summary>
    Private Sub butList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butList.Click
        clickedSchedule = True
        updateGraphs = False
        unloadCurrent()
        ' dlgError set by unloadCurrent (Cancel at the save prompt) keeps the form on this road.
        If Excel.dlgError Then
            Excel.dlgError = False : updateGraphs = True : clickedSchedule = False
            Exit Sub
        End If
        Me.Dispose()
        ' Lets pending messages from the disposal run before the schedule form is shown.
        Application.DoEvents()
        frmSchedule.Visible = True
        frmSchedule.WindowState = System.Windows.Forms.FormWindowState.Maximized
        clickedSchedule = False
    End Sub
    ''' <summary>
    ''' moduliPlot is saved before unloadCurrent and restored afterwards, so the next graph opens in
    ''' the same plot mode. If unloadCurrent reports Excel.dlgError, the form is not disposed, the
    ''' flag is cleared and the current graph stays open.
    ''' </summary>
    Public Sub butNextGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butNextGraph.Click
        Dim cPlot As Boolean
        clickedPrevNext = True

        cPlot = moduliPlot
        updateGraphs = False
        unloadCurrent()
        If Not Excel.dlgError Then Me.Dispose()
        updateGraphs = True
        If Excel.dlgError = True Then
            Excel.dlgError = False
            clickedPrevNext = False
        Else
            moduliPlot = cPlot
            With frmSchedule.listSched
                ' nodeSel marks the schedule node of the current graph. On the last node the
                ' schedule is shown; otherwise the next node is selected and opened as if it had
                ' been double-clicked.
                .SelectedNode = .Nodes.Item(nodeSel)
                If .SelectedNode.NextNode Is Nothing Then
                    frmSchedule.Visible = True
                    frmSchedule.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Else
                    .SelectedNode = .SelectedNode.NextNode
                    frmSchedule.ListSched_DoubleClick(Nothing, New System.EventArgs())
                End If
            End With
            clickedPrevNext = False
        End If
    End Sub
    ''' <summary>
    ''' Mirrors butNextGraph_Click, but steps to the previous schedule node. From the first node it
    ''' returns to the schedule.
    ''' </summary>
    Public Sub butPrevGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butPrevGraph.Click
        Dim cPlot As Boolean
        clickedPrevNext = True

        cPlot = moduliPlot
        updateGraphs = False
        unloadCurrent()
        If Not Excel.dlgError Then Me.Dispose()
        updateGraphs = True
        If Excel.dlgError = True Then
            Excel.dlgError = False
            clickedPrevNext = False
        Else
            moduliPlot = cPlot
            With frmSchedule.listSched
                .SelectedNode = .Nodes.Item(nodeSel)
                If .SelectedNode.PrevNode Is Nothing Then
                    frmSchedule.Visible = True
                    frmSchedule.WindowState = FormWindowState.Maximized
                Else
                    .SelectedNode = .SelectedNode.PrevNode
                    frmSchedule.ListSched_DoubleClick(Nothing, New System.EventArgs())
                End If
            End With
            clickedPrevNext = False
        End If
    End Sub
    ''' <summary>
    ''' The modifier bits of KeyData sit above bit 16, so Shift is 0 with no modifier, 1 with Shift,
    ''' 2 with Control and 4 with Alt. Ctrl+X gives 0x20058 \ 0x10000 = 2, so the Control shortcuts
    ''' test Shift = 2.
    ''' </summary>
    Public Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim ii As Integer

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1
                If Shift = 0 Then Call menHelpProg_Click(menHelpProg, New System.EventArgs())
            Case System.Windows.Forms.Keys.F2
                Call menAverage_Click(menAverage, New System.EventArgs())
            Case System.Windows.Forms.Keys.F3
                ' F3 steps through the CUSUM items. It finds the first checked item (ii equals
                ' Count if none is checked). With none checked it clicks item 0; with the last one
                ' checked it clicks that item again; otherwise it clicks the next one. With three
                ' items and item 1 checked, item 2 is clicked.
                For ii = 0 To menCUSUM.Count - 1
                    If menCUSUM.Item(ii).Checked = True Then Exit For
                Next ii
                If ii = menCUSUM.Count Then
                    Call menCUSUM_Click(menCUSUM.Item(0), New System.EventArgs())
                ElseIf ii = menCUSUM.Count - 1 Then
                    Call menCUSUM_Click(menCUSUM.Item(CShort(ii)), New System.EventArgs())
                Else
                    Call menCUSUM_Click(menCUSUM.Item(CShort(ii + 1)), New System.EventArgs())
                End If
            Case System.Windows.Forms.Keys.F4
                Call menConvert_Click(menConvert, New System.EventArgs())
            Case System.Windows.Forms.Keys.F5
                Call menToggle_Click(menToggle, New System.EventArgs())
            Case System.Windows.Forms.Keys.F7
                Call menLabels_Click(menLabels, New System.EventArgs())
            Case System.Windows.Forms.Keys.F8
                If menOther.Enabled = True Then Call menOther_Click(menOther, New System.EventArgs()) 'WinPave
            Case System.Windows.Forms.Keys.F9
                Call menExcel_Click(menExcel, New System.EventArgs())
            Case System.Windows.Forms.Keys.F10
                Call menTXT_Click(menTXT, New System.EventArgs())
            Case System.Windows.Forms.Keys.F11
                Call menTestpits_Click(menTestpits, New System.EventArgs())
            Case System.Windows.Forms.Keys.P
                If Shift = 0 Then
                    ' The percentiles are set as fractions (50% and none) without a prompt, then
                    ' averaging is toggled.
                    perc1 = "0.5" : perc2 = "0" : Call menAverage_Click(menAverage, New System.EventArgs())
                ElseIf Shift = 2 Then
                End If
            Case System.Windows.Forms.Keys.R
                If Shift = 2 Then Call menRMBELXD_Click(menRMBELXD, New System.EventArgs())
            Case System.Windows.Forms.Keys.X
                If Shift = 2 Then Call menExport_Click(menExport, New System.EventArgs())
            Case System.Windows.Forms.Keys.C
                If Shift = 2 Then Call copyToClipboard()
            Case System.Windows.Forms.Keys.Left
                Call butPrevGraph_Click(butPrevGraph, New System.EventArgs())
            Case System.Windows.Forms.Keys.Right
                Call butNextGraph_Click(butNextGraph, New System.EventArgs())
            Case System.Windows.Forms.Keys.Multiply
                Call menToggle_Click(menToggle, New System.EventArgs())
            Case System.Windows.Forms.Keys.Subtract, Keys.OemMinus
                Call changeFontSize(-1)
            Case System.Windows.Forms.Keys.Add, Keys.Oemplus
                Call changeFontSize(1)
        End Select
        KeyCode = 0
    End Sub
    Public Sub copyToClipboard()
    End Sub
    ''' <summary>
    ''' Searches depth first and returns the first match. Only items without drop-down items are
    ''' matched by name, so a parent menu is never returned. Every top-level item must convert to
    ''' ToolStripMenuItem. Children of other types, such as separators, are skipped by the type
    ''' test.
    ''' </summary>
    Public Function searchMenus(ByVal tMenu As MenuStrip, ByVal tStr As String) As ToolStripMenuItem
        Dim iSubM As ToolStripMenuItem
        Dim oMenItem As Object
        Dim oMenU As Object
        For Each oMenItem In tMenu.Items
            Dim iMen As ToolStripMenuItem = oMenItem
            If iMen.HasDropDownItems Then
                For Each oMenU In iMen.DropDownItems
                    If oMenU.GetType Is GetType(ToolStripMenuItem) Then
                        iSubM = searchSubMenus(oMenU, tStr)
                        If Not IsNothing(iSubM) Then
                            Return iSubM
                        End If
                    End If
                Next
            Else
                If iMen.Name = tStr Then
                    Return iMen
                End If
            End If
            Continue For
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Recursive step of searchMenus with the same rule: a leaf is matched by Name, while a parent
    ''' only passes the search on to its ToolStripMenuItem children.
    ''' </summary>
    Public Function searchSubMenus(ByVal tMenu As ToolStripMenuItem, ByVal tStr As String) As ToolStripMenuItem
        Dim iSubM As ToolStripMenuItem
        Dim oMenItem As Object
        With tMenu
            If .HasDropDownItems Then
                For Each oMenItem In .DropDownItems
                    If oMenItem.GetType Is GetType(ToolStripMenuItem) Then
                        iSubM = searchSubMenus(oMenItem, tStr)
                        If Not IsNothing(iSubM) Then
                            Return iSubM
                        End If
                    End If
                Next
            Else
                If .Name = tStr Then
                    Return tMenu
                End If
            End If
        End With
        Return Nothing
    End Function
    ''' <summary>
    ''' Rebuilds the control lists from items named with a prefix and an index from 0 to 36. A
    ''' missing index is skipped, so a list position equals the name index only when the numbering
    ''' has no gaps. Later code relies on this through menDisplay(configMode) and
    ''' menCUSUM.Item(displayOpt(7) - 1).
    ''' </summary>
    Public Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim multiGraphs As Boolean
        Dim tMen As ToolStripMenuItem
        Dim ii As Integer

        menDisplay.Clear() : menLane.Clear() : menCUSUM.Clear() : menModify.Clear() : menZoom.Clear() 'Empty menu structures
        menRMB_opt.Clear() : tcChart.Clear() : lblMin.Clear() : lblMax.Clear()
        For ii = 0 To 36
            tMen = searchMenus(MainMenu1, "_menDisplay_" & ii)
            If Not IsNothing(tMen) Then menDisplay.Add(tMen)
            tMen = searchMenus(MainMenu1, "_menLane_" & ii)
            If Not IsNothing(tMen) Then menLane.Add(tMen)
            tMen = searchMenus(MainMenu1, "_menCUSUM_" & ii)
            If Not IsNothing(tMen) Then menCUSUM.Add(tMen)
            tMen = searchMenus(MainMenu1, "_menModify_" & ii)
            If Not IsNothing(tMen) Then menModify.Add(tMen)
            tMen = searchMenus(MainMenu1, "_menZoom_" & ii)
            If Not IsNothing(tMen) Then menZoom.Add(tMen)
            tMen = searchMenus(MainMenu1, "_menRMB_opt_" & ii)
            If Not IsNothing(tMen) Then menRMB_opt.Add(tMen)
            ' Controls.Item looks only at the form's own controls, so charts and labels must be
            ' direct children of the form.
            If Not IsNothing(Me.Controls.Item("_tcChart_" & ii)) Then tcChart.Add(Me.Controls.Item("_tcChart_" & ii))
            If Not IsNothing(Me.Controls.Item("_lblMin_" & ii)) Then lblMin.Add(Me.Controls.Item("_lblMin_" & ii))
            If Not IsNothing(Me.Controls.Item("_lblMax_" & ii)) Then lblMax.Add(Me.Controls.Item("_lblMax_" & ii))
        Next ii
        ' The external program's menu item is enabled only when its executable is found.
        If System.IO.File.Exists("c:/Program Files (x86)/Pavement Analysis/WinPave.exe") Then 'WinPave 64bit version on 32bit machine
            menOther.Enabled = True
        Else
            If System.IO.File.Exists("c:/Program Files (x86)/Pavement Analysis/WinPave.exe") Then 'WinPave 32bit version on 64bit machine
                menOther.Enabled = True
            Else
                menOther.Enabled = False
            End If
        End If
        sectionsMod = False
        menModuli.Enabled = True
        tcPlot.Visible = moduliPlot
        lblZoom.Visible = False
        lblGrid.Visible = False
        lblLane.Visible = False
        lblTitle.Text = "PAVEMENT STRUCTURAL EVALUATION: " & roadName
        If specLane <> "0" Then lblTitle.Text = lblTitle.Text & " - LANE " & specLane
        If moduliPlot Then
            menModuli.Checked = True
        Else
            ' A configMode of 999 means a custom layout, which has no entry in menDisplay.
            If Not configMode = 999 Then
                menDisplay(configMode).Checked = True
            Else
                menCustom.Checked = True
            End If
        End If
        If openAsReadOnly Then
            menGraph.Enabled = False
            menOptions.Enabled = False
            Me.Text = "ElvoVio Ltd - Pavement Evaluation Grapher - READ ONLY MODE!!!"
        End If
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        Me.KeyPreview = True
        Call AutoOpen(False)
        ' roadFile is the last path part of inFileBase plus "_Detail.xls", so a base ending in
        ' "\N1" gives "N1_Detail.xls". Without a backslash, InStrRev returns 0 and the whole
        ' string is used.
        roadFile = Microsoft.VisualBasic.Right(Excel.inFileBase, Len(Excel.inFileBase) - InStrRev(Excel.inFileBase, "\")) & "_Detail.xls"
        Call zoomGraphs(axisMin, axisMax)
        lblZoom.Visible = False
        lblGrid.Visible = False
        ' The previous, next and list buttons and the schedule menu are shown only when the
        ' schedule has more than one entry.
        multiGraphs = frmSchedule.listSched.Nodes.Count > 1
        butPrevGraph.Visible = multiGraphs : butList.Visible = multiGraphs : butNextGraph.Visible = multiGraphs
        menSchedule.Enabled = multiGraphs
        If moduliPlot Then
            Me.Show()
            Call showModuli()
        End If
    End Sub
    Private Sub frmMain_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.EnabledChanged
        ' A modal window enables frmMain again as it closes; Mono then leaves no window focused, so
        ' frmMain takes the focus back for its keys.
        If Enabled Then Focus()
    End Sub
    ''' <summary>
    ''' updateGraphs is False while the form is being torn down or is moving to another graph, so no
    ''' redraw runs then.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If updateGraphs Then Call adjustGraphs()
    End Sub
    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The flag is cleared first so a value left from an earlier prompt cannot cancel this
        ' close. unloadCurrent sets it when the user cancels, and the close is then stopped.
        Excel.dlgError = False
        unloadCurrent()
        If Excel.dlgError Then
            eventArgs.Cancel = True
        Else
            moduliPlot = False
        End If
    End Sub
    ''' <summary>
    ''' The About dialog is run through frmSchedule's handler. frmSchedule is shown for the call and
    ''' hidden again afterwards.
    ''' </summary>
    Public Sub menAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menAbout.Click
        With frmSchedule
            .Show()
            Call .menAbout_Click(.menAbout, New System.EventArgs())
            .Hide()
        End With
    End Sub
    ''' <summary>
    ''' Auto sectioning with the second argument set to 0 and variable overlay options off. The
    ''' sections are redrawn and sectionsMod, which frmMain_Load resets, is set.
    ''' </summary>
    Public Sub menAutoOverlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menAutoOverlay.Click
        ELXD.variableOverlayOptions = False
        Call ELXD.autoSection(0.1, 0, 3, 30, True, "")
        Call drawSections()
        sectionsMod = True
    End Sub
    ''' <summary>
    ''' Same as menAutoOverlay_Click except the second argument is 1 and variable overlay options
    ''' are on.
    ''' </summary>
    Public Sub menAutoSurfacing_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menAutoSurfacing.Click
        ELXD.variableOverlayOptions = True
        Call ELXD.autoSection(0.1, 1, 3, 30, True, "")
        Call drawSections()
        sectionsMod = True
    End Sub
    ''' <summary>
    ''' Toggles averaging. The user is prompted only when both percentiles are empty, so values
    ''' loaded from program.cfg or set by the P key are kept. displayPercentiles runs both when
    ''' turning on and when turning off.
    ''' </summary>
    Public Sub menAverage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menAverage.Click
        menAverage.Checked = Not menAverage.Checked
        If menAverage.Checked Then
            If perc1 = "" And perc2 = "" Then
                ' Seeded with non-numeric text so the loop runs at least once. A blank first
                ' answer cancels and unticks the menu.
                perc1 = "Empty"
                While Not IsNumeric(perc1)
                    perc1 = InputBox("Enter 1st Percentile Choice: (Blank for None)", "Percentiles", "50", -1, -1)
                    If Not IsNumeric(perc1) And Not (Trim(perc1) = "") Then MsgBox("Please Enter a Numeric Value.")
                    If Trim(perc1) = "" Then
                        menAverage.Checked = False
                        Exit Sub
                    End If
                End While
                perc2 = "Empty"
                ' A blank second answer is accepted and ends the loop.
                While Not IsNumeric(perc2) And Not (perc2 = "")
                    perc2 = InputBox("Enter 2nd Percentile Choice: (Blank for None)", "Percentiles", "5", -1, -1)
                    If Not IsNumeric(perc2) And Not (Trim(perc2) = "") Then MsgBox("Please Enter a Numeric Value.")
                End While
                ' Entries are stored as fractions: "50" and "5" become "0.5" and "0.05", and a
                ' blank second entry becomes "0".
                perc1 = CStr(Val(perc1) / 100) : perc2 = CStr(Val(perc2) / 100)
            End If
        End If
        displayPercentiles()
    End Sub

End Class
