' Handles mouse and menu events for a form of stacked charts laid out along a road chainage.
' Hovering over a chart fills a status strip with the ESA, the layer model, the coordinates and
' the station, and draws crosshair bands across every chart. refreshPanel switches between that
' live strip and a strip of command panels, and moving onto the status area switches back and
' clears the bands. Zoom menu items, status panels and the slider all end in zoomGraphs, with a
' window bounded by zoomMin and zoomMax; grid mode switches those bounds from axis values to point
' indices. Section breaks and the test-pit core text are edited as plain text in frmView and then
' written back.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.lanneRio
Imports System.Windows.Forms

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Plot Events"
    ' Displays coordinates of axes when mouse is moved.
    Private Sub tcChart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _tcChart_0.MouseMove, _tcChart_1.MouseMove, _tcChart_2.MouseMove, _tcChart_3.MouseMove, _tcChart_4.MouseMove, _tcChart_5.MouseMove, _tcChart_11.MouseMove, _tcChart_10.MouseMove, _tcChart_9.MouseMove, _tcChart_8.MouseMove, _tcChart_7.MouseMove, _tcChart_6.MouseMove, _tcChart_17.MouseMove, _tcChart_16.MouseMove, _tcChart_15.MouseMove, _tcChart_14.MouseMove, _tcChart_13.MouseMove, _tcChart_12.MouseMove, _tcChart_23.MouseMove, _tcChart_22.MouseMove, _tcChart_21.MouseMove, _tcChart_20.MouseMove, _tcChart_19.MouseMove, _tcChart_18.MouseMove, _tcChart_24.MouseMove, _tcChart_25.MouseMove, _tcChart_26.MouseMove, _tcChart_27.MouseMove, _tcChart_28.MouseMove, _tcChart_29.MouseMove, _tcChart_30.MouseMove, _tcChart_31.MouseMove, _tcChart_32.MouseMove, _tcChart_33.MouseMove, _tcChart_34.MouseMove, _tcChart_35.MouseMove, _tcChart_36.MouseMove
        Dim dummyvar As String
        Dim iChart As Integer
        ' The chart index is the third part of the control name split on underscores:
        ' "_tcChart_12" splits into "", "tcChart" and "12", so the index is 12.
        iChart = Val(Split(sender.name, "_")(2))
        ' A move can still reach a chart that a rebuild has emptied and hidden; it has nothing to read out.
        If tcChart(iChart).Series.Count = 0 Then Exit Sub

        'x- and y-Koordinate auf Bildschirm
        mouseX = e.X
        mouseY = e.Y

        'X-Koordinate in tcChart ermitteln
        chartX = xConvert(mouseX, False, False, Nothing)
        'Y-Koordinate in tcChart ermitteln
        chartY = yConvert(mouseX, mouseY, iChart, False)

        Dim xEnd As Double
        Dim yEnd As Double
        ' Unlike the chartX and chartY calls, these pass True as the last flag; the result is
        ' shown as the station, with dummyvar printed in brackets after it.
        xEnd = xConvert(mouseX, False, True, dummyvar)
        yEnd = yConvert(mouseX, mouseY, iChart, True)


        'Set Toggle Status
        If doingEvents Then
        Else
            doingEvents = True

            'Determine ESA calculation method
            Dim strTraff As String
            ' Codes 0 to 3 in the first general row choose a suffix for the ESA panel, and any
            ' other value leaves the suffix empty; the layer source below works the same way with
            ' codes 0 to 2.
            Select Case dataGeneral.Rows(0).Item("Traffic Source")
                Case 0
                    strTraff = " - Operator Estimates"
                Case 1
                    strTraff = " - Client Supplied AADT"
                Case 2
                    strTraff = " - RAMM Carriageway Table"
                Case 3
                    strTraff = " - Client Supplied Calc Sheet"
                Case Else
                    strTraff = ""
            End Select

            'Determine layer source
            Dim strSource As String
            Select Case dataGeneral.Rows(0).Item("Layer Source")
                Case 0
                    strSource = " - Analyst Inferred"
                Case 1
                    strSource = " - Client Supplied"
                Case 2
                    strSource = " - Test Pit Logs"
                Case Else
                    strSource = ""
            End Select

            Dim currentESA As Double
            currentESA = getESA(xEnd)
            ' The ESA is shown twice: grouped, so 1234567 reads "1,234,567", and in scientific
            ' form, so the same value reads "1.2E+6".
            sbStatus.Items.Item(0).Text = "Lifetime ESA: " + currentESA.ToString("###,###,###,###") + " (" + currentESA.ToString("0.0E+0") + ")" & strTraff
            sbStatus.Items.Item(1).Text = "Model: " & getLayers(ELXD.getCurrRec(chartX)) & strSource

            'Sets the value for the x and y coordinates and fills the corresponding rectangles
            sbStatus.Items.Item(2).Text = "X: " & chartX
            sbStatus.Items.Item(3).Text = "Y: " & chartY

            sbStatus.Items.Item(4).Text = "Station: " & xEnd & " (" & dummyvar & ")"

            ' Charts whose title contains the shear-instability text print the ordinate
            ' zero-padded and grouped, so 1234 reads "000,000,001,234"; other charts use the
            ' default number-to-text conversion.
            If InStr(CType(tcChart.Item(iChart).Header, Steema.TeeChart.Drawing.TextShape).Text, "Components of Shear Instability") > 0 Then
                sbStatus.Items.Item(5).Text = "Ordinate: " & yEnd.ToString("000,000,000,000")
            Else
                sbStatus.Items.Item(5).Text = "Ordinate: " & yEnd
            End If

            'Set Chart Status
            sbStatus.Items.Item(6).Text = CType(tcChart.Item(iChart).Header, Steema.TeeChart.Drawing.TextShape).Text

            ' refreshPanel(True) shows the live strip and resizes its panels, and currChart
            ' records the chart that was last hovered.
            refreshPanel(True)
            currChart = iChart
            If menDisp.Checked Then

                'Remove existing lines and add new ones
                For xhair = 0 To crossHairs.Count - 1
                    crossHairs(xhair).Dispose()
                Next
                crossHairs.Clear()

                'Primary Line
                crossHairs.Add(New Steema.TeeChart.Tools.RectangleTool(tcChart.Item(iChart).Chart))
                crossHairs(0).Left = 0
                crossHairs(0).Width = tcChart.Item(iChart).Width
                crossHairs(0).Top = mouseY - 2
                crossHairs(0).Height = 4
                Dim i As Integer

                'Secondary Lines
                For i = 1 To numGraphs
                    crossHairs.Add(New Steema.TeeChart.Tools.RectangleTool(tcChart.Item(i - 1).Chart))
                    crossHairs(i).Left = mouseX - 2
                    crossHairs(i).Width = 4
                    crossHairs(i).Top = 0
                    crossHairs(i).Height = sender.height
                Next
            End If
            Dim iGraph As Integer
            ' Every chart is refreshed, not only the hovered one, so the vertical bands on the
            ' other charts are drawn too.
            For iGraph = 0 To numGraphs - 1
                tcChart.Item(iGraph).Refresh()
            Next
            doingEvents = False
        End If
    End Sub

    'Set StatusBar visibility
    Sub refreshPanel(ByRef onChart As Boolean)

        Dim i As Integer
        Dim incItem As Double

        If onChart Then
            sbStatusOff.Hide()
            sbStatus.Show()

            ' The live strip has seven panels, three of them double width, so ten units share the
            ' strip width less 20 px, each unit capped at 200. A 1020 px strip gives 100 px units:
            ' 200 px for ESA, model and chart title, 100 px for the rest. At 2500 px the cap keeps
            ' units at 200.
            incItem = Math.Min((sbStatus.Width - 20) / 10, 200)

            For i = 0 To 6
                If i = 0 Or i = 1 Or i = 6 Then
                    sbStatus.Items.Item(i).Width = 2 * incItem
                Else
                    sbStatus.Items.Item(i).Width = incItem
                End If
            Next i
            ' The new widths take effect only once the strip is laid out again.
            sbStatus.PerformLayout()

            Cursor = Cursors.Cross
            Application.DoEvents()
        Else
            ' Leaving the charts zeroes the stored mouse position, restores the default cursor and
            ' removes every crosshair band before the charts are redrawn.
            mouseX = 0
            mouseY = 0
            sbStatus.Hide()
            sbStatusOff.Show()

            ' The command strip gives each of its six panels one seventh of the width less 20 px,
            ' again capped at 200.
            incItem = Math.Min((sbStatusOff.Width - 20) / 7, 200)

            For i = 0 To 5
                sbStatusOff.Items.Item(i).Width = incItem
            Next i

            Application.DoEvents()

            Cursor = Cursors.Default

            'Remove existing lines and add new ones
            For xhair = 0 To crossHairs.Count - 1
                crossHairs(xhair).Dispose()
            Next
            crossHairs.Clear()

            For i = 0 To numGraphs - 1
                tcChart.Item(i).Refresh()
            Next
        End If
    End Sub


    'Handles zooming functions from sbZoom and Zoom Menu
    Sub menZoom_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _menZoom_0.Click, _menZoom_1.Click, _menZoom_2.Click, _menZoom_3.Click, _menZoom_4.Click, _menZoom_5.Click

        ' As with the charts, the menu index comes from the control name, so "_menZoom_3" gives 3.
        ' The status-panel handlers below pass the menu item itself as sender so that this parse
        ' still works.
        Dim index As Short = Val(Split(eventSender.name, "_")(2))
        Dim dummyVar As Double
        Dim dummyVar2 As Double

        'Handle the 'grid' control separately
        If index = 5 Then menZoom(5).Checked = Not menZoom(5).Checked

        'Set grid mode from menZoom(5)
        gridMode = menZoom(5).Checked

        ' In grid mode the zoom limits are the point indices 0 to numPoints-1; otherwise they are
        ' axisMin and axisMax.
        zoomMin = If(gridMode, 0, axisMin)
        zoomMax = If(gridMode, Excel.numPoints - 1, axisMax)

        'Zoom In
        Select Case index
            Case 0
                ' Zooming in keeps the middle half of the window, so 100 to 200 becomes 125 to
                ' 175.
                zoomGraphs(minZ + Math.Round((maxZ - minZ) / 4, 10), maxZ - Math.Round((maxZ - minZ) / 4, 10))

                'Zoom Out
            Case 1
                ' Zooming out widens the window by half its width on each side, clamped to the
                ' limits: 100 to 200 becomes 50 to 250, then is cut to zoomMin and zoomMax.
                zoomGraphs(Math.Max(minZ - Math.Round((maxZ - minZ) / 2, 10), zoomMin), Math.Min(maxZ + Math.Round((maxZ - minZ) / 2, 10), zoomMax))

                'Set Zoom Limits
            Case 2
                ' Once the dialog closes, the graphs are zoomed to minZ and maxZ as they stand at
                ' that point.
                frmZoom.ShowDialog()
                zoomGraphs(minZ, maxZ)

                'Zoom Extents
            Case 3
                zoomGraphs(zoomMin, zoomMax)

            Case 4
                ' This zooms to a window one unit wide starting at the lower limit, which in grid
                ' mode is a single point step.
                zoomGraphs(zoomMin, zoomMin + 1)

            Case 5
                ' For the moduli plot, grid mode rewrites the X values of each series that has
                ' exactly one value per point: to the point index in grid mode, or back to its
                ' location from dataDetail otherwise. Series of any other length are hidden in
                ' grid mode and shown again otherwise.
                If moduliPlot Then
                    ' toggle between section position or distance value
                    Dim i As Integer
                    For i = 0 To tcPlot.SeriesCount - 1
                        If tcPlot.Series(i).XValues.Count = Excel.numPoints Then
                            Dim iPoint As Integer
                            If gridMode Then
                                For iPoint = 0 To Excel.numPoints - 1
                                    'as we need XValues, not arrays, change it by assign value 
                                    tcPlot.Series(i).XValues.Value(iPoint) = iPoint
                                Next
                                dummyVar = 0
                                dummyVar2 = Excel.numPoints - 1

                            Else
                                For iPoint = 0 To Excel.numPoints - 1
                                    'as we need XValues, not arrays, change it by assign value 
                                    tcPlot.Series(i).XValues.Value(iPoint) = dataDetail.Rows(iPoint).Item(detailLUV.location)
                                Next

                                dummyVar = CDbl(dataDetail.Rows(0).Item(detailLUV.location))
                                dummyVar2 = CDbl(dataDetail.Rows(Excel.numPoints - 1).Item(detailLUV.location))

                            End If
                        Else
                            'As we use new series type, we need to use active property
                            tcPlot.Series(i).Active = Not gridMode
                        End If
                    Next i

                    ' dummyVar and dummyVar2 stay 0 when no series had numPoints values, so this
                    ' test then leaves the bottom axis untouched; a span under 0.002 is skipped as
                    ' well.
                    If dummyVar2 - dummyVar >= 0.002 Then
                        Dim iGraph As Integer
                        For iGraph = 0 To numGraphs - 1
                            With tcPlot.Axes.Bottom
                                'reset initial axis
                                .Automatic = False
                                .Minimum = -99999
                                .Maximum = 99999
                                'set new axis
                                .Minimum = Val(CStr(dummyVar))
                                .Maximum = Val(CStr(dummyVar2))
                                .Increment = getInc(Val(CStr(dummyVar)), Val(CStr(dummyVar2)))
                                .Labels.ValueFormat = GetValForm(Val(CStr(dummyVar)), Val(CStr(dummyVar2)))
                            End With
                        Next
                    End If
                Else
                    ' Other plots zoom to the full range of the new mode, and edit mode is
                    ' unchecked and disabled while grid mode is on.
                    dummyVar = zoomMin
                    dummyVar2 = zoomMax
                    zoomGraphs(dummyVar, dummyVar2)

                    menEditMode.Checked = Not gridMode
                    menEditMode.Enabled = Not gridMode
                End If

        End Select

    End Sub
    Private Sub sldZoom_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles sldZoom.Scroll
        ' noUpdate drops scroll events that arrive while a slider-driven zoom is still running.
        If noUpdate Then Exit Sub
        noUpdate = True
        ' The slider position maps linearly onto where the fixed-width window can start, with
        ' Maximum minus LargeChange as the top value reached by scrolling. With Minimum 0, Maximum
        ' 110, LargeChange 10 and NewValue 50, the fraction is 0.5. With zoomMin 0, zoomMax 1000
        ' and widthZ 200, minZ becomes 400 and maxZ 600.
        minZ = zoomMin + (eventArgs.NewValue - sldZoom.Minimum) / (sldZoom.Maximum - sldZoom.LargeChange - sldZoom.Minimum) * (zoomMax - widthZ - zoomMin)
        maxZ = minZ + widthZ
        zoomGraphs(minZ, maxZ)
        noUpdate = False
    End Sub
