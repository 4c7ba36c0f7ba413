' Rebuilds one TeeChart graph per selected column from the detail, dev and model tables. It first
' resets the plotting state and, when dev rows do not pair one to one with detail rows, drops the
' dev selections (300 and above). Each chart then gets fresh series, and every detail record is
' walked in order. Each record's chainage feeds the lane menu and axis range, its scaled value
' goes into graphData and the chart's first series, and sections whose model layer count is -1
' produce gap points. Finally, a construction section covering the general start and end chainage
' is added when none exists.
Imports Common.lanneRio
Imports Excel = Microsoft.Office.Interop.Excel
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Drawing

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' hideLoading only controls whether frmLoading progress is reported during the record loop.
    ''' </summary>
    Sub AutoOpen(Optional ByRef hideLoading As Boolean = False)

        Dim rowTitle As DataRow

        graphData = Nothing
        Array.Clear(corTP, 0, corTP.Length)
        PZPFile = False
        zoomClick = False
        ' These start values mean the first plotted chainage replaces both, so a first chainage of
        ' 120.5 sets axisMin and axisMax to 120.5.
        axisMin = 99999
        axisMax = -99999

        Dim i As Integer, ii As Integer, j As Boolean, k As Short
        ' argvals holds, per graph index, the value from the most recent included record, so a
        ' section gap can start at that height.
        Dim argvals(37) As Object

        If numGraphs = 0 Then Exit Sub

        showDevVariables = (dataDetail.Rows.Count = dataDev.Rows.Count)
        ' Remove dev columns from the graph if dev values do NOT relate 1to1 with Detail values
        If Not showDevVariables Then
            ' Walking backwards means shifting later entries down never skips one. For example,
            ' selections 5, 310, 7 become 5, 7, 0, and graphTotal, which then becomes numGraphs,
            ' drops by one.
            For i = numGraphs To 1 Step -1
                If graphSel(i) >= 300 Then
                    For ii = i + 1 To numGraphs
                        graphSel(ii - 1) = graphSel(ii)
                    Next ii
                    graphSel(graphTotal) = 0
                    graphTotal -= 1
                End If
            Next i
            numGraphs = graphTotal
        End If

        ' Selections below 300 index rows of the Detail column table, and those of 300 and above
        ' index Dev rows offset by 300, so 305 reads Dev row 5.
        For i = 1 To numGraphs
            If graphSel(i) < 300 Then
                rowTitle = dataCols.Tables("Detail").Rows(graphSel(i))
            Else
                rowTitle = dataCols.Tables("Dev").Rows(graphSel(i) - 300)
            End If
            With tcChart(i - 1)
                .Series.RemoveAllSeries()

                If rowTitle("graphType") = "Line" Then
                    lineSeries = New Line(tcChart(i - 1).Chart)
                    lineSeries.LinePen.Width = 2
                ElseIf rowTitle("graphType") = "Area" Then
                    areaSeries = New Area(tcChart(i - 1).Chart)
                    areaSeries.AreaBrush.Visible = False
                Else
                    lineSeries = New Line(tcChart(i - 1).Chart)
                    lineSeries.LinePen.Width = 2
                End If


                ' Series(0) is the Line or Area series just created, and every record point below
                ' is added to it with its own colour.
                .Series(0).ColorEachPoint = True
                .Zoom.Allow = False

                .Axes.Left.Maximum = 99999
                .Axes.Left.Minimum = -99999
                ' A logarithmic axis needs a positive minimum, so a tiny value replaces -99999.
                If rowTitle("yAxis") = "Logarithmic" Or rowTitle("yAxis") = "Inverted Logarithmic" Then
                    .Axes.Left.Minimum = 0.000000001
                    .Axes.Left.Logarithmic = True
                Else
                    .Axes.Left.Logarithmic = False
                End If
                ' The limits start inverted, so the first stored value becomes both the minimum
                ' and the maximum.
                graphLimits(i, 1) = 99999
                graphLimits(i, 2) = -99999

                ' Errors from the Comment field are ignored, so the chart is still built without a
                ' tooltip.
                On Error Resume Next
                ToolTip1.SetToolTip(tcChart(i - 1), rowTitle("Comment"))
                On Error GoTo 0

                ' Six more Line series follow Series(0), the last bound to the right axis, and
                ' none of them is filled in this method.
                lineSeries = New Line(tcChart(i - 1).Chart)
                lineSeries.ColorEach = True
                lineSeries = New Line(tcChart(i - 1).Chart)
                lineSeries.ColorEach = True
                lineSeries.LinePen.Width = 2

                lineSeries = New Line(tcChart(i - 1).Chart)
                lineSeries.ColorEach = True

                lineSeries = New Line(tcChart(i - 1).Chart)
                lineSeries.ColorEach = True

                lineSeries = New Line(tcChart(i - 1).Chart)
                lineSeries.ColorEach = True

                lineSeries = New Line(tcChart(i - 1).Chart)
                lineSeries.ColorEach = True
                lineSeries.VertAxis = VerticalAxis.Right
                lineSeries.LinePen.Width = 2

            End With
        Next i

        ' Lane menu items are hidden first and shown again only for lanes found in the data.
        For i = 1 To 10
            menLane(i).Visible = False
        Next i

        ReDim graphData(numPoints, 38)

        ' LanNam is a comma list seeded with "0", k counts distinct lanes, and j stays true until
        ' the first included record styles the headers.
        Dim LanNam As String : LanNam = "0" : k = 0 : j = True
        Call ELXD.checkLockedSections()

        For currRec = 0 To numPoints - 1
            ' Chainage is rounded to four decimals, so 12.345678 becomes 12.3457.
            Dim chn As Double : chn = Val(dataDetail.Rows(currRec)(detailLUV.location))
            chn = Math.Round(chn, 4)

            ' Progress runs from about 400 to 1000; with 200 points, record 101 reports 400 +
            ' 100/200*600 = 700.
            If hideLoading Then frmLoading.UpdateLoad(400 + (currRec - 1) / numPoints * 600, "Please Wait - Calculating...", Nothing)

            Dim findLane As String
            If Not IsNothing(dataDetail.Rows(currRec)(detailLUV.lane)) And Not IsDBNull(dataDetail.Rows(currRec)(detailLUV.lane)) Then
                findLane = dataDetail.Rows(currRec)(detailLUV.lane)
            Else
                findLane = "NoLane"
            End If
            ' Wrapping both strings in commas forces a whole-name match, so "L1" is not found in
            ' ",0,L11," and is added. Because the list starts with "0", a lane named "0" counts as
            ' already listed. Only the first ten lanes get menu entries.
            If InStr("," & LanNam & ",", "," & findLane & ",") = 0 Then
                k += 1
                LanNam = LanNam & "," & findLane
                If k <= 10 Then
                    menLane(k).Visible = True
                    menLane(k).Text = findLane
                End If
            End If

            ' A specLane of "0" means all lanes; otherwise only records on the chosen lane are
            ' plotted and stored.
            If specLane = findLane Or specLane = "0" Then

                If chn < axisMin Then axisMin = chn
                If chn > axisMax Then axisMax = chn

                currSect = getCurrSect(chn, Nothing, False, False)

                ' On entering a new section after the first whose layer count is -1, a gap is
                ' drawn. It adds a point at the previous section start at the last stored value,
                ' one at each later section start on the axis minimum, then one at the current
                ' section start at this record's value. Row currSect - 1 is read before the other
                ' tests, so currSect must be at least 1.
                If dataModel.Rows(currSect - 1)(modelLUV.NumLayers) = -1 And currSect > 1 And prevSect <> currSect Then
                    For i = 1 To numGraphs
                        If graphSel(i) < 300 Then
                            rowTitle = dataCols.Tables("Detail").Rows(graphSel(i))
                        Else
                            rowTitle = dataCols.Tables("Dev").Rows(graphSel(i) - 300)
                        End If
                        With rowTitle
                            Dim graphColour As Color
                            graphColour = ColorTranslator.FromOle(indexColour(.Item("Colour")))
                            tcChart(i - 1).Series(0).Add(dataModel.Rows(prevSect - 1).Item(modelLUV.ModelStart), argvals(i), "", graphColour)
                            For ii = prevSect + 1 To currSect
                                tcChart(i - 1).Series(0).Add(dataModel.Rows(ii - 1).Item(modelLUV.ModelStart), tcChart(i - 1).Axes.Left.Minimum, "", graphColour)
                            Next ii
                            Dim yValChanged As Double
                            ' Selection 0 plots zero; other values are multiplied by the column's
                            ' yScale.
                            If graphSel(i) = 0 Then yValChanged = 0 Else If graphSel(i) < 300 Then yValChanged = dataDetail.Rows(currRec).Item(graphSel(i)) * rowTitle("yScale") Else yValChanged = dataDev.Rows(currRec).Item(graphSel(i) - 300) * rowTitle("yScale")
                            tcChart(i - 1).Series(0).Add(dataModel.Rows(currSect - 1).Item(modelLUV.ModelStart), yValChanged, "", graphColour)
                        End With
                    Next i
                End If
                prevSect = currSect

                For i = 1 To numGraphs

                    If graphSel(i) < 300 Then
                        rowTitle = dataCols.Tables("Detail").Rows(graphSel(i))
                    Else
                        rowTitle = dataCols.Tables("Dev").Rows(graphSel(i) - 300)
                    End If
                    With rowTitle

                        Dim graphColour As Color
                        graphColour = ColorTranslator.FromOle(indexColour(.Item("Colour")))
                        graphData(currRec, 0) = chn
                        ' -999 marks no value, either for an empty selection or for a section with
                        ' layer count -1, and this marker still enters graphLimits below.
                        If graphSel(i) = 0 Or dataModel.Rows(currSect - 1).Item(modelLUV.NumLayers) = -1 Then
                            graphData(currRec, i) = -999
                        Else
                            ' Dev values are written only while showDevVariables holds; otherwise
                            ' this cell is left untouched.
                            If graphSel(i) < 300 Then graphData(currRec, i) = dataDetail.Rows(currRec).Item(graphSel(i)) * rowTitle("yScale") Else If showDevVariables Then graphData(currRec, i) = dataDev.Rows(currRec).Item(graphSel(i) - 300) * rowTitle("yScale")
                        End If
                        argvals(i) = graphData(currRec, i)

                        ' Headers are styled once, on the first record that passes the lane
                        ' filter.
                        If j Then
                            With tcChart(i - 1).Header
                                .Visible = True
                                .AdjustFrame = False
                                .CustomPosition = True
                                .Top = 0
                                .Left = 0
                                ' InStr returns a nonzero position when yAxis contains
                                ' Logarithmic, which appends the suffix.
                                .Text = rowTitle("Title") + If(InStr(rowTitle("yAxis"), "Logarithmic"), " - Logarithmic Scale", "")
                                .Alignment = StringAlignment.Near
                                .Font.Color = getColour(vbEWhite)
                                .Font.Name = "Calibri"
                                ' Font size follows form height, rounded up, so a height of 850
                                ' gives 9.
                                .Font.Size = RoundUp(Me.Height / 100, 0)
                            End With
                        End If

                        ' Values outside xMin to xMax are plotted at the nearer limit, while
                        ' graphData keeps the raw value; with limits 0 and 10, a value of 12 plots
                        ' at 10. Equal limits turn clamping off.
                        If graphData(currRec, i) < rowTitle("xMin") And rowTitle("xMin") <> rowTitle("xMax") Then
                            tcChart(i - 1).Series(0).Add(chn, rowTitle.Item("xMin"), CStr(chn), graphColour)

                        ElseIf graphData(currRec, i) > rowTitle("xMax") And rowTitle("xMin") <> rowTitle("xMax") Then
                            tcChart(i - 1).Series(0).Add(chn, rowTitle.Item("xMax"), CStr(chn), graphColour)

                        Else
                            tcChart(i - 1).Series(0).Add(chn, graphData(currRec, i), CStr(chn), graphColour)

                        End If

                        ' The limits track the unclamped stored values.
                        If graphData(currRec, i) < graphLimits(i, 1) Then graphLimits(i, 1) = graphData(currRec, i)
                        If graphData(currRec, i) > graphLimits(i, 2) Then graphLimits(i, 2) = graphData(currRec, i)

                    End With
                Next i
                j = False
            End If

        Next currRec

        ' The lane menu is shown only when more than one distinct lane was found.
        menLanes.Visible = (k > 1)

        ' With no construction sections, one row spanning the general start and end chainage is
        ' added, and numConstruct is set to 1 to match it.
        If numConstruct = 0 Then
            numConstruct = 1
            Dim sectRow As DataRow = dataConstruction.NewRow()
            dataConstruction.Rows.Add(sectRow)
            sectRow(constLUV.sectionStart) = dataGeneral.Rows(0).Item("Start Chainage (m)")
            sectRow(constLUV.sectionEnd) = dataGeneral.Rows(0).Item("End Chainage (m)")
        End If

    End Sub

End Class
