' Handles the form's menu actions for switching display configurations, choosing testpit sites,
' toggling midpoint snap and background colour, and holds the shared zoomGraphs routine that sets
' the bottom axis of every chart. menDisplay_Click rebuilds the display and then calls zoomGraphs
' with the full axis range, so a configuration change ends fully zoomed out. The testpit handler
' scores each data point from the detail table, picks the best sites spaced apart along the
' chainage, writes them to a _TPCores.txt file beside the input and redraws the sections. noUpdate
' is shared state: zoomGraphs sets it while moving the slider, and menDisplay_Click returns at
' once while it is set.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.lanneRio
Imports T_Tee = Steema.TeeChart

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub menDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _menDisplay_0.Click, _menDisplay_1.Click, _menDisplay_3.Click, _menDisplay_4.Click, _menDisplay_5.Click, _menDisplay_6.Click, _menDisplay_7.Click, _menDisplay_8.Click, _menDisplay_9.Click, _menDisplay_10.Click
        ' The menu index is the third "_"-separated part of the sender's name, so "_menDisplay_3"
        ' gives 3; this index picks the entry in configTypes and the menu item to check.
        Dim nIndex As Short = CShort(Val(Split(eventSender.name, "_")(2)))
        Dim mapMode As String
        Dim graph, i As Integer

        If noUpdate Then Exit Sub

        hideModuli()

        mapMode = lanneRio.ELXD.overlayGraph

        For graph = 0 To menDisplay.Count - 1
            menDisplay.Item(graph).Checked = False
        Next graph

        menCustom.Checked = False

        ' Index 999 selects the custom configuration instead of an entry in configTypes.
        If nIndex = 999 Then
            configName = "Custom"
            menCustom.Checked = True
        Else
            configName = configTypes(nIndex)
            menDisplay.Item(nIndex).Checked = True
        End If

        configMode = nIndex

        RunChoice()

        saveDisplayOptions()

        ' Every chart slot from 0 to 36 is emptied and hidden before the new configuration is
        ' applied, so no series from the old layout is left behind.
        displaySwitch = False

        ' Erase display
        For graph = 0 To 36
            tcChart(graph).RemoveAllSeries()
            tcChart(graph).Visible = False
            lblMin(graph).Visible = False
            lblMax(graph).Visible = False
        Next graph

        frmSchedule.loadOptions()

        ' updateGraphs stays False while the display is rebuilt and is set back to True only after
        ' zooming and adjusting are done.
        updateGraphs = False

        AutoOpen(False)
        applyDisplayOptions()

        ' changedConfig records whether the new configuration changed the overlay column, compared
        ' with the value saved before RunChoice ran.
        changedConfig = mapMode <> lanneRio.ELXD.overlayGraph

        ' Keeps only the file name after the last backslash of inFileBase and appends
        ' "_Detail.xls".
        roadFile = Strings.Right(lanneRio.Excel.inFileBase, Len(lanneRio.Excel.inFileBase) - InStrRev(lanneRio.Excel.inFileBase, "\")) & "_Detail.xls"

        zoomGraphs(axisMin, axisMax)
        adjustGraphs()

        updateGraphs = True
    End Sub

    Public Sub menTestpits_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menTestpits.Click
        Dim numTP As Short
        Dim numGraphsOff As Boolean
        Dim posTP As Double
        Dim corScore As Double
        Dim tStr As String
        Dim cntTP, compPoint As Integer
        Dim tempArray(,) As Object
        Dim tempScore(,) As Object
        Dim tempVals() As Object
        Dim k, graph, i, prevPt, nextPt As Integer
        Dim prevScore, nextScore, depScore As Double

        ' The reply is clamped to the range -1 to numPoints, so -5 becomes -1 and 10000 with 500
        ' points becomes 500; Val turns an empty or non-numeric reply into 0, which takes the
        ' clearing branch below.
        numTP = Int(Math.Max(Math.Min(Val(InputBox("How many testpits do you want? (Enter -1 for Maximum)", , , (-1), (-1))), (lanneRio.Excel.numPoints)), (-1)))
        ' Zero testpits deletes any saved _TPCores.txt, empties corTP and redraws, so the sections
        ' show no testpits.
        If numTP = 0 Then
            If System.IO.File.Exists(lanneRio.Excel.inFileBase & "_TPCores.txt") Then System.IO.File.Delete(lanneRio.Excel.inFileBase & "_TPCores.txt")
            Array.Clear(corTP, 0, corTP.Length)
            drawSections()

            Exit Sub
        End If
        ' Columns of tempArray are 0 location, 1 lane, 2 overlay value, 3 and 4 the lowest and
        ' highest value over the selected overlay graphs (starting at 999 and 0), 5 a CBR term, 6
        ' a neighbour ratio and 7 the final score.
        ReDim tempArray(lanneRio.Excel.numPoints + 1, 7)
        ReDim tempScore(1000, 2)
        ReDim tempVals(3)
        For lanneRio.Excel.currRec = 0 To lanneRio.Excel.numPoints - 1
            tempArray(lanneRio.Excel.currRec, 0) = lanneRio.Excel.dataDetail.Rows(lanneRio.Excel.currRec).Item(lanneRio.Excel_LUV.detailLUV.location)
            tempArray(lanneRio.Excel.currRec, 1) = lanneRio.Excel.dataDetail.Rows(lanneRio.Excel.currRec).Item(lanneRio.Excel_LUV.detailLUV.lane)
            tempArray(lanneRio.Excel.currRec, 2) = lanneRio.Excel.dataDetail.Rows(lanneRio.Excel.currRec).Item(lanneRio.ELXD.overlayGraph)
            tempArray(lanneRio.Excel.currRec, 3) = 999
            tempArray(lanneRio.Excel.currRec, 4) = 0
            For graph = 1 To numGraphs
                If graphSel(graph) >= lanneRio.Excel_LUV.detailLUV.overlayGranularGMP And graphSel(graph) <= lanneRio.Excel_LUV.detailLUV.overlayACAASHTO Then
                    tempArray(lanneRio.Excel.currRec, 3) = Math.Min(tempArray(lanneRio.Excel.currRec, 3), lanneRio.Excel.dataDetail.Rows(lanneRio.Excel.currRec).Item(graphSel(graph)))

                    tempArray(lanneRio.Excel.currRec, 4) = Math.Max(tempArray(lanneRio.Excel.currRec, 4), lanneRio.Excel.dataDetail.Rows(lanneRio.Excel.currRec).Item(graphSel(graph)))
                End If
            Next graph

            On Error GoTo 0
            ' The CBR term is (40 - CBR) * 8, so a CBR of 15 gives 200, and a CBR above 40 gives a
            ' negative term.
            tempArray(lanneRio.Excel.currRec, 5) = (40 - lanneRio.Excel.dataDetail.Rows(lanneRio.Excel.currRec).Item(lanneRio.Excel_LUV.detailLUV.CBR)) * 8
        Next
        ' The points are rows 0 to numPoints - 1.
        arraySort2D(tempArray, 1, False, False, 0, lanneRio.Excel.numPoints - 1)
        For i = 0 To lanneRio.Excel.numPoints - 1
            ' The first and last points have one neighbour, which stands on both sides.
            prevPt = If(i = 0, i + 1, i - 1)
            nextPt = If(i = lanneRio.Excel.numPoints - 1, i - 1, i + 1)
            prevScore = Val(tempArray(prevPt, 2))
            depScore = Val(tempArray(i, 2))
            nextScore = Val(tempArray(nextPt, 2))

            If depScore > 0 Then
                If tempArray(prevPt, 1) = tempArray(i, 1) And tempArray(i, 1) = tempArray(nextPt, 1) Then
                    ' The neighbour ratio is set only when all three points share a lane: previous
                    ' 120, next 90 and own 100 give 120 * 90 / 100 = 108.
                    tempArray(i, 6) = System.Math.Round(prevScore * nextScore / depScore, 0)
                Else
                    tempArray(i, 6) = 0
                End If

                ' Score example: overlay 100, min 80, max 120, CBR term 200 gives 0.4 * 100 + 0.1
                ' * 40 + 0.5 * 200 = 144; points with no positive overlay score 0.
                tempArray(i, 7) = 0.4 * Val(tempArray(i, 2)) + 0.1 * System.Math.Abs(tempArray(i, 4) - tempArray(i, 3)) + 0.5 * tempArray(i, 5)
            Else
                tempArray(i, 6) = 0
                tempArray(i, 7) = 0
            End If
        Next i
        arraySort2D(tempArray, 2, False, True, 0, lanneRio.Excel.numPoints)
        arraySort2D(tempArray, 7, False, True, 0, lanneRio.Excel.numPoints)
        If numTP > 0 Then
            ' corScore is the least spacing allowed between chosen sites: a 1000 m section with 10
            ' testpits gives 1000 / 25 = 40 m, and the maximum request with 500 points gives 1000
            ' / 200 = 5 m.
            corScore = (lanneRio.Excel.dataGeneral.Rows(0).Item("End Chainage (m)") - lanneRio.Excel.dataGeneral.Rows(0).Item("Start Chainage (m)")) / (numTP * 2.5)
        Else
            corScore = (lanneRio.Excel.dataGeneral.Rows(0).Item("End Chainage (m)") - lanneRio.Excel.dataGeneral.Rows(0).Item("Start Chainage (m)")) / (lanneRio.Excel.numPoints / 2.5)
        End If

        Array.Clear(corTP, 0, corTP.Length)
        cntTP = 0

        For i = 0 To lanneRio.Excel.numPoints - 1
            ' Rows are taken in their sorted order and the search stops at the first zero-scored
            ' row.
            If tempArray(i, 7) = 0 Then Exit For
            posTP = tempArray(i, 0)

            numGraphsOff = False

            For compPoint = 1 To cntTP
                ' A candidate closer than corScore to any site already chosen is rejected.
                If System.Math.Abs(corTP(compPoint, 1) - posTP) < corScore Then numGraphsOff = True
            Next compPoint

            If numGraphsOff = False Then
                cntTP = cntTP + 1
                ' Row 0, column 0 of corTP holds the count of sites; rows 1 to that count hold
                ' position in column 1, the constant 2 in column 2 and lane in column 3.
                corTP(0, 0) = cntTP
                corTP(cntTP, 1) = posTP
                corTP(cntTP, 2) = 2
                corTP(cntTP, 3) = tempArray(i, 1)
            End If

            If numTP > 0 And cntTP = numTP Then Exit For
        Next i

        If numTP > 0 And cntTP <> numTP Then
            MsgBox("You requested " & CStr(numTP) & " testpits but only " & CStr(cntTP) & " site" & IIf(cntTP = 1, "", "s") & " were considered suitable.")
        End If

        ' Chosen sites are ordered by position before they are written.
        arraySort2D(corTP, 1, False, False, 0, corTP(0, 0))

        FileOpen(1, lanneRio.Excel.inFileBase & "_TPCores.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        For k = 1 To corTP(0, 0)
            ' Each output line reads "2,position,lane", taken from columns 2, 1 and 3 of corTP.
            tStr = corTP(k, 2) & "," & corTP(k, 1) & "," & corTP(k, 3)
            PrintLine(1, New Object() {tStr})
        Next k

        FileClose(1)

        drawSections()

    End Sub

    Private Sub menSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSnap.Click

        ' Toggling the check also updates the status panel text to match.
        menSnap.Checked = Not menSnap.Checked

        _sbStatusOff_Panel3.Text = "Midpoint Snap " & If(menSnap.Checked, "ENABLED", "DISABLED")

    End Sub

    Public Sub menToggle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menToggle.Click
        Dim graph, i As Integer

        ' The menu text stands as the state: it always names the scheme the next click will apply,
        ' so it must match one of these two strings exactly.
        If menToggle.Text = "Set &Background to White" Then
            Me.BackColor = System.Drawing.Color.White

            lblTitle.ForeColor = System.Drawing.Color.Blue

            For graph = 0 To numGraphs - 1
                lblMin(graph).ForeColor = System.Drawing.Color.Black
                lblMax(graph).ForeColor = System.Drawing.Color.Black

                tcChart(graph).Header.Font.Color = System.Drawing.Color.Black

                tcChart(graph).Panel.Color = System.Drawing.Color.White

                For i = 0 To tcChart(graph).Series(1).XValues.Count - 1
                    ' Yellow points in series 1 become white on the white background, and the
                    ' black branch turns them back to yellow.
                    If tcChart(graph).Series(1).Item(i).Color = Colours.getColour(Colours.vbEYellow) Then tcChart(graph).Series(1).Item(i).Color = System.Drawing.Color.White
                Next i
            Next graph

            ' Only the last chart's bottom axis labels are recoloured.
            tcChart(numGraphs - 1).Axes.Bottom.Labels.Font.Color = Colours.getColour(Colours.vbEBlack)

            menToggle.Text = "Set &Background to Black"
            _sbStatusOff_Panel5.Text = "Background Colour: White"

            displayOpt(5) = 1

        ElseIf menToggle.Text = "Set &Background to Black" Then
            Me.BackColor = System.Drawing.Color.Black

            lblTitle.ForeColor = System.Drawing.Color.Yellow

            For graph = 0 To numGraphs - 1
                lblMin(graph).ForeColor = System.Drawing.Color.White
                lblMax(graph).ForeColor = System.Drawing.Color.White

                tcChart(graph).Header.Font.Color = System.Drawing.Color.White

                tcChart(graph).Panel.Color = System.Drawing.Color.Black

                For i = 0 To tcChart(graph).Series(1).XValues.Count - 1
                    If tcChart(graph).Series(1).Item(i).Color = System.Drawing.Color.White Then tcChart(graph).Series(1).Item(i).Color = Colours.getColour(Colours.vbEYellow)
                Next i
            Next graph

            tcChart(numGraphs - 1).Axes.Bottom.Labels.Font.Color = System.Drawing.Color.White

            menToggle.Text = "Set &Background to White"
            _sbStatusOff_Panel5.Text = "Background Colour: Black"

            displayOpt(5) = 0
        End If

        ' negativeDisplay is True when the background is white, since displayOpt(5) is 1 only
        ' then.
        negativeDisplay = (displayOpt(5) = 1)
    End Sub

    ''' <summary>
    ''' A string with a dot is rounded to one decimal, so "12.345" gives "12.3"; without a dot ".0"
    ''' is appended, so "7" gives "7.0"; a dotted value that rounds to a whole number, such as
    ''' "3.04", comes back as "3". Trim strips the leading space Str adds.
    ''' </summary>
    Public Function sigFig(ByRef tStr As String) As Object
        Dim sigPos As Short

        sigPos = InStr(tStr, ".")

        If sigPos > 0 Then
            sigFig = Trim(Str(Math.Round(Val(tStr), 1)))
        Else
            sigFig = Trim(Str(Val(tStr))) & ".0"
        End If
    End Function

    Public Sub zoomGraphs(ByRef newMinZ As Double, ByRef newMaxZ As Double)
        Dim zoomLevel As Double
        Dim numSeries, graph, i, numPts As Integer
        Dim tAxis As T_Tee.Axis

        ' Parameters are ByRef, so clamping to axisMin and axisMax also changes the caller's
        ' variables.
        If newMinZ < axisMin Then newMinZ = axisMin
        If newMaxZ > axisMax Then newMaxZ = axisMax

        widthZ = newMaxZ - newMinZ

        zoomMin = If(gridMode = True, 0, axisMin)
        zoomMax = If(gridMode = True, lanneRio.Excel.numPoints - 1, axisMax)

        ' zoomLevel is the fraction of the full range on view: axis 0 to 2000 with view 500 to
        ' 1000 gives 0.25, shown as "25.0%" and, further down, "4x Zoom".
        zoomLevel = Math.Round((newMaxZ - newMinZ) / (zoomMax - zoomMin), 3)

        _sbZoom.Text = zoomLevel.ToString("0.0%")

        ' In grid mode series 0 is plotted against point index and all other series are hidden.
        If gridMode = True Then
            For graph = 0 To numGraphs - 1

                For i = 1 To tcChart(graph).SeriesCount - 1
                    tcChart(graph).Series(i).Active = False
                Next i

                For i = 0 To tcChart(graph).Series(0).XValues.Count - 1
                    tcChart(graph).Series(0).XValues.Value(i) = i
                Next i
            Next graph
        Else
            For graph = 0 To numGraphs - 1
                If tcChart(graph).Series(0).XValues.Count = lanneRio.Excel.numPoints Then
                    For i = 0 To lanneRio.Excel.numPoints - 1
                        tcChart(graph).Series(0).XValues.Value(i) = lanneRio.Excel.dataDetail.Rows(i).Item(lanneRio.Excel_LUV.detailLUV.location)
                    Next i
                ElseIf tcChart(graph).Series(0).XValues.Count = lanneRio.Excel.numPoints + 1 Then
                    tcChart(graph).Series(0).XValues.Value(0) = axisMin
                    For i = 1 To lanneRio.Excel.numPoints - 1
                        tcChart(graph).Series(0).XValues.Value(i) = (lanneRio.Excel.dataDetail.Rows(i - 1).Item(lanneRio.Excel_LUV.detailLUV.location) + lanneRio.Excel.dataDetail.Rows(i).Item(lanneRio.Excel_LUV.detailLUV.location)) / 2
                    Next i
                    tcChart(graph).Series(0).XValues.Value(lanneRio.Excel.numPoints) = axisMax
                End If

                For i = 1 To tcChart(graph).SeriesCount - 1
                    tcChart(graph).Series(i).Active = True
                Next i
            Next graph
        End If

        ' Ranges narrower than 0.002 leave the axes, slider, minZ and maxZ as they were, though
        ' widthZ was already set above.
        If newMaxZ - newMinZ < 0.002 Then Exit Sub

        For graph = 0 To numGraphs - 1
            tAxis = tcChart(graph).Axes.Bottom
            tAxis.Automatic = False

            ' The axis is widened first so the new minimum is never set above the old maximum
            ' while the two are assigned one at a time.
            tAxis.Minimum = -99999
            tAxis.Maximum = 99999

            tAxis.Minimum = Val(CStr(newMinZ))
            tAxis.Maximum = Val(CStr(newMaxZ))

            tAxis.Increment = getInc(Val(CStr(newMinZ)), Val(CStr(newMaxZ)))
            tAxis.Labels.ValueFormat = GetValForm(Val(CStr(newMinZ)), Val(CStr(newMaxZ)))

            tAxis = Nothing

            tcChart(graph).Refresh()
        Next graph

        lblGrid.Visible = gridMode

        lblZoom.Text = CStr(Math.Round(1 / zoomLevel, 1)) & "x Zoom"

        ' The zoom label and slider show only when the view is narrower than the full range.
        lblZoom.Visible = Not (zoomMin >= newMinZ And zoomMax <= newMaxZ)
        sldZoom.Visible = lblZoom.Visible

        If sldZoom.Visible = True Then
            ' noUpdate is set so that handlers testing it, such as menDisplay_Click, ignore the
            ' slider moves made here.
            noUpdate = True
            sldZoom.LargeChange = CInt(Math.Round((sldZoom.Maximum - sldZoom.Minimum) * zoomLevel, 0))
            sldZoom.SmallChange = CInt(Math.Round(sldZoom.LargeChange / 5, 0))
            ' The slider value places the view's start: with range 0 to 2000, view 500 to 1000 and
            ' a slider of 0 to 100, LargeChange is 25, SmallChange 5 and Value 500 / 1500 * 75 =
            ' 25.
            sldZoom.Value = CInt((newMinZ - zoomMin) / (zoomMax - (zoomMax - zoomMin) * zoomLevel - zoomMin) * (sldZoom.Maximum - sldZoom.LargeChange))
            noUpdate = False
        End If

        ' minZ, maxZ and widthZ hold the range now shown and are updated only when the axes were
        ' actually changed.
        minZ = newMinZ
        maxZ = newMaxZ
        widthZ = maxZ - minZ
    End Sub
End Class