#End Region

#Region "menEdit"


    Private Sub menEditSections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menEditSections.Click

        Dim i As Integer
        Dim j As Integer
        Dim strOut() As String
        Dim sCollection As List(Of Double)

        frmView.rtbOutput.Text = ""

        ' Each construction row except the last adds its section end, one per line, so the text
        ' lists the inner breaks.
        For i = 0 To Excel.numConstruct - 2
            frmView.rtbOutput.AppendText(Trim(Str(Excel.dataConstruction.Rows(i).Item(constLUV.sectionEnd))) & vbCrLf)
        Next

        ' Escape drops the edit.
        If frmView.ShowDialog() = DialogResult.Abort Then Exit Sub

        ' Lines also splits the LF endings that lines typed under Mono have.
        strOut = frmView.rtbOutput.Lines

        sCollection = New List(Of Double)

        ' Lines that are not numeric, blank ones included, are dropped.
        For i = 0 To strOut.GetUpperBound(0)
            If IsNumeric(strOut(i)) Then
                sCollection.Add(strOut(i))
            End If
        Next

        sCollection.Sort()

        ' Walking down from the end lets RemoveAt run without skipping any entries. After the
        ' sort, equal values sit next to each other, so one pass drops duplicates as well as
        ' breaks before the start chainage or after the end chainage.
        For i = sCollection.Count - 1 To 0 Step -1
            If i > 0 AndAlso sCollection.Item(i) = sCollection.Item(i - 1) Then
                sCollection.RemoveAt(i)
            ElseIf sCollection.Item(i) < Excel.dataGeneral.Rows(0).Item("Start Chainage (m)") Then
                sCollection.RemoveAt(i)

            ElseIf sCollection.Item(i) > Excel.dataGeneral.Rows(0).Item("End Chainage (m)") Then
                sCollection.RemoveAt(i)
            End If
        Next i

        ' Sorted break i is compared with the start of construction row j, which begins at row 1.
        ' An equal value leaves the section as it is; a break not found there is inserted.
        j = 1

        For i = 0 To sCollection.Count - 1
            ' j is not advanced inside this loop, so it relies on deleteSect removing row j and
            ' the next row moving into its place; each existing break below the wanted one is
            ' deleted. For example, with row starts 100, 200 and 300 and breaks 100 and 250: 100
            ' matches row 1, then 200 is deleted, and 250, being below 300, is inserted.
            Do While j < Excel.numConstruct AndAlso sCollection.Item(i) > Excel.dataConstruction.Rows(j).Item(constLUV.sectionStart)
                sectionsMod = True

                ELXD.deleteSect(j)
            Loop
            If j = Excel.numConstruct OrElse sCollection.Item(i) < Excel.dataConstruction.Rows(j).Item(constLUV.sectionStart) Then

                sectionsMod = True

                ' insertSect is given no station argument here; Excel.currStat is set to the new
                ' break before the call.
                Excel.currStat = sCollection.Item(i)
                ELXD.insertSect(-1, False, "", Nothing, Nothing)
            End If
            j = j + 1
        Next i
        ' Breaks after the last listed one are deleted.
        Do While j < Excel.numConstruct
            sectionsMod = True
            ELXD.deleteSect(j)
        Loop

        ' This handler only ever sets sectionsMod and never clears it. When it is set, locked
        ' sections are checked, the sections are redrawn and the files are saved.
        If sectionsMod Then
            ELXD.checkLockedSections()
            drawSections()
            Excel.saveExcelFiles("", ".xls", False, True, False)
        End If
    End Sub

    Private Sub menEditTestPits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menEditTestPits.Click

        ' The test-pit text lives in a file named after the input base plus "_TPCores.txt"; if the
        ' file is missing, the view opens empty.
        viewFilename = Excel.inFileBase & "_TPCores.txt"
        frmView.rtbOutput.Text = If(File.Exists(viewFilename), File.ReadAllText(viewFilename), "")
        ' What is left in the view is saved back, unless Escape drops it.
        If frmView.ShowDialog() <> DialogResult.Abort Then File.WriteAllText(viewFilename, frmView.rtbOutput.Text)
        drawSections()

        viewFilename = ""

    End Sub

    ''' <summary>
    ''' The three Modify items act as a group: each handler checks its own item and unchecks the
    ''' other two.
    ''' </summary>
    Private Sub menModifySections_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menModifySections.Click

        menModifySections.Checked = True
        menModifyCoring.Checked = False
        menModifyTestPits.Checked = False


    End Sub


    Private Sub menModifyCoring_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menModifyCoring.Click

        menModifySections.Checked = False
        menModifyCoring.Checked = True
        menModifyTestPits.Checked = False

    End Sub


    Private Sub menModifyTestPits_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menModifyTestPits.Click

        menModifySections.Checked = False
        menModifyCoring.Checked = False
        menModifyTestPits.Checked = True

    End Sub


