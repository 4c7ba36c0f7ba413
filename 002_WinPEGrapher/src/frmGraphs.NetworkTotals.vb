' Builds the cumulative-distribution plots on tcTotal for the variables in selectedVariables(3),
' either across every listed file (chkTotalNetwork checked) or only for the file matching
' currFileBase. dispTotalParam first adds one composite series per variable, so those occupy
' series 0 to n-1. It then appends one series per file, variable and section, each pairing a value
' (X) with its percentile 0 to 100 (Y). Along the way it records in currSeriesStart,
' currSeriesStride and currFileColours where the current file's series lie and which colours they
' were given. dispCurrent reads that shared state to highlight or restore those series, so it
' depends on dispTotalParam having run first.
Imports Common.lanneRio.TypeFunctions
Imports Common.lanneRio.StringFunctions
Imports Common.lanneRio.ArrayFunctions
Imports Common.lanneRio.MathFunctions
Imports Common.lanneRio.Colours
Imports Common.lanneRio.Excel
Imports Common.lanneRio.Excel_LUV
Imports Common.lanneRio.DirSearch

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the current file's first series on tcTotal; -1 means the current file has not been
    ''' reached, and dispCurrent then does nothing.
    ''' </summary>
    Private currSeriesStart As Integer = -1
    ''' <summary>
    ''' Number of section series each variable has per file, taken from the current file's highest
    ''' section number.
    ''' </summary>
    Private currSeriesStride As Integer = 1

    ''' <summary>
    ''' tLane restricts records to one lane; the default empty string includes every lane.
    ''' </summary>
    Public Sub dispTotalParam(Optional ByVal tLane As String = "")
        Dim tpArrayList As New List(Of List(Of Double))
        Dim tpArray As New List(Of List(Of Double))

        tcTotal.RemoveAllSeries()
        tcTotal.Enabled = False
        tcTotal.AutoRepaint = False
        tcTotal.Axes.Bottom.AutomaticMinimum = True
        tcTotal.Axes.Bottom.AutomaticMaximum = True
        abortNetwork = False

        Dim i As Integer
        Dim tChartTitle As String
        Dim tStartX, tEndX As Double
        Dim variableTChart As Integer
        Dim j As Integer
        Dim tFileColour As Long
        Dim tVarColour As Long
        Dim shade As Double
        Dim bLine, include As Boolean
        Dim selVal As Integer
        Dim tSect As Double
        Dim lane As String
        Dim chainage As Double
        Dim tPoint As teePoint
        Dim k, l, q As Integer
        Dim tCalc As Double
        Dim currentNetworkSect As Short
        Dim p As String
        Dim inFile As String
        Dim startFile, endFile As Integer
        Dim percent As Integer

        If IsNothing(selectedVariables(3)) Then Exit Sub
        If selectedVariables(3).Count = 0 Then Exit Sub

        butAbort.Visible = True
        graphsUpdating = True
        frmTotalGraphType.Enabled = False
        frmButtons.Enabled = False
        pbTotal.Visible = True

        If selectedVariables(3).Count = 1 Then
            tcTotal.Axes.Bottom.Title.Caption = selectedVariableNames(3)(0)
        ElseIf selectedVariables(3).Count > 1 Then
            tcTotal.Axes.Bottom.Title.Caption = "<Multiple Variables>"
        Else
            tcTotal.Axes.Bottom.Title.Caption = ""
        End If

        ' These composite series are created before any file series, which is why
        ' tcTotal.Series(variableTChart) later finds a variable's composite series by its own
        ' index.
        For i = 0 To selectedVariables(3).Count - 1
            tpArrayList.Add(New List(Of Double))
            tpArray.Add(New List(Of Double))

            lineSeries = New Steema.TeeChart.Styles.Line(tcTotal.Chart)
            lineSeries.ColorEach = True
            lineSeries.Title = "Combined Cumulative Distribution - " & selectedVariableNames(3)(i)
            ' Composite series follow the first graph-type box; per-section series follow the
            ' second.
            lineSeries.Active = _chkTotalGraphType_0.Checked
            lineSeries.LinePen.Width = 3
        Next i

        lstFiles.Sort()
        If chkTotalNetwork.Checked = True Then
            'Checked
            startFile = 0
            endFile = lstFiles.Count - 1
            pbTotal.Minimum = startFile
            pbTotal.Maximum = endFile
            pbTotal.Value = 0
            pbTotal.Visible = True
            butAbort.Visible = True
        Else
            'Unchecked
            For i = 0 To lstFiles.Count - 1
                ' Takes the text after the first "|", drops its last 11 characters and compares
                ' the result with currFileBase to find the single file to plot.
                p = Mid(lstFiles(i), InStr(lstFiles(i), "|") + 1)
                p = RChop(p, 11)
                If p = currFileBase Then
                    Exit For
                End If
            Next i
            startFile = i
            endFile = i
            pbTotal.Visible = False
            butAbort.Visible = False
        End If

        ' Stays -1 until the file loop reaches the entry whose base matches currFileBase.
        currFile = -1
        currSeriesStart = -1
        currFileColours = New List(Of Long)
        'for each file based on directory search
        For currentFile = startFile To endFile

            p = RChop(lstFiles.Item(currentFile), 11)
            inFile = p & "_Data.xls"
            ' Unlike the path in p, this test uses only the text after "|" and ignores case.
            If UCase(RChop(Mid(lstFiles(currentFile), InStr(lstFiles(currentFile), "|") + 1), 11)) = UCase(currFileBase) Then currFile = currentFile
            tChartTitle = getGraphTitle(p, 0, False)

            'load detail and deviation data from data file
            loadExcelDetails(p, tempDetail, tempDev, Nothing, Nothing, False)
            xlDetailFile = p & "_Detail.xls"
            'load model
            loadExcelData(p, Nothing, Nothing, tempModel, Nothing, False)

            ' The file's base colour comes from its 1-based position among all listed files; each
            ' variable then gets a shade of it.
            tFileColour = rainbowColour(currentFile + 1, lstFiles.Count)

            'for each variable
            For variableTChart = 0 To selectedVariables(3).Count - 1

                selVal = selectedVariables(3).Item(variableTChart)

                ' Every plotted value is multiplied by this yScale parameter; Val returns 0 for
                ' non-numeric text, which would turn every value into 0.
                tSect = Val(CStr(getVarParam(selVal, "yScale")))

                If selectedVariables(3).Count = 1 Then
                    shade = 0.5
                Else
                    ' Spreads shades evenly from 0.25 to 0.75; with three variables they get 0.25,
                    ' 0.5 and 0.75.
                    shade = 0.25 + 0.5 * (variableTChart / (selectedVariables(3).Count - 1))
                End If

                tVarColour = lightDarkColour(tFileColour, shade)
                ' Filled in variable order, so dispCurrent can index it by variable number.
                If currFile = currentFile Then currFileColours.Add(tVarColour)

                'add the series to the chart
                If tempDetail.Rows.Count > 0 Then

                    currentNetworkSect = 1
                    Select Case cbDisplayNet.SelectedIndex
                        Case 1 'Model Section
                            For l = 0 To tempDetail.Rows.Count - 1
                                ' The highest section number gives the section count, and a series
                                ' is made for every number from 1 to that count, even a number no
                                ' row carries.
                                currentNetworkSect = Math.Max(currentNetworkSect, tempDetail.Rows(l)(detailLUV.sectionModel))
                            Next l
                        Case 2 'Construction
                            For l = 0 To tempDetail.Rows.Count - 1
                                currentNetworkSect = Math.Max(currentNetworkSect, tempDetail.Rows(l)(detailLUV.sectionConstruction))
                            Next l
                    End Select

                    ' Recorded only once, on the first variable of the current file. This assumes
                    ' every variable of that file gets the same number of sections, which holds
                    ' because they share the same detail rows.
                    If currFile = currentFile And variableTChart = 0 Then
                        currSeriesStart = tcTotal.SeriesCount
                        currSeriesStride = currentNetworkSect
                    End If

                    For j = 1 To currentNetworkSect

                        ' These start values form an empty range, so a section number with no
                        ' rows, or a display index outside 0 to 2, includes no record and leaves
                        ' its series without points.
                        tStartX = Double.MaxValue
                        tEndX = Double.MinValue
                        Select Case cbDisplayNet.SelectedIndex
                            Case 0  '- Whole Network
                                tStartX = tempDetail.Rows(0).Item(detailLUV.location)
                                tEndX = tempDetail.Rows(tempDetail.Rows.Count - 1).Item(detailLUV.location)
                            Case 1  '- Model Section
                                For l = 0 To tempDetail.Rows.Count - 1
                                    If tempDetail.Rows(l).Item(detailLUV.sectionModel) = j Then
                                        tStartX = tempDetail.Rows(l)(detailLUV.location)
                                        Exit For
                                    End If
                                Next l
                                ' Starts from the first row of section j, and the last row of that
                                ' section that it finds sets the end chainage.
                                For k = l To tempDetail.Rows.Count - 1
                                    If tempDetail.Rows(k).Item(detailLUV.sectionModel) = j Then tEndX = tempDetail.Rows(k)(detailLUV.location)
                                Next k
                            Case 2  '- Construction
                                For l = 0 To tempDetail.Rows.Count - 1
                                    If tempDetail.Rows(l).Item(detailLUV.sectionConstruction) = j Then
                                        tStartX = tempDetail.Rows(l)(detailLUV.location)
                                        Exit For
                                    End If
                                Next l
                                For k = l To tempDetail.Rows.Count - 1
                                    If tempDetail.Rows(k).Item(detailLUV.sectionConstruction) = j Then tEndX = tempDetail.Rows(k)(detailLUV.location)
                                Next k
                        End Select

                        lineSeries = New Steema.TeeChart.Styles.Line(tcTotal.Chart)
                        lineSeries.ColorEach = True
                        lineSeries.Title = tChartTitle
                        lineSeries.Active = _chkTotalGraphType_1.Checked

                        ' The per-section list is reused, while tpArray keeps growing across
                        ' sections and files to feed the composite series.
                        tpArrayList.Item(variableTChart).Clear()

                        'for each data record within the range
                        For currRec = 0 To tempDetail.Rows.Count - 1
                            chainage = tempDetail.Rows(currRec).Item(detailLUV.location)
                            ' getCurrSect returns a 1-based section, hence the row currSect - 1 in
                            ' the model table.
                            currSect = getCurrSect(chainage, tempModel, False, False)

                            include = False

                            If tStartX <= chainage And chainage <= tEndX Then
                                '--- include in selected range

                                lane = tempDetail.Rows(currRec).Item(detailLUV.lane)

                                include = False
                                If tLane = "" Then
                                    include = True
                                Else
                                    If tLane = lane Then include = True
                                End If

                                'don't add if installed after date or removed
                                If chkCurrent.Checked = False And date2Year(tempModel.Rows(currSect - 1)(modelLUV.ConstructionYear)) <= date2Year(tempDetail.Rows(currRec)(detailLUV.reading_date)) Then
                                    include = False
                                ElseIf chkObsolete.Checked = False And date2Year(tempModel.Rows(currSect - 1)(modelLUV.ConstructionYear)) > date2Year(tempDetail.Rows(currRec)(detailLUV.reading_date)) Then
                                    include = False
                                End If

                            End If

                            If include Then
                                'remove offset if dev
                                If selVal < 300 Then
                                    ' Codes below 300 are detail columns; code 305, for example,
                                    ' reads column 5 of the deviation table.
                                    tCalc = Val(tempDetail.Rows(currRec).Item(selVal) * tSect)
                                Else
                                    tCalc = Val(tempDev.Rows(currRec).Item(selVal - 300) * tSect)
                                End If

                                tpArrayList.Item(variableTChart).Add(tCalc)

                                tpArray.Item(variableTChart).Add(tCalc)
                            End If

                            ' Lets pending UI events run during the long record loop. abortNetwork
                            ' is only tested after each variable and each file, so an abort takes
                            ' effect only there.
                            Application.DoEvents()
                        Next currRec

                        'for colour display
                        If tpArrayList.Item(variableTChart).Count > 0 Then

                            tpArrayList.Item(variableTChart).Sort()

                            'sort arraylist into percentiles
                            For k = 0 To 100

                                ' Each of the 101 points places the value at fraction k/100 of the
                                ' sorted samples against percentile k.
                                tPerc = percentile2(list2array(tpArrayList(variableTChart)), (k / 100))

                                lineSeries.Add(tPerc, k, "Road Name: " & tChartTitle & vbCrLf & vbCrLf & selectedVariableNames(3)(variableTChart) & ": " & CStr(tPerc) & vbCrLf & "Percentile: " & k, getColour(tVarColour))

                            Next k

                            ' The series' X value name holds the number of samples behind the
                            ' curve.
                            lineSeries.XValues.Name = tpArrayList.Item(variableTChart).Count

                        End If

                        pbTotal.Value = currentFile
                    Next j

                    If tpArray.Item(variableTChart).Count > 0 Then

                        tpArray.Item(variableTChart).Sort()

                        ' Rebuilt after every file, so the composite curve grows to cover all
                        ' files loaded so far.
                        lineSeries = tcTotal.Series(variableTChart)
                        lineSeries.Clear()
                        For k = 0 To 100
                            tPerc = percentile2(list2array(tpArray(variableTChart)), (k / 100))
                            lineSeries.Add(tPerc, k, "Road Name: Composite Plot" & vbCrLf & vbCrLf & selectedVariableNames(3)(variableTChart) & ": " & CStr(tPerc) & vbCrLf & "Percentile: " & k, getColour(lightDarkColour(vbEBrown, shade)))
                        Next k
                    End If

                    tidyAxes(True, True)
                    ' Repaint is switched on just long enough for one refresh, so the points added
                    ' afterwards do not trigger repaints.
                    tcTotal.AutoRepaint = True
                    tcTotal.Refresh()
                    tcTotal.AutoRepaint = False

                    If abortNetwork Then Exit For
                End If

            Next variableTChart
            If abortNetwork Then Exit For
        Next currentFile
        ' The network values of the first variable are what the histogram (txtNetBin) bins.
        cumCompData = tpArray(0)

        inFileBase = currFileBase

        ' Snapshots every point of every series in series order. It is taken before the abort
        ' check, so after an abort it still holds the partial points even though the series are
        ' removed.
        tcTotalData = New List(Of teePoint)
        For i = 0 To tcTotal.SeriesCount - 1
            For j = 0 To tcTotal.Series(i).XValues.Count - 1
                tPoint = New teePoint
                tPoint.X = tcTotal.Series(i).XValues(j)
                tPoint.Y = tcTotal.Series(i).YValues(j)
                tPoint.Label = tcTotal.Series(i).Labels(j)
                tcTotalData.Add(tPoint)
            Next j
        Next i
        ' Calls the handler directly so its current setting is applied to the newly built series.
        chkMinMaxTotal_CheckStateChanged(chkMinMaxTotal, New EventArgs)

        pbTotal.Visible = False
        If abortNetwork Then
            tcTotal.RemoveAllSeries()
        Else
            ' The current file's series start at currSeriesStart, after the combined series and
            ' the series of the files before it.
            If chkShowCurrent.Checked = True Then dispCurrent(currSeriesStart)
        End If
        ' Cleared here and at the start so a stale abort cannot cut short the next run.
        abortNetwork = False

        butAbort.Visible = False

        frmTotalGraphType.Enabled = True
        frmButtons.Enabled = True
        tcTotal.Enabled = True
        tcTotal.AutoRepaint = True
        tcTotal.Refresh()

        graphsUpdating = False
    End Sub

    ''' <summary>
    ''' tSeries is the first series of the current file; each of the selectedVariables(3).Count
    ''' variables owns currSeriesStride consecutive series from there.
    ''' currFileColours must hold at least that many entries.
    ''' </summary>
    Public Sub dispCurrent(ByVal tSeries As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim tFileColour As Color

        ' After an abort the chart is empty, and without the current file no series is its own,
        ' so there is nothing to highlight.
        If tcTotal.Series.Count = 0 Or tSeries < 0 Then Exit Sub
        For j = 0 To selectedVariables(3).Count - 1
            For i = 0 To currSeriesStride - 1
                ' For example, with the current file first in a two-variable network (tSeries = 2)
                ' and a stride of 3, variable 1's section 2 is series 2 + 1 * 3 + 2 = 7.
                lineSeries = tcTotal.Series(tSeries + j * currSeriesStride + i)
                ' Unchecked restores the variable's own colour, thin pen and graph-type
                ' visibility. Checked draws the series thick and green and forces it visible.
                If chkShowCurrent.Checked = False Then
                    lineSeries.LinePen.Width = 1
                    lineSeries.LinePen.Color = getColour(currFileColours(j))
                    lineSeries.Active = _chkTotalGraphType_1.Checked
                Else
                    lineSeries.LinePen.Width = 3
                    lineSeries.LinePen.Color = getColour(vbEGreen)
                    lineSeries.Active = True
                End If
            Next i
        Next j
    End Sub

End Class
