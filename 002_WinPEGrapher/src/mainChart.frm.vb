' Handles the main chart window: closing a road, exporting screenshots, and the menu handlers that
' switch lanes, display configurations, the moduli plot and the section overlay. Closing runs
' through unloadCurrent. Handlers that close the form set clickedPrevNext or clickedSchedule just
' before Me.Close() and clear it just after, so unloadCurrent knows it should return to the
' schedule instead of ending the program. Several handlers then check dlgError, which
' unloadCurrent sets when the save prompt is cancelled. configMode is the shared display state:
' 999 means the custom graph, -1 means the moduli plot, and any other value indexes menDisplay.
Imports System.IO
Imports Common.lanneRio

Partial Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs in a fixed order: decide whether to save, write a range summary to the status bar,
    ''' capture the section image, save data if needed, then either end the program or go back to
    ''' the schedule.
    ''' </summary>
    Public Sub unloadCurrent()

        'Save the section image
        Dim tmpMESA As String
        Dim minSysThk As Double
        Dim minLay1Thk As Double
        Dim minDptSG As Double
        Dim maxSysThk As Double
        Dim maxLay1Thk As Double
        Dim maxDptSG As Double
        Dim tmpVar As Short
        Dim idx As Integer

        ' Read-only roads skip the prompt, the image capture and the data save.
        If openAsReadOnly Then
            Exit Sub
        End If

        'Save the date if it was changed.
        runELXD = False
        ' Modified sections ask the user. If there are none, a changed configuration or Stage 2 in
        ' the first general row forces a save without asking. Cancel sets dlgError, which stops
        ' the close here.
        If sectionsMod Then
            tmpVar = MsgBox("Sections were modified. Save changes?", MsgBoxStyle.YesNoCancel)
            If tmpVar = MsgBoxResult.Cancel Then
                dlgError = True
            ElseIf tmpVar = MsgBoxResult.Yes Then
                runELXD = True
            Else
                runELXD = False
            End If
        ElseIf changedConfig Then
            runELXD = True
        ElseIf dataGeneral.Rows(0).Item("Stage") = 2 Then
            runELXD = True
        End If

        ' dlgError is not cleared here. The callers that check it after Me.Close() reset it
        ' themselves.
        If dlgError Then
            Exit Sub
        End If
        Call saveDisplayOptions()

        ' Min and max are seeded from row 0, so dataDetail needs at least one row. The loop then
        ' covers rows 1 to numPoints-1. Depth to subgrade is h1+h2+h3+h4.
        minSysThk = CDbl(dataDetail.Rows(0).Item(detailLUV.designMESA))
        minLay1Thk = CDbl(dataDetail.Rows(0).Item(detailLUV.h1))
        minDptSG = CDbl(dataDetail.Rows(0).Item(detailLUV.h1) + dataDetail.Rows(0).Item(detailLUV.h2) + dataDetail.Rows(0).Item(detailLUV.h3) + dataDetail.Rows(0).Item(detailLUV.h4))
        maxSysThk = minSysThk
        maxLay1Thk = minLay1Thk
        maxDptSG = minDptSG
        'global Minimums and Maximums
        For idx = 1 To numPoints - 1
            minSysThk = Math.Min(minSysThk, CDbl(dataDetail.Rows(idx).Item(detailLUV.designMESA)))
            minLay1Thk = Math.Min(minLay1Thk, CDbl(dataDetail.Rows(idx).Item(detailLUV.h1)))
            minDptSG = Math.Min(minDptSG, CDbl(dataDetail.Rows(idx).Item(detailLUV.h1) + dataDetail.Rows(idx).Item(detailLUV.h2) + dataDetail.Rows(idx).Item(detailLUV.h3) + dataDetail.Rows(idx).Item(detailLUV.h4)))
            maxSysThk = Math.Max(maxSysThk, CDbl(dataDetail.Rows(idx).Item(detailLUV.designMESA)))
            maxLay1Thk = Math.Max(maxLay1Thk, CDbl(dataDetail.Rows(idx).Item(detailLUV.h1)))
            maxDptSG = Math.Max(maxDptSG, CDbl(dataDetail.Rows(idx).Item(detailLUV.h1) + dataDetail.Rows(idx).Item(detailLUV.h2) + dataDetail.Rows(idx).Item(detailLUV.h3) + dataDetail.Rows(idx).Item(detailLUV.h4)))
        Next

        ' Only the MESA values are rounded, to 3 decimals. " to max" is added only when max
        ' exceeds min. For example, designMESA values of 100 and 120 give "MESA: 100 to 120",
        ' while equal values give just "MESA: 100".
        tmpMESA = "MESA: " & Math.Round(minSysThk, 3) & (If(maxSysThk > minSysThk, " to " & Math.Round(maxSysThk, 3), ""))
        tmpMESA = tmpMESA & " | Layer 1 Thickness: " & minLay1Thk & (If(maxLay1Thk > minLay1Thk, " to " & maxLay1Thk, ""))
        tmpMESA = tmpMESA & " | Depth to Subgrade: " & minDptSG & (If(maxDptSG > minDptSG, " to " & maxDptSG, ""))
        sbStatus.Items(0).Text = tmpMESA
        Call refreshPanel(True)
        ' Panels 2–7 are hidden and panel 1 is widened to 90% so the summary fills the status bar
        ' in the captured image. DoEvents lets the bar repaint before the capture.
        _sbStatus_Panel2.Visible = False
        _sbStatus_Panel3.Visible = False
        _sbStatus_Panel4.Visible = False
        _sbStatus_Panel5.Visible = False
        _sbStatus_Panel6.Visible = False
        _sbStatus_Panel7.Visible = False
        _sbStatus_Panel1.Width = sbStatus.Width * 0.9
        System.Windows.Forms.Application.DoEvents()

        'Save Section image
        Dim gr As Graphics = Me.CreateGraphics()
        Dim theRect As Rectangle = DisplayRectangle
        Dim ssize As New Size
        ssize = theRect.Size
        ' The image folder sits two directories above inFileBase, as computed by backNDirs, and is
        ' created on first use.
        If Not Directory.Exists(backNDirs(inFileBase, 2) & "zzzSections") Then
            Directory.CreateDirectory(backNDirs(inFileBase, 2) & "zzzSections")
        End If
        ssize.Height = ssize.Height
        Dim mbmp As New Bitmap(ssize.Width, ssize.Height, gr)
        Dim gR2 As Graphics = Graphics.FromImage(mbmp)
        ' The bitmap has the full display size, but the copied block is 24 pixels shorter, so the
        ' bottom strip stays unfilled. CopyFromScreen takes screen coordinates from (0,68), so the
        ' result depends on where the window sits on screen.
        ssize.Height = ssize.Height - 24
        gR2.CopyFromScreen(0, 68, 0, 0, ssize)
        ' No separator is added here between "zzzSections" and the name returned by lastNDirs.
        mbmp.Save(Path.GetFullPath(backNDirs(inFileBase, 2) & "zzzSections" & lastNDirs(inFileBase, 1) & ".png"), System.Drawing.Imaging.ImageFormat.Png)

        _sbStatus_Panel2.Visible = True
        _sbStatus_Panel3.Visible = True
        _sbStatus_Panel4.Visible = True
        _sbStatus_Panel5.Visible = True
        _sbStatus_Panel6.Visible = True
        _sbStatus_Panel7.Visible = True
        ' After the panels are restored, refreshPanel is called with True and then with False.
        refreshPanel(True)
        refreshPanel(False)

        'Save the data if it was changed.
        If runELXD Then
            ' Data is saved only after the image is written: ELXD runs first, then the
            ' spreadsheets are saved as .xls.
            Call ELXD.ELXD(False)
            Call saveExcelFiles("", ".xls", True, True, True)
        End If

        ' End stops the whole application when the close did not come from prev/next or the
        ' schedule, or when no files are listed. With more than one file, the schedule is shown
        ' (unless prev/next was used) and its node for nodeKey is reselected.
        If Not (clickedPrevNext Or clickedSchedule) Or lstFiles.Count = 0 Then
            End
        End If
        If lstFiles.Count > 1 Then
            If Not clickedPrevNext Then
                frmSchedule.Visible = True
                frmSchedule.WindowState = FormWindowState.Maximized
            End If
            If frmSchedule.listSched.Nodes.Count > 0 Then frmSchedule.listSched.SelectedNode = frmSchedule.listSched.Nodes.Item(nodeKey)
        End If

    End Sub
    ''' <summary>
    ''' Closes the data table if it is showing, pauses briefly, captures the mdiMain area from the
    ''' screen, and offers to save it as a BMP. Both the normal path and the error path clear the
    ''' clipboard and call menDisp_Click again.
    ''' </summary>
    Public Sub menExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menExport.Click

        'Close the table
        If menDisp.Checked Then menDisp_Click(menDisp, New System.EventArgs())

        'Wait for a second
        Call Shell.Wait(0.1)

        'Take a screenshot of the main window, as Alt+PrntScn does
        Dim shot As New Bitmap(mdiMain.Width, mdiMain.Height)
        Graphics.FromImage(shot).CopyFromScreen(mdiMain.Location, Point.Empty, shot.Size)
        System.Windows.Forms.Application.DoEvents()

        'Show the cdMain
        With mdiMain.cdMain
            .Title = "Save Picture As... "
            .InitialDirectory = backNDirs(inFileBase, 2)
            .Filter = "Windows Bitmap Files (*.bmp)|*.bmp"
            .FilterIndex = 1
            ' The default name is the text after the last backslash of inFileBase. For example,
            ' "C:\roads\R12" gives "R12.bmp".
            .FileName = Strings.Right(inFileBase, Len(inFileBase) - InStrRev(inFileBase, "\")) & ".bmp"
            On Error GoTo errHandler
            ' Cancelling the dialog also jumps to errHandler, so the "No picture was saved"
            ' message appears on cancel too.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then GoTo errHandler
            ' Relative names are prefixed with currentDir before saving.
            If Not Path.IsPathRooted(.FileName) Then .FileName = currentDir & .FileName
            ' A failing Save is caught by errHandler.
            shot.Save(Path.GetFullPath(.FileName), System.Drawing.Imaging.ImageFormat.Bmp)
        End With
        System.Windows.Forms.Application.DoEvents()
        On Error GoTo 0
        My.Computer.Clipboard.Clear()

        'Refresh the chart
        menDisp_Click(menDisp, New System.EventArgs())

        Exit Sub
errHandler:
        On Error GoTo 0
        MsgBox("An Error has occured. No picture was saved.")
        My.Computer.Clipboard.Clear()

        'Refresh the chart
        menDisp_Click(menDisp, New System.EventArgs())
    End Sub
    Public Sub menFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menFile.Click
        ' ELXD can be run from the File menu only while sections have unsaved modifications.
        menELXD.Enabled = sectionsMod

    End Sub
    Public Sub menHelpProg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menHelpProg.Click
        Dim ppath As String
        ' frmView is shown before the error handler is set, so only failures from the path lookup
        ' and ExecFile lead to the helpfile message.
        frmView.Show()

        On Error GoTo errHandler
        ppath = My.Application.Info.DirectoryPath
        If Strings.Right(ppath, 1) <> "\" Then ppath = ppath & "\"
        Call Shell.ExecFile(ppath & "helpPEGrapher.rtf", AppWinStyle.NormalFocus)
        Exit Sub
errHandler:
        On Error GoTo 0
        MsgBox("The helpfile (helpPEGrapher.rtf) could not be located in the application directory.")
    End Sub
    ''' <summary>
    ''' Closes the moduli plot, marks the configuration changed so the close path saves, reloads
    ''' spreadsheets and settings, syncs the display menu checks, then closes as prev/next and
    ''' reruns the model.
    ''' </summary>
    Public Sub menImportConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menImportConfig.Click
        Dim j As Integer
        Call hideModuli()

        changedConfig = True
        frmSchedule.Hide()
        frmLoading.Show()
        System.Windows.Forms.Application.DoEvents()

        ' load the spreadsheets and settings
        Call frmSchedule.getExcelInfo(False)
        Call importSettings()

        ' noUpdate stays True while the menu checks are changed, then drops back to False.
        noUpdate = True

        For j = 0 To menDisplay.Count - 1
            menDisplay(j).Checked = False
        Next j

        'If the config is custom, check the custom checkbox
        If configMode = 999 Then
            configName = "Custom"
            menCustom.Checked = True
        ElseIf configMode <> -1 Then
            'Otherwise, check the appropriate checkbox. Mode -1, left by the moduli plot, has none;
            ' the road then reopens below in its saved configuration.
            configName = configTypes(configMode)
            menDisplay(configMode).Checked = True
        End If
        noUpdate = False
        clickedPrevNext = True
        Me.Close()
        clickedPrevNext = False
        displaySwitch = False
        Call frmSchedule.runModel()

    End Sub
    ''' <summary>
    ''' Uses a fixed path. If the file is absent, nothing changes.
    ''' </summary>
    Public Sub importSettings()

        ' check to see if file c:\temp\PEGrapher.cfg exists
        Dim fileName As String = "c:/Temp/PEGrapher.cfg"

        If File.Exists(fileName) Then Call modPaveEval.CustomGraph(fileName)
    End Sub
    Public Sub menLabels_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menLabels.Click
        Dim idx As Integer

        ' displayOpt(6) mirrors the check state as 1 or 0, alongside each chart header's
        ' visibility.
        menLabels.Checked = Not menLabels.Checked

        If menLabels.Checked Then
            For idx = 0 To numGraphs - 1
                tcChart(idx).Header.Visible = True
            Next
            displayOpt(6) = 1
        Else
            For idx = 0 To numGraphs - 1
                tcChart(idx).Header.Visible = False
            Next
            displayOpt(6) = 0
        End If
    End Sub
    Public Sub menLane_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _menLane_0.Click, _menLane_1.Click, _menLane_2.Click, _menLane_3.Click, _menLane_4.Click, _menLane_5.Click, _menLane_6.Click, _menLane_7.Click, _menLane_8.Click, _menLane_9.Click, _menLane_10.Click
        ' The index is the third underscore-separated part of the sender's Name. For example,
        ' "_menLane_3" splits into "", "menLane", "3", giving 3.
        Dim intIndex As Short = Val(Split(eventSender.name, "_")(2))

        ' Item 0 means all lanes: specLane becomes "0" and the lane label is hidden.
        If intIndex = 0 Then
            specLane = "0"
        Else
            specLane = menLane(intIndex).Text
        End If
        lblLane.Text = "LANE: " & specLane
        lblLane.Visible = (specLane <> "0")

        ' The redraw follows configMode: the custom graph, the moduli plot, or the display item
        ' indexed by configMode.
        If configMode = 999 Then
            Call refreshCustomGraph()
        ElseIf configMode = -1 Then
            ' The moduli plot (mode -1) is redrawn for the lane.
            Call dispModuli()
        Else
            Call menDisplay_Click(menDisplay.Item(configMode), New System.EventArgs())
        End If
    End Sub
    Public Sub menLockSection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menLockSection.Click

        ' constSect is 1-based, so its row is constSect - 1. The lock flag is toggled and the
        ' sections are redrawn.
        If dataConstruction.Rows(constSect - 1).Item(constLUV.sectionLock) = False Then
            dataConstruction.Rows(constSect - 1).Item(constLUV.sectionLock) = True
        Else
            dataConstruction.Rows(constSect - 1).Item(constLUV.sectionLock) = False
        End If
        Call drawSections()
    End Sub
    Public Sub hideModuli()
        ' Acts only while the plot is shown. configMode is left unchanged, so it can remain -1
        ' after hiding.
        If moduliPlot Then
            moduliPlot = False
            menModuli.Checked = False
            tcPlot.Visible = False
            tcPlot.SendToBack()
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        End If
    End Sub
    Public Sub showModuli()
        Dim idx As Integer

        ' -1 marks moduli mode, and every display and custom check is cleared to match. The plot
        ' spans from top 24 down to the bottom of the last chart.
        configMode = -1
        moduliPlot = True
        For idx = 0 To menDisplay.Count - 1
            menDisplay(idx).Checked = False
        Next idx
        menCustom.Checked = False
        tcPlot.Top = 24
        tcPlot.Left = lblMax(0).Left
        tcPlot.Width = Me.Width - 20
        tcPlot.Height = tcChart(numGraphs - 1).Top + tcChart(numGraphs - 1).Height - tcPlot.Top
        tcPlot.BringToFront()
        tcPlot.Visible = True

        Call dispModuli()

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub
    Public Sub menModuli_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menModuli.Click

        'If we are using Zoom, go back to fit to window to prevent errors.
        If menZoom(4).Checked Then
            menZoom_Click(menZoom(4), New System.EventArgs())
        End If
        'Toggle
        menModuli.Checked = Not menModuli.Checked

        'Check to see if the moduliPlot should be closed.
        If menModuli.Checked Then
            showModuli()
        Else
            hideModuli()
        End If

    End Sub
    ''' <summary>
    ''' Builds the series in a fixed sequence: 0–4 on the left axis, 5–8 on the right, then dotted
    ''' and dash series, and finally a dotted right-axis series. lineSeries always holds the most
    ''' recently created series when each modELPLOT routine is called.
    ''' </summary>
    Public Sub dispModuli()
        Dim idx As Integer
        Dim sIdx As Integer

        Call Common.lanneRio.Colours.setupColours()

        'Setup the Colours we will use
        modDecl.layerColours(0) = vbEWhite
        modDecl.layerColours(1) = vbERed
        modDecl.layerColours(2) = vbEBlue
        modDecl.layerColours(3) = vbEYellow
        modDecl.layerColours(4) = vbEGreen

        tcPlot.RemoveAllSeries()

        With tcPlot
            'COLOURS OF THE FIVE Moduli AND ADD OK
            For idx = 0 To 4 'plot modu Evert to E222
                lineSeries = New Steema.TeeChart.Styles.Line(tcPlot.Chart)
                lineSeries.ColorEach = True 'colors for each line
                lineSeries.LinePen.Width = 2
                lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Left
            Next idx
            For idx = 5 To 8 'plotmoduE
                lineSeries = New Steema.TeeChart.Styles.Line(tcPlot.Chart)
                lineSeries.ColorEach = True 'colors for each line
                lineSeries.LinePen.Width = 2
                lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Right
            Next idx

            'Plot dotted line. WE want to keep a pointer to the series so we can delete it.
            lineSeries = New Steema.TeeChart.Styles.Line(tcPlot.Chart)
            lineSeries.ColorEach = True
            lineSeries.LinePen.Width = 2
            lineSeries.LinePen.Style = System.Drawing.Drawing2D.DashStyle.Dot 'Dotted.
            lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Left

            ' The left axis is logarithmic, from 1 to 10000, over the top 75% of the plot. The
            ' right axis is linear, from 0 to 1000, over the bottom 25%.
            With .Axes.Left
                .StartPosition = 0
                .EndPosition = 75
                .Automatic = False
                .Inverted = False
                .Logarithmic = True
                .Maximum = 10000
                .Minimum = 1
            End With

            With .Axes.Right
                .StartPosition = 75
                .EndPosition = 100
                .Automatic = False
                .Maximum = 1000
                .Minimum = 0
            End With

            'Plot modu data get secnumber from left clic then do it areas[x]
            currSect = 1

            Call modELPLOT.DrawModuli()

            ' If any of series 0–4 goes above 10000 after DrawModuli, the left maximum is raised
            ' to 100000 so the data stays on scale.
            For sIdx = 0 To 4
                If tcPlot.Series(sIdx).YValues.Maximum > 10000 Then tcPlot.Axes.Left.Maximum = 100000
            Next sIdx
            tcPlot.Axes.Bottom.Automatic = False

            lineSeries = New Steema.TeeChart.Styles.Line(tcPlot.Chart)
            lineSeries.ColorEach = True
            lineSeries.LinePen.Style = System.Drawing.Drawing2D.DashStyle.Dot
            lineSeries = New Steema.TeeChart.Styles.Line(tcPlot.Chart)
            lineSeries.ColorEach = True
            lineSeries.LinePen.Style = System.Drawing.Drawing2D.DashStyle.Dot
            lineSeries = New Steema.TeeChart.Styles.Line(tcPlot.Chart)
            lineSeries.ColorEach = True
            lineSeries.LinePen.Style = System.Drawing.Drawing2D.DashStyle.DashDotDot
            Call modELPLOT.DrawTargetE()
            Call modELPLOT.DrawLayers()
            Call modELPLOT.DrawModelSections()

            'Plot corr modu data
            lineSeries = New Steema.TeeChart.Styles.Line(tcPlot.Chart)
            lineSeries.ColorEach = True
            lineSeries.LinePen.Width = 2
            lineSeries.LinePen.Style = System.Drawing.Drawing2D.DashStyle.Dot
            lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Right
            Call modELPLOT.DrawCorr()
        End With

    End Sub
    Public Sub menOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menOpen.Click

        ' The flag is set only for the duration of Me.Close(), so the close path returns instead
        ' of ending the program.
        clickedSchedule = True
        Me.Close()
        clickedSchedule = False
        ' Cancel at the save prompt keeps the road open as it is.
        If dlgError Then
            dlgError = False
            Exit Sub
        End If
        ' With a single road unloadCurrent leaves the schedule hidden; it holds what Browse lists.
        frmSchedule.Visible = True
        Call frmSchedule.butBrowse_Click(Nothing, New System.EventArgs())
    End Sub
    Public Sub menOther_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menOther.Click
        ' noUpdate is set to True before the graphs dialog is shown modally.
        noUpdate = True
        Me.Refresh()
        frmGraphs.ShowDialog()
    End Sub
    Public Sub menOverlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menOverlay.Click
        Dim currValue As String = overlayGraph
        frmOverlay.ShowDialog()
        ' The overlay value before the dialog is compared with the one after. A change switches to
        ' Custom mode 999 and marks sections modified, so the next close prompts to save. Sections
        ' are redrawn and display options saved in every case.
        If CDbl(currValue) <> overlayGraph Then
            sectionsMod = True
            configName = "Custom"
            configMode = 999
        End If
        Call drawSections()
        Call saveDisplayOptions()
    End Sub
    Public Sub menQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menQuit.Click
        Call mdiMain.Close()
    End Sub
    Public Sub menRMB_opt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _menRMB_opt_0.Click, _menRMB_opt_1.Click, _menRMB_opt_2.Click, _menRMB_opt_3.Click, _menRMB_opt_4.Click
        ' The index comes from the sender's Name, as in menLane_Click. Items 1–4 forward to zoom
        ' items 0–3.
        Dim Index As Short = Val(Split(eventSender.name, "_")(2))

        Select Case Index
            Case 0 'view data ... table
                Call ViewData(currChart)
            Case 1
                Call menZoom_Click(menZoom(0), New System.EventArgs())
            Case 2
                Call menZoom_Click(menZoom(1), New System.EventArgs())
            Case 3
                Call menZoom_Click(menZoom(2), New System.EventArgs())
            Case 4
                Call menZoom_Click(menZoom(3), New System.EventArgs())
            Case 5
                Call menZoom_Click(menZoom(4), New System.EventArgs())
            Case 6 'purposefully added 6 and empty
        End Select
    End Sub
    Public Sub menRMBELXD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menRMBELXD.Click

        'If sections were modified, run <ELXD>
        If sectionsMod Then

            Call refreshPanel(False)
            changedConfig = True

            clickedPrevNext = True
            Me.Close()
            clickedPrevNext = False
            System.Windows.Forms.Application.DoEvents()
            ' Cancel at the save prompt keeps the road open as it is.
            If dlgError Then
                dlgError = False
                Exit Sub
            End If

            ' Spreadsheets are reloaded before runModel so the rerun uses the freshly saved data.
            Call frmSchedule.getExcelInfo(False)
            Call frmSchedule.runModel()
        End If

    End Sub
    Public Sub menSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menSchedule.Click
        ' Forwards to the schedule list button handler with the same arguments.
        Call butList_Click(eventSender, eventArgs)
    End Sub
    Public Sub menSec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menSec.Click
        Dim idx As Integer

        menSec.Checked = Not menSec.Checked

        ' Checking redraws the sections. Unchecking clears series 1 on every chart. displayOpt(2)
        ' records the state as 1 or 0.
        If menSec.Checked Then
            Call drawSections()
            displayOpt(2) = 1
        Else
            For idx = 0 To numGraphs - 1
                tcChart(idx).Series(1).Clear()
            Next idx
            displayOpt(2) = 0
        End If

    End Sub
End Class