#End Region

#Region "menConfigure"

    Private Sub menUseConfigAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menUseConfigAll.Click
        applyNetwork(False)
    End Sub


    Private Sub menUseConfigSame_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menUseConfigSame.Click
        applyNetwork(True)
    End Sub
#End Region

#Region "tcPlot Events"

    Private Sub tcPlot_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcPlot.MouseMove

    End Sub

#End Region

#Region "Modify Events"

    Private Sub tsmSections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSections.Click
        ' Besides checking the matching Modify menu item, each toolbar item copies its own text
        ' into cbModify.
        cbModify.Text = tsmSections.Text

        menModifySections.Checked = True
        menModifyCoring.Checked = False
        menModifyTestPits.Checked = False


    End Sub

    Private Sub tsmCoring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCoring.Click
        cbModify.Text = tsmCoring.Text

        menModifySections.Checked = False
        menModifyCoring.Checked = True
        menModifyTestPits.Checked = False


    End Sub

    Private Sub tsmTestpits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmTestpits.Click
        cbModify.Text = tsmTestpits.Text

        menModifySections.Checked = False
        menModifyCoring.Checked = False
        menModifyTestPits.Checked = True

    End Sub
#End Region

#Region "Panels"
#Region "Status Panel Events"
    ' NOTE: These events need to be coded this way in order to recieve MouseMove events on the status bar
    Private Sub sbStatus_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sbStatus.MouseMove
        ' Moving onto the status bar, or onto its group box below, switches back to the command
        ' strip and clears the crosshair bands.
        refreshPanel(False)
    End Sub

