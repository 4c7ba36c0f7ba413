' Draws the pavement analysis chart on frmMain.tcPlot from the shared dataModel (one row per
' section), dataDetail (one row per test point) and dataDev tables. Each routine owns fixed series
' indexes: 0–4 and 9 for moduli, 5–8 for layer depths, 10–12 for target lines, 13 for section
' boundaries and 14 for fit quality. Each routine clears its own series before adding points, so
' one layer of the chart can be redrawn without touching the others. DrawTargetE and DrawLayers
' read the bottom axis range, so their output depends on the range the chart has when they run.
' Loop bounds come from the shared counts numSects and numPoints.
Imports Common.lanneRio.Excel
Imports Common.lanneRio.Excel_LUV
Imports Common.lanneRio.Colours

Module modELPLOT
    ''' <summary>
    ''' Rebuilds the target lines. Series 10 and 11 become flat lines at 1000 and 50, and series 12
    ''' becomes a stepped line whose level changes per section.
    ''' </summary>
    Public Sub DrawTargetE()
        Dim lowR As Steema.TeeChart.Axis
        Dim i As Integer
        Dim ditch As Double
        Dim pixel As Double

        For i = 10 To 12
            frmMain.tcPlot.Series(i).Clear()
        Next i

        lowR = frmMain.tcPlot.Axes.Bottom
        ' The lines overrun each axis end by a tenth of the range. For example, an axis from 0 to
        ' 1000 gives pixel = 100, so the lines run from -100 to 1100 and never stop short of the
        ' plot edge.
        pixel = (lowR.Maximum - lowR.Minimum) / 10

        frmMain.tcPlot.Series(10).Add(lowR.Minimum - pixel, 1000, "", getColour(vbEDGray))
        frmMain.tcPlot.Series(10).Add(lowR.Maximum + pixel, 1000, "", getColour(vbEDGray))
        frmMain.tcPlot.Series(11).Add(lowR.Minimum - pixel, 50, "", getColour(vbEDGray))
        frmMain.tcPlot.Series(11).Add(lowR.Maximum + pixel, 50, "", getColour(vbEDGray))

        ' Sections whose surface type is AC or OG step to 2000, and every other section steps to
        ' 500.
        For i = 1 To numSects
            Select Case dataModel.Rows(i - 1).Item(modelLUV.SurfaceType)
                Case "AC", "OG"
                    ditch = 2000
                Case Else
                    ditch = 500
            End Select

            ' Only the first section starts beyond the axis minimum, and only the last ends beyond
            ' the axis maximum. Inner sections are pulled 0.001 inside their start and end, so two
            ' sections that meet at one location get distinct x values and the step between them
            ' draws as a near-vertical jump.
            If i = 1 Then
                frmMain.tcPlot.Series(12).Add(lowR.Minimum - pixel, ditch, "", getColour(vbELRed))
            Else
                frmMain.tcPlot.Series(12).Add(dataModel.Rows(i - 1)(modelLUV.ModelStart) + 0.001, ditch, "", getColour(vbELRed))
            End If

            If i = numSects Then
                frmMain.tcPlot.Series(12).Add(lowR.Maximum + pixel, ditch, "", getColour(vbELRed))
            Else
                frmMain.tcPlot.Series(12).Add(dataModel.Rows(i - 1)(modelLUV.ModelEnd) - 0.001, ditch, "", getColour(vbELRed))

            End If
        Next i
        lowR = Nothing
    End Sub


    ''' <summary>
    ''' Plots the per-point bowl fit as coloured points on series 14, labelled with each point's
    ''' location. Nothing is drawn when there are no sections.
    ''' </summary>
    Public Sub DrawCorr()
        Dim Yval As Double
        Dim dColour As Integer

        frmMain.tcPlot.Series(14).Clear()

        If numSects = 0 Then Exit Sub

        For currRec = 0 To numPoints - 1
            ' The fit is scaled by 1000 before colouring. For example, a fit of 0.97 gives 970,
            ' which is green. A fit of 0.9 gives 900, which is orange. A fit of 0.85 gives exactly
            ' 850, which falls through to red.
            Yval = dataDev.Rows(currRec)(devLUV.bowlFit) * 1000
            If Not IsNothing(Yval) Then
                If Yval > 950 Then
                    dColour = vbEGreen
                ElseIf Yval > 850 Then
                    dColour = vbEOrange
                Else : dColour = vbERed
                End If
                frmMain.tcPlot.Series(14).Add(dataDetail.Rows(currRec)(detailLUV.location), Yval, dataDetail.Rows(currRec)(detailLUV.location), getColour(dColour))
            End If
        Next currRec

    End Sub

    ''' <summary>
    ''' Marks each internal section boundary with a dotted vertical line, using the yellow colour
    ''' per point.
    ''' </summary>
    Public Sub DrawModelSections()
        Dim i As Integer

        ' Series 13 is reused when the chart already has it. Otherwise a new line series is
        ' created on the chart.
        If frmMain.tcPlot.SeriesCount > 13 Then
            lineSeries = frmMain.tcPlot.Series(13)
            lineSeries.Clear()
        Else
            lineSeries = New Steema.TeeChart.Styles.Line(frmMain.tcPlot.Chart)
            lineSeries.ColorEach = True
            lineSeries.LinePen.Style = Drawing2D.DashStyle.Dot

        End If
        ' Boundaries start at the second section because the first section's start is not an
        ' internal boundary. Each boundary adds three points (up to 20000 and back down to 0.01),
        ' so the single continuous line returns to the baseline before moving to the next
        ' boundary.
        For i = 1 To numSects - 1
            lineSeries.Add(dataModel.Rows(i)(modelLUV.ModelStart), 0.01, "", getColour(vbEYellow))
            lineSeries.Add(dataModel.Rows(i)(modelLUV.ModelStart), 20000, "", getColour(vbEYellow))
            lineSeries.Add(dataModel.Rows(i)(modelLUV.ModelStart), 0.01, "", getColour(vbEYellow))
        Next i
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Draws the layer depths as stepped lines on series 5–8. Each test point's depths are held
    ''' flat across the span that belongs to that point.
    ''' </summary>
    Public Sub DrawLayers()
        Dim i, j As Integer
        Dim xPix, hold, curr As Double

        For i = 5 To 8
            frmMain.tcPlot.Series(i).Clear()
        Next i

        ' hold carries the right edge of the previous point's span into the next point. The first
        ' span therefore starts at the first point's own location.
        hold = dataDetail.Rows(0)(detailLUV.location)
        For currRec = 0 To numPoints - 1
            H(1) = dataDetail.Rows(currRec)(detailLUV.h1)
            H(2) = dataDetail.Rows(currRec)(detailLUV.h2)
            H(3) = dataDetail.Rows(currRec)(detailLUV.h3)
            H(4) = dataDetail.Rows(currRec)(detailLUV.h4)
            curr = hold

            ' Series 5 gets the total depth H(1)..H(4), and series 8 gets H(1) alone. For example,
            ' thicknesses 0.1, 0.2, 0.3 and 0.4 give 1.0, 0.6, 0.3 and 0.1 on series 5 to 8.
            For j = 0 To 3
                xPix = 0
                For i = 1 To 4 - j
                    xPix = xPix + H(i)
                Next i
                hold = curr
                frmMain.tcPlot.Series(j + 5).Add(hold, xPix, "", getColour(3 - j, 0))
                ' Each span ends midway to the next location, so locations 10 and 20 split at 15.
                ' The last point extends to the axis maximum. hold is reset to curr for each j, so
                ' all four series share the same span.
                If currRec = numPoints - 1 Then
                    hold = frmMain.tcPlot.Axes.Bottom.Maximum
                Else
                    hold = (dataDetail.Rows(currRec)(detailLUV.location) + dataDetail.Rows(currRec + 1)(detailLUV.location)) / 2
                End If
                frmMain.tcPlot.Series(j + 5).Add(hold, xPix, "", getColour(0, 3 - j))
            Next j
        Next currRec

        Application.DoEvents()
    End Sub

    Public Sub DrawModuli()
        ' Plot the modulus data
        Dim totlE(4) As Double
        Dim layerE, layerU As Double
        Dim j, k As Integer
        Dim hasAs As Boolean
        Dim lane As String
        Dim inLane As Boolean

        ' Painting is suspended while points are added and is only restored at restorePlot.
        frmMain.tcPlot.Enabled = False
        frmMain.tcPlot.AutoRepaint = False

        For j = 0 To 4
            frmMain.tcPlot.Series(j).Clear()
        Next j
        frmMain.tcPlot.Series(9).Clear()

        ' With no sections there is nothing to plot, but the chart is still restored.
        If numSects = 0 Then GoTo restorePlot

        ' hasAs becomes true if any section has surface type A and a thickness above zero. It then
        ' gates every series 9 point.
        hasAs = False
        'Identify LUVs with asphalt to skip surface thickness inputs for sections without asphalt
        For j = 1 To numSects
            If dataModel.Rows(j - 1)(modelLUV.SurfaceType) = "A" And dataModel.Rows(j - 1)(modelLUV.SurfaceThickness) > 0 Then
                hasAs = True
            End If
        Next j

        For currRec = 0 To numPoints - 1
            layerU = dataDetail.Rows(currRec)(detailLUV.location)
            lane = dataDetail.Rows(currRec)(detailLUV.lane)
            ' A specLane of "0" accepts every lane.
            inLane = specLane = "0" Or lane = specLane

            If IsNothing(layerU) Then Exit For
            'Skip empty locations

            If IsNothing(dataDetail.Rows(currRec)(detailLUV.E1)) Then
                ' A point without E1 is drawn only as a 1000 marker on series 0, and its section
                ' tracking is not updated.
                frmMain.tcPlot.Series(0).Add(layerU, 1000, "", getColour(layerColours(0)))
            Else
                If inLane Then

                    currSect = getCurrSect(layerU, Nothing, False, False)

                    ' This block runs on entering a blanked section (NumLayers = -1) from a
                    ' different section. Each layer series is bridged from the previous section's
                    ' start at its last kept modulus, up to 20000 at each intervening section
                    ' start, then down to the current reading.
                    If dataModel.Rows(currSect - 1)(modelLUV.NumLayers) = -1 And currSect > 1 And prevSect <> currSect Then
                        'Pad the previous section with last modulus data
                        For k = 0 To 4
                            frmMain.tcPlot.Series(k).Add(dataModel.Rows(prevSect - 1)(modelLUV.ModelStart), totlE(k), "", getColour(layerColours(k)))
                            For j = prevSect + 1 To currSect
                                frmMain.tcPlot.Series(k).Add(dataModel.Rows(j - 1)(modelLUV.ModelStart), 20000, "", getColour(layerColours(k)))
                            Next j
                            frmMain.tcPlot.Series(k).Add(dataModel.Rows(currSect - 1)(modelLUV.ModelStart), dataDetail.Rows(currRec)("E" & k + 1), "", getColour(layerColours(k)))
                        Next k

                        If hasAs And Not IsNothing(dataDetail.Rows(currRec)(detailLUV.E1UnderSurface)) Then frmMain.tcPlot.Series(9).Add(dataModel.Rows(currSect - 1)(modelLUV.ModelStart), dataDetail.Rows(currRec)(detailLUV.E1UnderSurface).value, "", getColour(layerColours(0)))

                    End If

                    ' Count the existing Ei's and assign the data to the respective series
                    For k = 0 To 4
                        ' A zero modulus is replaced by the value in the column offset 28 past
                        ' this layer's E column, or by 1 if that is also zero. layerE persists
                        ' across k for this point, so the first substitute found is reused for the
                        ' later zero layers.
                        If dataDetail.Rows(currRec)("E" & k + 1) = 0 Then
                            If Val(CStr(layerE)) = 0 And k > 0 Then
                                layerE = dataDetail.Rows(currRec)(detailLUV.E1 + k + 28)
                            End If
                            If Val(CStr(layerE)) = 0 Then
                                layerE = 1
                            End If

                            frmMain.tcPlot.Series(k).Add(layerU, layerE, "", getColour(layerColours(k)))
                        Else
                            On Error Resume Next
                            ' On the first real modulus inside a blanked section, a message is
                            ' shown and NumLayers is rewritten to the index of the first
                            ' zero-thickness layer among L1 to L4. dlgError stops the message from
                            ' repeating during this pass.
                            If Not dlgError And dataModel.Rows(currSect - 1)(modelLUV.NumLayers) = -1 Then
                                MsgBox("Blanking can only be done on sections where there is NO data.")
                                dlgError = True

                                For j = 0 To 3
                                    If dataModel.Rows(currSect - 1)("L" & j + 1 & "Thickness") = 0 Then
                                        dataModel.Rows(currSect - 1)(modelLUV.NumLayers) = j
                                        Exit For
                                    End If
                                Next j
                            End If

                            ' totlE keeps the last non-zero modulus per layer. The padding block
                            ' uses it when it bridges over a blanked section.
                            totlE(k) = dataDetail.Rows(currRec)("E" & k + 1)
                            frmMain.tcPlot.Series(k).Add(layerU, totlE(k), "", getColour(layerColours(k)))
                            On Error GoTo 0
                        End If
                    Next k

                    ' Cleared per point, so a substitute value is never carried to the next test
                    ' point.
                    layerE = 0
                    prevSect = currSect

                End If
            End If
        Next currRec

        ' Re-arms the blanking message for the next call.
        dlgError = False

' This path is reached both after plotting and from the early exit, so the chart is always
' re-enabled and repainted.
restorePlot:
        frmLoading.Hide()
        Application.DoEvents()

        frmMain.tcPlot.Enabled = True
        frmMain.tcPlot.AutoRepaint = True
        frmMain.tcPlot.Refresh()

    End Sub

End Module
