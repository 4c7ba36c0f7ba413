' Builds a diagnostic scatter plot on the tcDiag chart, one point per detail row, with the X and Y
' values taken from a detail column or from a product-of-powers formula. createGraph walks the
' rows with the shared field currRec, and getPoint reads that same field, so getPoint is only
' meaningful while createGraph's loop is running. Each plotted point gets a colour code: zero or
' more is a colour index, -1 is gray, and -2 is a null point. Every point is also stored in
' tcDiagData with its colour and label. Once all rows are added, the chart is repainted, the
' filter tooltip is set and hidden line series are appended.
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles

Imports Common.lanneRio
Imports Common.lanneRio.Excel
Imports Common.lanneRio.Colours
Imports Common.lanneRio.Excel_LUV
Imports Common.lanneRio.TypeFunctions

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Optional tLane, startRow, endRow and tColour default to all lanes, the first and last rows,
    ''' and vbEBlue. The chart's series 0 must already exist, because it is reused as the point
    ''' series.
    ''' </summary>
    Sub createGraph(Optional ByVal graphTitle As String = "", Optional ByRef noZoom As Boolean = False, Optional ByRef tLane As String = "", Optional ByRef startRow As Integer = -1, Optional ByRef endRow As Integer = -1, Optional ByRef tColour As Long = -1)
        Dim showPoint As Boolean
        Dim currColour As Long
        Dim currLane As String
        Dim i As Integer
        Dim zoom As Boolean
        Dim currLocation As Double
        Dim paramCount As Integer


        Dim tPoint As teePoint
        Dim currLabel As String
        Dim paramNum As Short
        Dim scaleFact As Double
        Dim paramVal As Object

        Dim thisPoint As Integer

        Me.tcDiag.Enabled = False
        Me.tcDiag.AutoRepaint = False

        Dim xScale, yScale As Double


        If IsNothing(noZoom) Then noZoom = False
        'Show overview of detailed graph if a chart title isn't provided
        If graphTitle = "" Then graphTitle = getGraphTitle(inFileBase)
        If tColour = -1 Then tColour = vbEBlue

        ' Plotting happens only if each axis has a positive parameter number or a formula.
        ' Otherwise the chart is just re-enabled and nothing is added.
        zoom = Not ((paramX <= 0 And functionX = "") Or (paramY <= 0 And functionY = ""))

        pointSeries = tcDiag.Series(0)
        pointSeries.Title = graphTitle

        If zoom Then
            'If no start or end row is specified then default to all rows
            If startRow = -1 Then startRow = 0
            If endRow = -1 Then endRow = tempDetail.Rows.Count - 1

            paramCount = endRow - startRow + 1

            ' Scales are fetched only for direct parameters, because getPoint applies each term's
            ' own scale.
            If functionX = "" Then xScale = getVarParam(paramX, "yscale")
            If functionY = "" Then yScale = getVarParam(paramY, "yscale")

            pointSeries.Pointer.Style = PointerStyles.Circle
            ' Unordered value lists keep points in the order they were added, so they line up with
            ' the tcDiagData entries added alongside them.
            pointSeries.XValues.Order = ValueListOrder.None
            pointSeries.YValues.Order = ValueListOrder.None

            pointSeries.Transparency = 50
            ' With mouseover variables, each point is coloured on its own and drawn larger without
            ' an outline. The network option also colours points one by one. Otherwise the series
            ' colour is used for all points.
            If mouseoverVariables.Count > 0 Then
                pointSeries.ColorEachPoint = True
                pointSeries.Pointer.Pen.Visible = False
                pointSeries.Pointer.HorizSize = 4
                pointSeries.Pointer.VertSize = 4
            Else
                If chkNetwork.Checked = True Then
                    pointSeries.ColorEachPoint = True
                    pointSeries.Pointer.Pen.Visible = True
                    pointSeries.Pointer.HorizSize = 2
                    pointSeries.Pointer.VertSize = 2
                Else
                    pointSeries.ColorEachPoint = False
                    pointSeries.Pointer.Pen.Visible = True
                    pointSeries.Pointer.HorizSize = 2
                    pointSeries.Pointer.VertSize = 2

                End If
            End If

            With Me.tcDiag.Axes.Bottom
                ' Entry 1 of selectedVariableNames names the X variable and entry 2 the Y
                ' variable; checkboxes 0-3 set automatic min/max for each axis.
                .Title.Caption = selectedVariableNames(1)(0)
                .AutomaticMinimum = Me._chkAxisAuto_0.Checked
                .AutomaticMaximum = Me._chkAxisAuto_1.Checked
            End With
            With Me.tcDiag.Axes.Left
                .Title.Caption = selectedVariableNames(2)(0)
                .AutomaticMinimum = Me._chkAxisAuto_2.Checked
                .AutomaticMaximum = Me._chkAxisAuto_3.Checked
            End With


            ' currRec is not local: getPoint reads it to know which row to evaluate.
            For currRec = startRow To endRow

                currLocation = tempDetail.Rows(currRec)(Excel_LUV.detailLUV.location)

                currSect = getCurrSect(currLocation, tempModel)

                ' With noZoom, every location is plotted; otherwise only locations within
                ' minZ..maxZ inclusive.
                If noZoom = True Or (currLocation >= minZ And currLocation <= maxZ) Then

                    currLane = tempDetail.Rows(currRec)(Excel_LUV.detailLUV.lane)
                    'Check to see if we want to plot this lane
                    showPoint = False

                    ' An empty tLane plots every lane.
                    If tLane = "" Then showPoint = True Else If tLane = currLane Then showPoint = True
                    If showPoint = True Then

                        tPoint = New teePoint


                        If functionX = "" Then
                            tPoint.X = plotData(currRec, paramX, xScale)
                        Else
                            tPoint.X = getPoint(functionX)
                        End If

                        If functionY = "" Then
                            tPoint.Y = plotData(currRec, paramY, yScale)
                        Else
                            tPoint.Y = getPoint(functionY)
                        End If

                        'Point is defined as obsolete if the reading date occured prior to construction date.
                        tPoint.YSC = date2Year(tempDetail.Rows(currRec)(Excel_LUV.detailLUV.reading_date)) - date2Year(tempModel.Rows(currSect - 1)(Excel_LUV.modelLUV.ConstructionYear))
                        ' Lets the form handle pending events during a long row loop.
                        Application.DoEvents()

                        currLabel = "Road Name: " & graphTitle & ControlChars.NewLine
                        currLabel = currLabel & "Chainage: " & currLocation.ToString("#.000") & IIf(tPoint.YSC < 0, " *** OBSOLETE POINT ***", "")
                        currLabel = currLabel & ControlChars.NewLine & selectedVariableNames(1)(0) & ": " & tPoint.X
                        currLabel = currLabel & ControlChars.NewLine & selectedVariableNames(2)(0) & ": " & tPoint.Y

                        currColour = tColour

                        ' Each mouseover value is kept in tPoint.Z and added to the label. If it
                        ' is the variable picked in cbColourVar, it may also set the point's
                        ' colour.
                        If mouseoverVariables.Count > 0 Then
                            tPoint.Z = New List(Of Double)
                            For i = 0 To (mouseoverVariables.Count - 1)
                                ' IDs below 300 are Detail columns and IDs of 300 or more are Dev
                                ' columns offset by 300, so 305 reads Dev row 5 in dataCols.
                                paramNum = Val(mouseoverVariables.Item(i).ID)
                                scaleFact = getVarParam(paramNum, "yScale")

                                paramVal = plotData(currRec, paramNum, scaleFact)
                                tPoint.Z.Add(paramVal)

                                If paramNum < 300 Then
                                    ' The colour is scaled only while it is still a real colour
                                    ' (>= 0), so a point already gray or null stays that way.
                                    ' Combo index k maps to mouseoverVariables(k-1).
                                    If (mouseoverVariables.Item(i).title = CStr(cbColourVar.SelectedItem)) And (IsNumeric(paramVal)) And (currColour >= 0) Then
                                        currColour = scaleColour(CDbl(paramVal), Val(mouseoverVariables.Item(cbColourVar.SelectedIndex - 1).minimum), Val(mouseoverVariables.Item(cbColourVar.SelectedIndex - 1).maximum), CShort(dataCols.Tables("Detail").Rows(CInt(paramNum))("xOrder")), chkColourLog.Checked, expandedColourScale)
                                    End If
                                Else
                                    If (mouseoverVariables.Item(i).title = CStr(cbColourVar.SelectedItem)) And (IsNumeric(paramVal)) And (currColour >= 0) Then
                                        currColour = scaleColour(CDbl(paramVal), Val(mouseoverVariables.Item(cbColourVar.SelectedIndex - 1).minimum), Val(mouseoverVariables.Item(cbColourVar.SelectedIndex - 1).maximum), CShort(dataCols.Tables("Dev").Rows(paramNum - 300)("xOrder")), chkColourLog.Checked, expandedColourScale)
                                    End If
                                End If
                                If (mouseoverVariables.Item(i).title = CStr(cbColourVar.SelectedItem)) And (IsNumeric(paramVal)) Then
                                    If mouseoverVariables.Item(i).enabled Then
                                        ' A value outside an enabled variable's min..max range
                                        ' becomes null (-2) if hide is set, or gray (-1)
                                        ' otherwise. Gray never overrides a null.
                                        If (paramVal < Val(mouseoverVariables.Item(i).minimum)) Or (paramVal > Val(mouseoverVariables.Item(i).maximum)) Then
                                            If mouseoverVariables.Item(i).hide Then
                                                'show point as a "null" - setting profile colour as -2 removes value from coordinates table.
                                                currColour = -2
                                            Else
                                                If currColour >= 0 Then currColour = -1 ' show point in gray
                                            End If
                                        End If
                                    End If
                                End If
                                currLabel = currLabel & ControlChars.NewLine & mouseoverVariables(i).title & ": " & paramVal
                            Next i
                        End If
                        ' The current/obsolete checkboxes override every earlier colour choice. A
                        ' reading two years before construction gives YSC = -2, which counts as
                        ' obsolete.
                        If chkCurrent.Checked = False And tPoint.YSC >= 0 Then currColour = -2
                        If chkObsolete.Checked = False And tPoint.YSC < 0 Then currColour = -2


                        ' Null and gray points are both added, so the indexes stay aligned; a -2
                        ' point is then blanked with SetNull. Both count as filtered.
                        If currColour < 0 Then
                            thisPoint = pointSeries.Add(tPoint.X, tPoint.Y, currLabel, System.Drawing.Color.LightGray)
                            If currColour = -2 Then pointSeries.SetNull(thisPoint)
                            pointCountFiltered = pointCountFiltered + 1
                        Else
                            pointSeries.Add(tPoint.X, tPoint.Y, currLabel, getColour(currColour))
                            pointCountShown = pointCountShown + 1
                        End If


                        ' Hidden and gray points are recorded too, with their colour code, so
                        ' tcDiagData matches the series point for point.
                        tPoint.Colour = currColour
                        tPoint.Label = currLabel
                        tcDiagData.Add(tPoint)
                    End If
                End If
            Next


        End If
        Me.tcDiag.Enabled = True
        Me.tcDiag.AutoRepaint = True
        Me.tcDiag.Refresh()

        If pointCountFiltered > 0 Then
            lblFilter.Visible = True
            ' For example, 80 shown and 20 filtered gives "80 points shown out of 100 (80%)". The
            ' counters are only added to here, so they start from whatever the caller left.
            ToolTip1.SetToolTip(Me.lblFilter, pointCountShown & " points shown out of " & (pointCountShown + pointCountFiltered) & " (" & Math.Round((pointCountShown / (pointCountShown + pointCountFiltered)) * 100, 1) & "%)")
        End If

        'Adds a line series to chart if two series exist (ie points and line)
        ' Both blocks run on a chart holding only the points, so series 1 (As Lines) and series 2
        ' (the one-to-one line) are both created.
        If Me.tcDiag.Series.Count = 1 Then
            ' Extra line series start hidden; the lines checkbox handler decides what they show.
            lineSeries = New Steema.TeeChart.Styles.Line(Me.tcDiag.Chart)
            lineSeries.Visible = False
        End If
        If Me.tcDiag.Series.Count = 2 Then
            lineSeries = New Steema.TeeChart.Styles.Line(Me.tcDiag.Chart)
            lineSeries.Visible = False

        End If
        ' A redrawn chart keeps As Lines.
        If chkLinesDiag.Checked Then chkLinesDiag_CheckedChanged(chkLinesDiag, New System.EventArgs)


    End Sub
    ''' <summary>
    ''' Evaluates a formula such as "2 * A ^ 1 * 0.5 * B ^ 2" for the row in currRec. Splitting on "
    ''' * " gives coefficients at even positions and "name ^ power" at odd ones, so the loop steps
    ''' by 2. Each term is coef × (scaled value)^power, and the result is the product of all terms,
    ''' starting from 1. With A = 3 and B = 2 (scale 1), 2·3 × 0.5·2² = 6 × 2 = 12.
    ''' </summary>
    Function getPoint(ByVal tFunction As String) As Double
        Dim expressionElements() As String
        Dim functionResult As Double
        Dim paramID As Integer
        Dim i As Integer


        expressionElements = Split(tFunction, " * ")

        functionResult = 1

        Dim attr() As String
        Dim expressionValue As Double
        Dim varScale As Double
        Dim curVariance As Double

        For i = 1 To UBound(expressionElements) Step 2

            attr = Split(expressionElements(i), " ^ ")

            ' Names are resolved against the Detail table. As elsewhere, IDs of 300 or more index
            ' tempDev with 300 subtracted.
            paramID = LUV_id(attr(0), "Detail")

            'calculates variance
            varScale = Val(CStr(getVarParam(paramID, "yScale")))
            If paramID < 300 Then
                curVariance = Val(tempDetail.Rows(currRec)(paramID) * varScale)
            Else
                curVariance = Val(tempDev.Rows(currRec)(paramID - 300) * varScale)
            End If

            expressionValue = Val(expressionElements(i - 1)) * curVariance ^ Val(attr(1))
            ' An infinite or NaN term, for example zero raised to a negative power, is skipped and
            ' acts as a factor of 1.
            If Not Double.IsInfinity(expressionValue) And Not Double.IsNaN(expressionValue) Then functionResult = functionResult * expressionValue

        Next

        getPoint = functionResult
    End Function
#Region "Windows Form Designer generated code "
#End Region
End Class