#End Region
#Region "StatusOff Panel Events"

    Private Sub _sbStatusOff_Panel1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbStatusOff_Panel1.Click
        ' Each command panel forwards to its menu handler and passes the menu item as sender.
        menExcel_Click(menExcel, e)
    End Sub


    Private Sub _sbStatusOff_Panel2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbStatusOff_Panel2.Click
        menTXT_Click(menTXT, e)
    End Sub


    Private Sub _sbStatusOff_Panel3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbStatusOff_Panel3.Click
        menSnap_Click(menSnap, e)
    End Sub


    Private Sub _sbStatusOff_Panel4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbStatusOff_Panel4.Click
        menConvert_Click(menConvert, e)
    End Sub


    Private Sub _sbStatusOff_Panel5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbStatusOff_Panel5.Click
        menToggle_Click(menToggle, e)
    End Sub


    'Zoom Out Panel
    Private Sub _sbZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbZoomOut.Click
        ' Passing _menZoom_1 as sender makes menZoom_Click read index 1 from the name and zoom
        ' out; the two panels below pass items 0 and 3 in the same way.
        menZoom_Click(_menZoom_1, e)
    End Sub


    'Zoom In Panel
    Private Sub _sbZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbZoomIn.Click
        menZoom_Click(_menZoom_0, e)
    End Sub


    'Zoom Extents Panel
    Private Sub _sbZoomExtents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbZoomExtents.Click
        menZoom_Click(_menZoom_3, e)
    End Sub


    Private Sub _sbStatusOffEditMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _sbStatusOffEditMode.Click
        menEditMode_Click(menEditMode, New EventArgs())
    End Sub


#End Region
    Private Sub gbStatus_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gbStatus.MouseMove
        refreshPanel(False)
    End Sub

#End Region

#Region "Font Manipulation"
    Private Sub IncreaseFontSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseFontSizeToolStripMenuItem.Click
        changeFontSize(1)
    End Sub

    Private Sub DecreaseFontSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreaseFontSizeToolStripMenuItem.Click
        changeFontSize(-1)
    End Sub

    Public Sub changeFontSize(ByVal t)
        Dim iGraph As Integer
        For iGraph = 0 To numGraphs - 1
            ' Each step changes every chart title font by two points, so a t of 1 or -1 adds or
            ' removes 2 points.
            tcChart.Item(iGraph).Header.Font.Size += t * 2
        Next iGraph
    End Sub
#End Region

End Class
