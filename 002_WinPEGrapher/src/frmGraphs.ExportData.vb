' Exports the series of a TeeChart graph to an Excel workbook (.xls, .xlsx or .xlsm) or, for any
' other extension, to comma-separated text. ExportData first flattens the active series into one
' 2D object array with a header row. In the Excel path that array is written to a Data sheet in
' one range assignment, and a matching Excel scatter chart can be built on a Graph sheet. For the
' tcDiag chart the visible rows are sorted by the chosen colour variable and cut into twelve
' coloured Excel series, with filtered points appended after them. For .xlsm output a mouse-over
' macro is generated into the chart sheet's code module, and it reads labels back from the Data
' sheet by row.
#Region "Imports"

Imports System.Object
Imports System.Math
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel
Imports Office = Microsoft.Office.Core
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports System.Drawing.Drawing2D
Imports Common
Imports WinPEGrapher.modDecl
Imports Common.lanneRio
Imports WinPEGrapher.IO.StringFunctions

#End Region 'Imports

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Export Data"
    ''' <summary>
    ''' Builds the export from the chart's points, the text of each point's label and form state
    ''' (chkLogScaleX/Y, cbColourVar, chkColourLog, graphType, mouseoverVariables). The output type
    ''' is chosen only by the extension of outputFileName, and exportGraph has no effect on text
    ''' output. chartName is ByRef: when it is empty and a graph is exported, it is filled with the
    ''' chosen title, and the caller sees that value.
    ''' </summary>
    Public Sub ExportData(ByRef teeChartName As TChart, ByRef outputFileName As String, ByRef exportGraph As Boolean, Optional ByRef chartName As String = "")
        ' These controls stay disabled and the network progress bar stays visible until the
        ' Finally block. That block also runs on the early Exit Sub and on any exception;
        ' exceptions are not caught here and reach the caller.
        butSwitchAxes.Enabled = False
        frmOptions.Enabled = False
        frmButtons.Enabled = False
        pbNetwork.Visible = True

        Try
            ' oneGraph is False only for .xlsx and .xlsm, so .xls and text output count as True.
            ' In the Excel path it selects the 65,536-row cap and the Tahoma fonts used for the
            ' older format.
            Dim oneGraph As Boolean = If(Strings.Right(outputFileName, 5) = ".xlsx" Or Strings.Right(outputFileName, 5) = ".xlsm", False, True)

            Dim totalPoints As Integer = 0 'Track the total number of data points.
            ' With no series at all the method leaves through the Exit Sub below. Series(0) is
            ' read without a guard further on, so this check must stay ahead of it.
            Dim seriesCount As Integer = teeChartName.SeriesCount

            'Check if there are any valid data series
            If (seriesCount = 0) Then Exit Sub

            'Determine the total number of data points.
            For i As Integer = 0 To seriesCount - 1
                ' With Order set to None the value lists are not kept sorted, so point indexes
                ' follow the order the points were added and label, X and Y read by index line up.
                If (teeChartName.Series(i).Active = True) Then
                    'Ensure that the values are in chronological order.
                    teeChartName.Series(i).XValues.Order = ValueListOrder.None
                    teeChartName.Series(i).YValues.Order = ValueListOrder.None
                    ' totalPoints counts every point of each active series, including points later
                    ' skipped as filtered, so it sizes the array generously. It is overwritten
                    ' with the visible count after the first fill pass.
                    totalPoints = totalPoints + teeChartName.Series(i).YValues.Count
                End If
            Next

            'Check if the valid data series have different sampling times
            Dim differentSampleTimes As Boolean = False
            Dim firstSample As String = teeChartName.Series(0).Title
            If (InStr(firstSample, vbCrLf) = 0) Then 'If there is no sampling time, then don't bother.
                differentSampleTimes = True
            Else
                firstSample = Strings.Left(firstSample, InStrRev(firstSample, vbCrLf))
                For i As Integer = 1 To seriesCount - 1
                    Dim otherSample As String = teeChartName.Series(i).Title
                    otherSample = Strings.Left(otherSample, InStrRev(otherSample, vbCrLf))
                    If (firstSample <> otherSample) Then
                        differentSampleTimes = True
                        Exit For
                    End If
                Next
            End If

            'Setup the results array, which will store the results and be passed to Excel.
            Dim dataResults(0 To totalPoints, 0 To 2 + mouseoverVariables.Count()) As Object
            ' The array just sized reserves row 0 for headers and one row per exported point.
            ' Column 0 holds the name, 1 the X value, 2 the Y value, and 3 onward one value per
            ' mouseover variable. DoEvents lets the form repaint before the long fill loops.
            Application.DoEvents()

            'Add the results for each series to the array
            Dim cumulativeChart As Boolean = InStr(teeChartName.Series(0).Title, "Combined Cumulative Distribution") <> 0
            ' cumData is only assigned on the tcDiag path. Other charts keep its default False,
            ' which matters for the axis-scaling test near the end.
            Dim cumData As Boolean
            ' Header text depends on the chart. tcCum takes its three headers from graphType, and
            ' any graphType other than 0, 1 or 2 leaves row 0 empty.
            If (teeChartName.Name = "tcCum") Then
                Dim variableHasSampleInformation() As Object
                For i As Integer = 0 To seriesCount - 1
                    variableHasSampleInformation = Split(teeChartName.Series(i)(0).Label, vbCrLf)
                    If (UBound(variableHasSampleInformation) > 0) Then Exit For
                Next

                If (graphType = 0) Then
                    dataResults(0, 0) = "Variable"
                    dataResults(0, 1) = "Data"
                    dataResults(0, 2) = "Percentile"
                ElseIf (graphType = 1) Then
                    dataResults(0, 0) = "Variable"
                    dataResults(0, 1) = "Chainage"
                    dataResults(0, 2) = "Data"
                ElseIf (graphType = 2) Then
                    MsgBox("Note: the bar chart export to Excel function hasn't been completed yet.")
                    dataResults(0, 0) = "Variable"
                    dataResults(0, 1) = "Bin"
                    dataResults(0, 2) = "Data"
                End If

            ElseIf (teeChartName.Name = "tcDiag") Then
                ' The tcDiag chart is treated as a cumulative distribution only when its left axis
                ' title is exactly this text. Any other title gives a scatter export with headers
                ' taken from the point labels.
                If (teeChartName.Axes.Left.Title.Text = "Percentage of samples < X") Then
                    cumData = True
                    dataResults(0, 0) = "Variable"
                    dataResults(0, 1) = "Data"
                    dataResults(0, 2) = "Percentile"
                Else
                    cumData = False
                    Dim variableHasSampleInformation() As Object
                    For i As Integer = 0 To seriesCount - 1
                        variableHasSampleInformation = Split(teeChartName.Series(i)(0).Label, vbCrLf)
                        If (UBound(variableHasSampleInformation) >= 3) Then Exit For
                    Next
                    dataResults(0, 0) = "Road Name"
                    ' Only the text before ': ' is kept, so a line 'Chainage: 1200' gives the
                    ' header 'Chainage'.
                    dataResults(0, 1) = Split(variableHasSampleInformation(2), ": ")(0)
                    dataResults(0, 2) = Split(variableHasSampleInformation(3), ": ")(0)

                    For j As Integer = 0 To mouseoverVariables.Count - 1
                        dataResults(0, 3 + j) = Split(variableHasSampleInformation(4 + j), ": ")(0)
                    Next
                End If

            ElseIf (teeChartName.Name = "tcTotal") Then
                Dim variableHasSampleInformation() As Object
                For i As Integer = 0 To seriesCount - 1
                    variableHasSampleInformation = Split(teeChartName.Series(i)(0).Label, vbCrLf)
                    If (UBound(variableHasSampleInformation) >= 3) Then Exit For
                Next
                dataResults(0, 0) = "Road Name"
                dataResults(0, 1) = Split(variableHasSampleInformation(2), ": ")(0)
                dataResults(0, 2) = "Percentile"
            End If

            ' actualPlottedYValues doubles as the index of the last filled row. It is incremented
            ' before each row is written, so row 0 keeps the headers.
            Dim actualPlottedYValues As Integer = 0 'Actual number of plottedYValues seen on the graph (filtered data may be hidden).
            For i As Integer = 0 To seriesCount - 1
                If (teeChartName.Series(i).Active = True) Then
                    If (teeChartName.Series(i).YValues.Count > 0) Then
                        For j As Integer = 0 To teeChartName.Series(i).YValues.Count - 1

                            'Only display the filtered point if the highway point is actually visible
                            If (teeChartName.Name = "tcDiag") Then
                                ' The filter is looked up by point index alone, whatever the series. A
                                ' point past the data, as on a longer 1:1 or custom line, has no filter.
                                If (j < tcDiagData.Count AndAlso filteredPoint(j)) Then Continue For
                            End If

                            'Setup the labels for displaying mouseover information
                            Dim variableHasSampleInformation() As Object = Split(teeChartName.Series(i)(j).Label, vbCrLf)
                            Dim variableName() As Object = Split(variableHasSampleInformation(0), ": ")
                            actualPlottedYValues = actualPlottedYValues + 1
                            dataResults(actualPlottedYValues, 0) = variableName(UBound(variableName))
                            dataResults(actualPlottedYValues, 1) = teeChartName.Series(i).XValues(j) 'Add variable name and sample time
                            dataResults(actualPlottedYValues, 2) = teeChartName.Series(i).YValues(j)
                            If teeChartName.Name = "tcDiag" Then
                                ' A value of zero or below can't be plotted on a log axis, so it
                                ' is written as an empty cell instead. Example: an X of 0 with
                                ' chkLogScaleX checked leaves column 1 blank.
                                If (chkLogScaleX.Checked And dataResults(actualPlottedYValues, 1) <= 0) Then
                                    dataResults(actualPlottedYValues, 1) = ""
                                End If
                                If (chkLogScaleY.Checked And dataResults(actualPlottedYValues, 2) <= 0) Then
                                    dataResults(actualPlottedYValues, 2) = ""
                                End If

                                'Add the actual point values to the left of the selected point.
                                If (UBound(variableHasSampleInformation) >= 3) Then
                                    ' Val reads the leading number after ': ', so 'Depth: 12.5 mm'
                                    ' gives 12.5 and a field with no number gives 0. These values
                                    ' feed the sort and the colour grouping below.
                                    For j2 As Integer = 0 To mouseoverVariables.Count - 1
                                        dataResults(actualPlottedYValues, 3 + j2) = Val(Split(variableHasSampleInformation(4 + j2), ": ")(1))
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            'Update the number of points plotted on the graph
            totalPoints = actualPlottedYValues

            'Add the filtered data points (if the filter checkbox is checked)
            If (teeChartName.Name = "tcDiag") Then
                ' Sorts rows 1 to actualPlottedYValues on column 2 + cbColourVar.SelectedIndex,
                ' which is the column of mouseoverVariables(SelectedIndex - 1). The twelve-group
                ' walk below only works if these rows are in ascending order in that column.
                ' totalPoints, set just above, now marks the last sorted row.
                ArrayFunctions.arraySort2D(dataResults, 2 + cbColourVar.SelectedIndex(), False, False, 1, actualPlottedYValues)
                For i As Integer = 0 To seriesCount - 1
                    If (teeChartName.Series(i).Active = True) Then
                        If (teeChartName.Series(i).YValues.Count > 0) Then
                            For j As Integer = 0 To teeChartName.Series(i).YValues.Count - 1

                                'Only display the filtered point if the highway point is actually visible
                                Dim pointColour As Long = Colours.vbEWhite
                                ' This is a second pass over the same points. Only points whose
                                ' pointColour is -1 after the filteredPoint call are appended
                                ' after the sorted block. Points past the end of tcDiagData keep
                                ' the white default.
                                If j < tcDiagData.Count Then filteredPoint(j, pointColour)
                                If (pointColour = -1) Then 'filter not applied
                                    'Setup the labels for displaying mouseover information
                                    Dim variableHasSampleInformation() As Object = Split(teeChartName.Series(i)(j).Label, vbCrLf)
                                    Dim variableName() As Object = Split(variableHasSampleInformation(0), ": ")
                                    ' Rows appended here sit between totalPoints + 1 and
                                    ' actualPlottedYValues. The Excel chart later plots them as
                                    ' part of the grey 'Filtered Data' series.
                                    actualPlottedYValues = actualPlottedYValues + 1
                                    dataResults(actualPlottedYValues, 0) = variableName(UBound(variableName))
                                    dataResults(actualPlottedYValues, 1) = teeChartName.Series(i).XValues(j) 'Add variable name and sample time
                                    dataResults(actualPlottedYValues, 2) = teeChartName.Series(i).YValues(j)
                                    If teeChartName.Name = "tcDiag" Then
                                        If (chkLogScaleX.Checked And dataResults(actualPlottedYValues, 1) <= 0) Then
                                            dataResults(actualPlottedYValues, 1) = ""
                                        End If
                                        If (chkLogScaleY.Checked And dataResults(actualPlottedYValues, 2) <= 0) Then
                                            dataResults(actualPlottedYValues, 2) = ""
                                        End If

                                        'Add the actual point values to the left of the selected point.
                                        If (UBound(variableHasSampleInformation) >= 3) Then
                                            For j2 As Integer = 0 To mouseoverVariables.Count - 1
                                                dataResults(actualPlottedYValues, 3 + j2) = Val(Split(variableHasSampleInformation(4 + j2), ": ")(1))
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            ' Lets the form repaint before Excel starts or the text file is opened.
            Application.DoEvents()

            'Open a new Excel application OR a CSV file.

            If Strings.Right(outputFileName, 4) = ".xls" Or Strings.Right(outputFileName, 5) = ".xlsx" Or Strings.Right(outputFileName, 5) = ".xlsm" Then
                'Start a new Excel instance for excel data interaction
                pbTotal.Value = 0
                pbTotal.Visible = True
                ' A new Excel instance is started for each export and quit at the end. With screen
                ' updating off, the many chart changes below are not redrawn one by one.
                Dim excelAPP As New Excel.Application
                excelAPP.ScreenUpdating = False

                'Add a new workbook.
                Dim excelBook As Excel.Workbook = excelAPP.Workbooks.Add
                Dim excelSheet As Excel.Worksheet = excelBook.Sheets(1)
                ' Selecting every cell makes the font change below, made through
                ' excelAPP.Selection, apply to the whole sheet.
                excelSheet.Cells.Select()
                If oneGraph Then
                    With excelAPP.Selection.Font
                        .Name = "Tahoma"
                        .Size = 8
                    End With
                    ' The .xls format holds 65,536 rows including the header. Example: 70,000
                    ' points make 70,001 rows, so the counts drop to 65,535 and the range written
                    ' below shrinks to that many data rows.
                    If totalPoints + 1 > 65536 Then
                        MsgBox("The older versions of Excel only output 65,536 out of the " & CStr(totalPoints + 1) & " data points displayed.")
                        totalPoints = 65535
                        actualPlottedYValues = totalPoints
                    End If
                Else
                    ' .xlsx and .xlsm hold 1,048,576 rows, so the same cap applies at 1,048,575
                    ' data rows.
                    If totalPoints + 1 > 1048576 Then
                        MsgBox("The newest versions of Excel only output 1,048,576 out of the " & CStr(totalPoints + 1) & " data points displayed.")
                        totalPoints = 1048575
                        actualPlottedYValues = totalPoints
                    End If
                End If

                If exportGraph And teeChartName.Name = "tcDiag" And Not cumData Then
                    ArrayFunctions.arrayResize2d(dataResults, actualPlottedYValues, -1)
                End If

                excelSheet.Range("A1").Select()
                ' The whole array goes to the sheet in one Value assignment, sized
                ' actualPlottedYValues + 1 rows by 3 + mouseover columns; array rows beyond that
                ' range are not written. Sheet row r therefore holds array row r - 1, and the R1C1
                ' series formulas below depend on that.
                excelSheet.Range("A1").Resize(actualPlottedYValues + 1, 3 + mouseoverVariables.Count()).Value = dataResults
                excelBook.Sheets("Sheet1").Select
                ' This relies on Excel's default name Sheet1 for the first sheet of a new
                ' workbook. The series formulas refer to the renamed tab.
                excelBook.Sheets("Sheet1").Name = "Data"

                If (exportGraph = True) Then
                    ' The new chart sheet is expected to be named Chart1 and becomes Graph. Its
                    ' code module is the one that later receives the .xlsm macro.
                    excelBook.Charts.Add
                    excelBook.Charts("Chart1").Select
                    excelBook.Sheets("Chart1").Name = "Graph"
                    excelAPP.ActiveWindow.Zoom = 100
                    Dim excelChart As Excel.Chart = excelBook.ActiveChart()
                    Try
                        ' The type of series 0 picks the Excel chart type. If series 0 can't be
                        ' stored in pointSeries, the assignment throws, and the catch stores it in
                        ' lineSeries and draws lines without markers.
                        pointSeries = teeChartName.Series(0)
                        excelChart.ChartType = Excel.XlChartType.xlXYScatter
                    Catch ex As Exception
                        lineSeries = teeChartName.Series(0)
                        excelChart.ChartType = Excel.XlChartType.xlXYScatterLinesNoMarkers
                    End Try
                    ' With auto-scaling off, the font sizes set here stay fixed when the chart is
                    ' resized.
                    excelChart.ChartArea.AutoScaleFont = False
                    If oneGraph Then
                        excelChart.ChartArea.Font.Name = "Tahoma"
                        excelChart.ChartArea.Font.Size = 14
                    Else
                        excelChart.ChartArea.Font.Size = 16
                    End If
                    excelChart.PlotArea.Interior.ColorIndex = Excel.Constants.xlNone

                    Try
                        ' Copies the bottom axis limits to the category axis; if Excel rejects
                        ' that, the value axis gets the left axis limits instead. Both axes are
                        ' set again after the series exist.
                        excelChart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).MinimumScale = teeChartName.Axes.Bottom.Minimum
                        excelChart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).MaximumScale = teeChartName.Axes.Bottom.Maximum
                    Catch ex As Exception
                        excelChart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).MinimumScale = teeChartName.Axes.Left.Minimum
                        excelChart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).MaximumScale = teeChartName.Axes.Left.Maximum
                    End Try

                    'Delete all the default series available in excel
                    Dim numExcelSeries As Integer = excelChart.SeriesCollection().Count
                    ' Index 1 is deleted each time because the collection renumbers after every
                    ' delete. The count is taken once, before the loop.
                    For i As Integer = 1 To numExcelSeries
                        excelChart.SeriesCollection(1).Delete()
                    Next
                    excelChart = Nothing

                    'Add filtered data to the excel chart
                    If (teeChartName.Name = "tcDiag" And Not cumData) Then
                        'Create 12 new groups based on the first chart settings
                        Dim colourVarSelectedIndex As Integer
                        Dim minimumValue As Double, maximumValue As Double
                        ' SelectedIndex 0 leaves both limits at 0, so every group boundary is 0.
                        If (cbColourVar.SelectedIndex() > 0) Then
                            Dim colourVarID As Integer
                            For j As Integer = 0 To mouseoverVariables.Count - 1
                                With mouseoverVariables(j)
                                    If (.title = CStr(cbColourVar.SelectedItem)) Then
                                        colourVarID = mouseoverVariables(j).ID
                                        colourVarSelectedIndex = Global.Common.lanneRio.Excel.getVarParam(colourVarID, "xOrder")
                                        Exit For
                                    End If
                                End With
                            Next

                            If chkColourLog.Checked Then
                                ' A log colour scale needs a positive lower limit, so a minimum of
                                ' zero or below is replaced by 0.0001.
                                minimumValue = If(Val(mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum) > 0, mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum, "0.0001")
                                maximumValue = mouseoverVariables(cbColourVar.SelectedIndex - 1).maximum
                            Else
                                minimumValue = mouseoverVariables(cbColourVar.SelectedIndex - 1).minimum
                                maximumValue = mouseoverVariables(cbColourVar.SelectedIndex - 1).maximum
                            End If
                        End If

                        ' i is the array row where the next colour group starts, and
                        ' variableGroupCount is the first row not yet assigned to a group.
                        Dim i As Integer = 1

                        'Create the 12 variable groups
                        Dim variableGroupCount As Integer = 1
                        Dim lowerLimit As Double
                        Dim nextLimit As Double = minimumValue
                        Dim nextGroupSeriesColour As Long
                        ' Each of the twelve groups covers one twelfth of the colour range. Its
                        ' colour comes from Colours.scaleColour at the midpoint of its two limits.
                        For variableGroupNum As Integer = 1 To 12

                            'Create the variables for the current group
                            If chkColourLog.Checked Then
                                lowerLimit = nextLimit
                                ' On a log scale the limits are evenly spaced in log10. Example: a
                                ' minimum of 0.01 and a maximum of 100 span -2 to 2, so group 1
                                ' runs from 0.01 to 10^(-2 + 4/12) ≈ 0.0215 and group 12 ends at
                                ' 100.
                                nextLimit = 10.0 ^ (Log10(minimumValue) + (variableGroupNum / 12.0 * (Log10(maximumValue) - Log10(minimumValue))))
                                nextGroupSeriesColour = Colours.scaleColour((lowerLimit + nextLimit) / 2.0, minimumValue, maximumValue, colourVarSelectedIndex, True, expandedColourScale)
                            Else
                                lowerLimit = nextLimit
                                ' Linear example: a minimum of 0 and a maximum of 12 give limits
                                ' 1, 2, ... 12, so group 1 covers 0 to 1 and takes its colour at
                                ' 0.5.
                                nextLimit = minimumValue + (variableGroupNum / 12.0 * (maximumValue - minimumValue))
                                nextGroupSeriesColour = Colours.scaleColour((lowerLimit + nextLimit) / 2.0, minimumValue, maximumValue, colourVarSelectedIndex, False, expandedColourScale)
                            End If

                            'Add the data points to the chart and set the point stylings
                            excelBook.ActiveChart.SeriesCollection.NewSeries
                            Dim excelCurrentSeries As Object = excelBook.ActiveChart.SeriesCollection(excelBook.ActiveChart.SeriesCollection.count)
                            ' Legend text uses two decimals, for example '0.00 to 1.00'.
                            excelCurrentSeries.Name = Format(lowerLimit, "F2") & " to " & Format(nextLimit, "F2")
                            excelCurrentSeries.MarkerForegroundColor = -2 'Split the foreground and background colours.
                            excelCurrentSeries.Format.Line.Visible = 0 'Make series lines invisible
                            excelCurrentSeries.Format.Fill.ForeColor.RGB = nextGroupSeriesColour
                            ' Marker style 8 is Excel's circle marker.
                            excelCurrentSeries.MarkerStyle = 8
                            excelCurrentSeries.MarkerSize = 4

                            'Add data associated with this variable group
                            If variableGroupCount <= totalPoints Then
                                ' Walks up the sorted rows while the colour value is at most this
                                ' group's upper limit, stopping after totalPoints. Values below
                                ' the minimum therefore fall into group 1, and values above the
                                ' maximum are left for the grey series.
                                While dataResults(variableGroupCount, 2 + cbColourVar.SelectedIndex()) <= nextLimit
                                    variableGroupCount = variableGroupCount + 1
                                    If (variableGroupCount > totalPoints) Then Exit While
                                End While
                            End If

                            'Finally, add all the data points to the series in one fell swoop.
                            If (variableGroupCount > i) Then
                                With excelCurrentSeries
                                    .ChartType = Excel.XlChartType.xlXYScatter
                                    .XValues = "=Data!R" & CStr(i + 1) & "C2:R" & CStr(variableGroupCount) & "C2"
                                    .Values = "=Data!R" & CStr(i + 1) & "C3:R" & CStr(variableGroupCount) & "C3"
                                End With
                                i = variableGroupCount
                            End If
                            excelCurrentSeries = Nothing
                        Next

                        'Add any other points that fell out of the set bounds
                        If (variableGroupCount <= actualPlottedYValues) Then
                            ' Rows left after the twelfth group form one grey series spanning
                            ' sheet rows variableGroupCount + 1 to actualPlottedYValues + 1. These
                            ' are the rows above the maximum and the filtered points appended
                            ' after totalPoints.
                            excelBook.ActiveChart.SeriesCollection.NewSeries
                            Dim excelCurrentSeries As Object = excelBook.ActiveChart.SeriesCollection(excelBook.ActiveChart.SeriesCollection.count)
                            With excelCurrentSeries
                                .Name = "Filtered Data"
                                .MarkerForegroundColor = -2 'Split the foreground and background colours.
                                .Format.Line.Visible = 0 'Make series lines invisible
                                .Format.Fill.ForeColor.RGB = Colours.vbEGray
                                .MarkerStyle = 8
                                .MarkerSize = 3
                                .ChartType = Excel.XlChartType.xlXYScatter
                                .XValues = "=Data!R" & CStr(variableGroupCount + 1) & "C2:R" & CStr(actualPlottedYValues + 1) & "C2"
                                .Values = "=Data!R" & CStr(variableGroupCount + 1) & "C3:R" & CStr(actualPlottedYValues + 1) & "C3"
                            End With
                            excelCurrentSeries = Nothing
                        End If

                    Else
                        ' Without colour groups, consecutive rows with the same name in column 0
                        ' become one line series. i is the sheet row where the current series
                        ' starts, which is array row i - 1.
                        Dim i As Integer = 2 'Row Number from data array
                        seriesCount = 0 'Excel Series Number
                        Dim firstSeriesName As String = dataResults(1, 0)
                        For row As Integer = 2 To UBound(dataResults)
                            ' A series closes at the last row or where the next row's name
                            ' differs. Example: if rows 1–3 are named A and rows 4–5 are named B,
                            ' A closes at row 3 with sheet rows 2 to 4, then B closes at row 5
                            ' with sheet rows 5 to 6.
                            If (row = UBound(dataResults)) OrElse (dataResults(row + 1, 0) <> firstSeriesName) Then
                                seriesCount = seriesCount + 1
                                ' The check runs before the series is added, so at most 255 series
                                ' reach the chart.
                                If (seriesCount = 256) Then
                                    MsgBox("Excel only allows 256 series on a single chart, so only the first 256 series have been exported.")
                                    Exit For
                                End If
                                'Add the data points to the chart and set the point stylings
                                excelBook.ActiveChart.SeriesCollection.NewSeries
                                excelBook.ActiveChart.SeriesCollection(seriesCount).ChartType = Excel.XlChartType.xlXYScatterLinesNoMarkers
                                excelBook.ActiveChart.SeriesCollection(seriesCount).XValues = "=Data!R" & CStr(i) & "C2:R" & CStr(row + 1) & "C2"
                                excelBook.ActiveChart.SeriesCollection(seriesCount).Values = "=Data!R" & CStr(i) & "C3:R" & CStr(row + 1) & "C3"
                                ' The name is a formula pointing at column A of the series' first
                                ' row, so the legend text follows that sheet cell.
                                excelBook.ActiveChart.SeriesCollection(seriesCount).Name = "=Data!R" & CStr(i) & "C1"
                                ' Excel series n takes the colour of the first point of TeeChart
                                ' series n - 1. This only matches if the rows were grouped in the
                                ' chart's own series order.
                                excelBook.ActiveChart.SeriesCollection(seriesCount).Border.Color = teeChartName.Series(seriesCount - 1)(0).Color
                                i = row + 2
                                If row < UBound(dataResults) Then firstSeriesName = dataResults(row + 1, 0)
                            End If
                        Next
                    End If

                    'change the x and y axis labels, turn on gridlines, and set axis scales
                    Dim excelXAxis As Excel.Chart = excelBook.ActiveChart()
                    If (teeChartName.Axes.Bottom.Logarithmic = True) Then
                        ' A log axis can't show values of zero or below, so the scale goes
                        ' logarithmic only when the smallest value is positive and stays linear
                        ' otherwise.
                        excelXAxis.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).ScaleType = If(teeChartName.Axes.Bottom.MinXValue > 0, Excel.XlTrendlineType.xlLogarithmic, Excel.XlTrendlineType.xlLinear)
                    End If
                    If (teeChartName.Axes.Left.Logarithmic = True) Then
                        excelXAxis.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).ScaleType = If(teeChartName.Axes.Left.MinYValue > 0, Excel.XlTrendlineType.xlLogarithmic, Excel.XlTrendlineType.xlLinear)
                    End If
                    excelXAxis = Nothing

                    excelBook.ActiveChart.Location(Excel.XlChartLocation.xlLocationAsNewSheet)


                    ' A passed-in name always wins. Otherwise the title falls back to the colour
                    ' variable's name when SelectedIndex is 2 or more, and to the TeeChart header
                    ' when it is lower.
                    If chartName = "" Then
                        If cbColourVar.SelectedIndex >= 2 Then
                            chartName = CStr(cbColourVar.SelectedItem)
                        Else
                            chartName = teeChartName.Header.Text
                        End If
                    End If

                    'Display a chart title, legendm and other details.
                    With excelBook.ActiveChart
                        .HasTitle = True
                        .ChartTitle.Characters.Text = chartName
                        .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).HasTitle = True
                        .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).AxisTitle.Characters.Text = teeChartName.Axes.Bottom.Title.Caption
                        .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).HasMajorGridlines = True
                        .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).HasTitle = True
                        .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).AxisTitle.Characters.Text = teeChartName.Axes.Left.Title.Caption
                        .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).HasMajorGridlines = True
                        ' Only tcCum and tcTotal get a placed legend here. The tcDiag legend may
                        ' later be replaced by the pasted picture.
                        If (teeChartName.Name = "tcCum") Then
                            .SetElement(Office.MsoChartElementType.msoElementLegendRight)
                            .Legend.Font.Size = 6
                        ElseIf (teeChartName.Name = "tcTotal") Then
                            .SetElement(Office.MsoChartElementType.msoElementLegendBottom)
                            .Legend.Font.Size = 10
                        End If
                        .PlotArea.Format.Line.Visible = Office.MsoTriState.msoTrue
                        excelBook.ActiveChart.PlotArea.Format.Line.ForeColor.RGB = Colours.vbEBlack
                    End With

                    'Add minor tick marks if the first axes are logarithmic
                    With excelBook.ActiveChart
                        ' Minor gridlines are added only when the axis is logarithmic and its
                        ' minimum is above zero.
                        If (teeChartName.Axes.Bottom.Logarithmic = True And teeChartName.Axes.Bottom.Minimum > 0.0) Then
                            .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).ScaleType = Excel.XlTrendlineType.xlLogarithmic
                            .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).HasMajorGridlines = True
                            .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).HasMinorGridlines = True
                        End If
                        If (teeChartName.Axes.Left.Logarithmic = True And teeChartName.Axes.Left.Minimum > 0.0) Then
                            .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).ScaleType = Excel.XlTrendlineType.xlLogarithmic
                            .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).HasMajorGridlines = True
                            .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).HasMinorGridlines = True
                        End If
                    End With

                    'change the y axis labels and have it cross at the minimum x axis value.
                    Dim excelYAxis As Object = excelBook.ActiveChart().Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary)
                    excelYAxis.MinimumScale = teeChartName.Axes.Bottom.Minimum
                    excelYAxis.MaximumScale = teeChartName.Axes.Bottom.Maximum
                    excelYAxis = Nothing

                    Dim excelXAxisDiff As Object = excelBook.ActiveChart().Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary)
                    ' Percentile-style charts get a fixed 0 to 100 value axis with ticks every 10:
                    ' cumulative tcDiag, tcCum unless graphType is 1 (the chainage layout), and
                    ' tcTotal. All other charts copy the left axis limits.
                    If cumData Or (graphType <> 1 And teeChartName.Name = "tcCum") Or teeChartName.Name = "tcTotal" Then 'If its a cumulative dist or an 'in order' graph:
                        excelXAxisDiff.MinimumScale = 0
                        excelXAxisDiff.MaximumScale = 100
                        excelXAxisDiff.MinorUnit = 10
                        excelXAxisDiff.MajorUnit = 10
                    Else
                        excelXAxisDiff.MinimumScale = teeChartName.Axes.Left.Minimum
                        excelXAxisDiff.MaximumScale = teeChartName.Axes.Left.Maximum
                    End If
                    excelXAxisDiff.ReversePlotOrder = False
                    excelXAxisDiff.DisplayUnit = Excel.Constants.xlNone
                    excelXAxisDiff = Nothing

                    excelBook.ActiveChart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).AxisTitle.Font.Size = 18
                    excelBook.ActiveChart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).Crosses = Excel.XlAxisCrosses.xlAxisCrossesCustom
                    ' Each axis crosses the other at its minimum, so the axes meet at the
                    ' lower-left corner even when a range does not start at zero.
                    excelBook.ActiveChart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).CrossesAt = excelBook.ActiveChart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).MinimumScale

                    excelBook.ActiveChart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).AxisTitle.Font.Size = 18
                    excelBook.ActiveChart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).Crosses = Excel.XlAxisCrosses.xlAxisCrossesCustom
                    excelBook.ActiveChart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).CrossesAt = excelBook.ActiveChart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).MinimumScale

                    'Modify the chart properties
                    excelBook.ActiveChart.ChartTitle.Font.Size = 18
                    ' The legend font is set for every chart; for tcDiag with mouseover variables
                    ' the legend is deleted further down.
                    excelBook.ActiveChart.Legend.Font.Size = 10

                    If (teeChartName.Name = "tcDiag") And mouseoverVariables.Count > 0 Then
                        'Copy the legend to the excel chart
                        Dim img As New Bitmap(gbLegend.ClientRectangle.Width, gbLegend.ClientRectangle.Height)
                        gbLegend.DrawToBitmap(img, gbLegend.ClientRectangle)
                        Clipboard.SetImage(img)
                        excelBook.ActiveChart.Paste

                        'If its a test graph, then add VBA code to the project to add label information when the user mouses over a point.
                        Dim outputWorksheetName As String = "Data"
                        ' These names become the tab names and, in the generated macro, the data
                        ' sheet's code name.
                        Dim graphWorksheetName As String = "Graph"
                        ' Only these preset and index combinations rename the sheets used by the
                        ' macro; any other keeps the names Data and Graph.
                        If _cbPrevSettings_1.Text = "STL Overlay and LDEs" Then
                            If cbColourVar.SelectedIndex() = 2 Then
                                outputWorksheetName = "Data1"
                                graphWorksheetName = "Granular Overlay"
                            ElseIf cbColourVar.SelectedIndex() = 3 Then
                                outputWorksheetName = "Data2"
                                graphWorksheetName = "LDE (Basecourse)"
                            ElseIf cbColourVar.SelectedIndex() = 4 Then
                                outputWorksheetName = "Data3"
                                graphWorksheetName = "LDE (Subgrade)"
                            End If
                        ElseIf _cbPrevSettings_1.Text = "STL Drainage" Then
                            If cbColourVar.SelectedIndex() = 2 Then
                                outputWorksheetName = "Data4"
                                graphWorksheetName = "Drainage Priority (Local)"
                            ElseIf cbColourVar.SelectedIndex() = 3 Then
                                outputWorksheetName = "Data5"
                                graphWorksheetName = "Drainage Priority (Network)"
                            End If
                        End If

                        ' Only .xlsm output gets the mouse-over macro, and the macro-enabled save
                        ' format below keeps it in the file.
                        If Strings.Right(outputFileName, 5) = ".xlsm" Then
                            Dim Chart As Microsoft.Vbe.Interop.VBComponent
                            ' The macro refers to the data sheet by its code name, so one component
                            ' must carry outputWorksheetName. The code names are still "Sheet1" and
                            ' "Chart1" even after the tabs were renamed "Data" and "Graph", which is
                            ' why they are found here. Example: "Data4" makes the chart "Chart4". Its
                            ' module receives the macro.
                            For i As Integer = 1 To excelBook.VBProject.VBComponents.Count
                                If excelBook.VBProject.VBComponents.Item(i).Name = "Sheet1" Then
                                    excelBook.VBProject.VBComponents.Item(i).Name = outputWorksheetName
                                ElseIf excelBook.VBProject.VBComponents.Item(i).Name = "Chart1" Then
                                    excelBook.VBProject.VBComponents.Item(i).Name = Replace(outputWorksheetName, "Data", "Chart")
                                    Chart = excelBook.VBProject.VBComponents.Item(i)
                                End If
                            Next i

                            ' The tabs are renamed to match, so the series formulas and the code
                            ' name used by the macro point at the same sheet.
                            excelBook.Sheets("Data").Name = outputWorksheetName
                            excelBook.Sheets("Graph").Name = graphWorksheetName
                            ' The colour variable sits in array column 2 + SelectedIndex, which is
                            ' sheet column 3 + SelectedIndex because sheet columns start at 1.
                            ' Example: SelectedIndex 2 gives column 5.
                            Dim seriesIndex As String = cbColourVar.SelectedIndex + 3

                            'Add the debug variable and functions
                            Dim code As String
                            ' The generated handler runs in Excel on each mouse move over the
                            ' chart. runningMacro blocks re-entry while it works, and lastPoint
                            ' holds the point whose label is cleared on the next move.
                            code += "Public runningMacro As Boolean" & vbCr
                            code += "Public lastPoint As Object" & vbCr & vbCr
                            code += "Private Sub Chart_MouseMove(ByVal Button As Long, ByVal Shift As Long, ByVal x As Long, ByVal y As Long)" & vbCr
                            code += "    If runningMacro Then Exit Sub" & vbCr
                            code += "    runningMacro = True" & vbCr & vbCr
                            code += "    If Not (lastPoint Is Nothing) Then lastPoint.HasDataLabel = False" & vbCr
                            code += "    Set lastPoint = Nothing" & vbCr & vbCr
                            code += "    Dim hitObj As XlChartItem" & vbCr
                            code += "    Dim sIndex As Long" & vbCr
                            code += "    Dim pStart As Long" & vbCr
                            code += "    Dim pIndex As Long" & vbCr
                            code += "    Dim s As Series" & vbCr
                            code += "    Dim p As Point" & vbCr
                            code += "    Dim tStr As String" & vbCr & vbCr
                            code += "    Const colChainage = 4" & vbCr
                            code += "    Const colMouseover = " & seriesIndex & vbCr & vbCr
                            ' GetChartElement reports what lies under the cursor. For a series it
                            ' also returns the series index and the 1-based point index.
                            code += "    Me.GetChartElement x, y, hitObj, sIndex, pIndex" & vbCr & vbCr
                            code += "    If (hitObj = xlSeries) Then" & vbCr
                            code += "        Set s = Me.SeriesCollection(sIndex)" & vbCr
                            code += "        Set p = s.Points(pIndex)" & vbCr
                            ' The series' first sheet row is read from its formula. Example: in
                            ' '=SERIES(,Data4!$B$12:$B$40,Data4!$C$12:$C$40,1)' the text before
                            ' the first ':' ends in '$B$12', and the digits after its last '$'
                            ' give 12. A one-cell series has no ':', so the cut is made at the
                            ' last comma instead.
                            code += "        If (InStr(s.Formula, "":"") > 0) Then" & vbCr
                            code += "            tStr = Left(s.Formula, InStr(s.Formula, "":"") - 1)" & vbCr
                            code += "            pStart = CLng(Mid(tStr, InStrRev(tStr, ""$"") + 1))" & vbCr
                            code += "        Else" & vbCr
                            code += "            tStr = Left(s.Formula, InStrRev(s.Formula, "","") - 1)" & vbCr
                            code += "            pStart = CLng(Mid(tStr, InStrRev(tStr, ""$"") + 1))" & vbCr
                            code += "        End If" & vbCr & vbCr
                            code += "        Dim i As Long" & vbCr
                            ' Excel leaves hidden rows out of the plot, so each hidden row among
                            ' the earlier points pushes pIndex one row further. This keeps the
                            ' label on the row that was actually drawn.
                            code += "        Do While (i < pIndex)" & vbCr
                            code += "            If (" & outputWorksheetName & ".Rows(pStart + i).Hidden) Then pIndex = pIndex + 1" & vbCr
                            code += "            i = i + 1" & vbCr
                            code += "        Loop" & vbCr & vbCr
                            ' Row pStart + pIndex - 1 is the point's sheet row. The label shows
                            ' column A, then the chainage from column 4, then the colour value
                            ' from colMouseover rounded to one decimal after the graph sheet's
                            ' name.
                            code += "        tStr = " & outputWorksheetName & ".Cells(pStart + pIndex - 1, 1)" & vbCr
                            code += "        If colChainage > 0 Then tStr = tStr & vbCrLf & ""Chainage "" & " & outputWorksheetName & ".Cells(pStart + pIndex - 1, colChainage) & vbNewLine & """ & graphWorksheetName & " "" & Math.Round(" & outputWorksheetName & ".Cells(pStart + pIndex - 1, colMouseover), 1)" & vbCr & vbCr
                            code += "        p.HasDataLabel = True" & vbCr
                            code += "        With p.DataLabel" & vbCr
                            code += "            .Text = tStr" & vbCr
                            code += "            .HorizontalAlignment = xlLeft" & vbCr
                            code += "            .Format.Fill.BackColor.RGB = RGB(255, 255, 255)" & vbCr
                            code += "            .Format.Line.Weight = 1" & vbCr
                            code += "        End With" & vbCr
                            code += "    End If" & vbCr
                            code += "    Set lastPoint = p" & vbCr
                            code += "    runningMacro = False" & vbCr
                            code += "End Sub"

                            ' The macro goes into the chart sheet's module found above, where
                            ' Chart_MouseMove acts as that chart's event handler.
                            Chart.CodeModule.AddFromString(code)
                        End If
                    End If

                    'Change the legend variables
                    excelBook.ActiveChart.Legend.Select()
                    ' For tcDiag with mouseover variables, the pasted legend picture stands in for
                    ' Excel's own legend, so that legend is deleted.
                    If (teeChartName.Name = "tcDiag" And mouseoverVariables.Count > 0) Then
                        excelAPP.Selection.Delete
                    Else
                        excelAPP.Selection.Font.Size = 10
                    End If

                    'Release the excel object from memory.
                    If Runtime.InteropServices.Marshal.IsComObject(excelSheet) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(excelSheet)
                    ' Only the worksheet reference is released here; the workbook and the
                    ' application are released after saving.
                    excelSheet = Nothing
                    ' With alerts off, SaveAs below does not stop on prompts such as overwriting
                    ' an existing file.
                    excelAPP.DisplayAlerts = False
                    excelAPP.ScreenUpdating = True

                    'Change the series plot order so that the average is displayed as the outer-most polygon.
                    If (cumulativeChart) And _chkTotalGraphType_0.Checked Then
                        ' The search starts at series 1 and steps past every leading title that
                        ' contains the combined phrase. averageSeries ends at the first TeeChart
                        ' series without it.
                        Dim averageSeries As Integer = 1
                        While (InStr(teeChartName.Series(averageSeries).Title, "Combined Cumulative Distribution") <> 0)
                            averageSeries = averageSeries + 1
                        End While
                        ' After the line-series branch, seriesCount holds the number of Excel
                        ' series made, not the TeeChart count. Example: averageSeries 2 gives
                        ' Excel series 3 onward plot orders 1, 2, and so on; the last Excel series
                        ' is then drawn as a thick brown dotted line.
                        For i As Integer = averageSeries + 1 To seriesCount
                            excelBook.ActiveChart.SeriesCollection(i).PlotOrder = i - averageSeries
                        Next
                        excelBook.ActiveChart.SeriesCollection(seriesCount).Border.Color = Colours.vbEBrown
                        excelBook.ActiveChart.SeriesCollection(seriesCount).Border.LineStyle = Excel.XlLineStyle.xlDot
                        excelBook.ActiveChart.SeriesCollection(seriesCount).Border.Weight = Excel.XlBorderWeight.xlThick
                    End If
                End If

                'If it is an .xls file, then save it as an excel 97-2003 workbook.
                If Strings.Right(outputFileName, 4) = ".xls" Then
                    ' The format follows the extension: .xls is saved in the 97-2003 workbook
                    ' format, .xlsx without macros, and .xlsm with them.
                    excelBook.SaveAs(outputFileName, FileFormat:=Excel.XlFileFormat.xlExcel8)
                ElseIf Strings.Right(outputFileName, 5) = ".xlsx" Then
                    excelBook.SaveAs(outputFileName, FileFormat:=Excel.XlFileFormat.xlOpenXMLWorkbook)
                ElseIf Strings.Right(outputFileName, 5) = ".xlsm" Then
                    excelBook.SaveAs(outputFileName, FileFormat:=Excel.XlFileFormat.xlOpenXMLWorkbookMacroEnabled)
                End If

                'Release the excel objects from memory.
                excelAPP.DisplayAlerts = True
                ' The file is already saved, so the workbook closes without saving again. Each COM
                ' object is then fully released and Excel is quit, so the instance started above
                ' can end.
                excelBook.Close(SaveChanges:=False)
                If Runtime.InteropServices.Marshal.IsComObject(excelBook) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(excelBook)
                excelBook = Nothing
                excelAPP.Quit()
                If Runtime.InteropServices.Marshal.IsComObject(excelAPP) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(excelAPP)
                excelAPP = Nothing

                pbTotal.Visible = False

            Else
                ' Any extension other than the three Excel ones gets plain comma-separated lines
                ' through file number 1. No row cap and no graph apply here, and values are
                ' written as they are, without quoting.
                FileOpen(1, outputFileName, OpenMode.Output)

                ' The same header row and data rows as the workbook's data sheet, one line each.
                For i As Integer = 0 To actualPlottedYValues
                    ' Row 0 is the header. Empty cells, such as blanked log-scale values, give
                    ' empty fields.
                    Dim newDataRow As String = dataResults(i, 0)
                    For j As Integer = 1 To 2 + mouseoverVariables.Count()
                        newDataRow += "," & dataResults(i, j)
                    Next

                    PrintLine(1, newDataRow)
                Next

                FileClose(1)
            End If

        Finally
            ' Runs on normal completion, on the early Exit Sub and when an exception passes
            ' through, so the form never stays locked.
            pbNetwork.Visible = False
            frmOptions.Enabled = True
            frmButtons.Enabled = True
            butSwitchAxes.Enabled = True
        End Try
    End Sub
#End Region 'Export Data

End Class
