' Draws cumulative-distribution or chainage graphs of the selected variables on the tcCum chart.
' It also handles the lane menu, the range-selection menu and a percentile lookup on the same
' form. refreshTCGraph sets the axes from each variable's parameters. It then loads each file's
' sheets through lanneRio.Excel and builds one series per file, variable and chainage range from
' the shared cumCurrDisp and cumCurrData lists, filled just before each dispParam call. The menu
' handlers re-run refreshTCGraph, or createGraph on the second tab. getParam reuses the detail
' table already loaded whenever the file name matches lanneRio.Excel.xlDetailFile.
Option Strict Off
Option Explicit On

Imports Common

Partial Friend Class frmGraphs
	Inherits System.Windows.Forms.Form

    Public Sub refreshTCGraph(Optional ByRef tLane As String = "")
        Dim currX, minX, maxX, currY, minY, maxY As Double
        Dim currRec, tSect As Integer
        Dim recOK As Boolean
        Dim loopVar, loopVar2 As Object, startFile, endFile As Integer
        Dim tSource, tLUV, firstPoint, lastPoint As List(Of Double)
        Dim seriesTitle As String
        Dim rainbow, colLightDark As Long
        Dim percDiff, tScale, maxScale As Double
        Dim tBool, logScale As Boolean
        Dim fileBase As String
        Dim tempDetail, tempDev As DataTable
        Dim tempModel As DataTable
        Dim tempConstruction As DataTable
        Dim tCol As List(Of Integer)
        Dim currDate As Double
        Dim pointCountShown As Integer

        ' Starts each redraw with cleared scale records and no series, so series from a previous
        ' lane or range never stay on the chart.
        Array.Clear(graphScales, 0, graphScales.Length)

        tcCum.RemoveAllSeries()

        startFile = 0
        endFile = lanneRio.DirSearch.lstFiles.Count - 1
        pbNetworkCD.Minimum = startFile
        pbNetworkCD.Maximum = endFile
        pbNetworkCD.Value = 0
        ' With the network box ticked, every file in the directory list is plotted and the
        ' progress bar and abort button track the loop. Otherwise the range collapses to the
        ' single file whose base name equals currFileBase.
        If chkNetworkCD.Checked = True Then
            pbNetworkCD.Visible = True
            butAbortNetworkCD.Visible = True
        Else
            'with network unchecked, work out where current file is and only plot for that one.
            For loopVar = 0 To lanneRio.DirSearch.lstFiles.Count - 1
                ' Entries hold text before a "|"; the part after it is the file name.
                fileBase = Mid(lanneRio.DirSearch.lstFiles(loopVar), InStr(lanneRio.DirSearch.lstFiles(loopVar), "|") + 1)
                ' Removes the last 11 characters, the length of the "_Detail.xls" suffix that is
                ' appended again when xlDetailFile is set.
                fileBase = lanneRio.StringFunctions.RChop(fileBase, 11)
                If fileBase = currFileBase Then Exit For
            Next
            ' Start and end are the same index, so the file loop below runs exactly once.
            startFile = loopVar
            endFile = loopVar
            pbNetworkCD.Visible = False
            butAbortNetworkCD.Visible = False
        End If
        ' Lets the progress bar and abort button repaint before the long file loop blocks the UI
        ' thread.
        System.Windows.Forms.Application.DoEvents()

        minY = 9999
        maxY = 0
        logScale = False
        ' The value axis spans the union of all selected variables' xMin..xMax. It turns
        ' logarithmic if any one variable asks for it.
        For loopVar = 0 To selectedVariableNames(0).Count - 1
            minY = Math.Min(minY, Val(lanneRio.Excel.getVarParam(selectedVariables(0)(loopVar), "xMin")))
            maxY = Math.Max(maxY, Val(lanneRio.Excel.getVarParam(selectedVariables(0)(loopVar), "xMax")))
            logScale = logScale Or (lanneRio.Excel.getVarParam(selectedVariables(0)(loopVar), "yaxis") = "Logarithmic")
        Next
        ' A logarithmic axis cannot show zero or negatives, so a minimum of 0 or less forces a
        ' linear axis.
        If minY <= 0 Then logScale = False
        chkLogScale.Checked = False
        chkLogScaleCh.Checked = False
        ' graphType 2 lets the count axis pick its own minimum; types 0 and 1 use the fixed
        ' minimum set below.
        tcCum.Axes.Left.AutomaticMinimum = (graphType = 2)
        tcCum.Axes.Left.AutomaticMinimum = (graphType = 2)
        ' Types 0 and 2 put the variable on the bottom axis and a 0 to 100 percentage or count on
        ' the left. Any other type plots the variable against chainage on the left axis.
        If (graphType = 0) Or (graphType = 2) Then
            tcCum.Axes.Left.Minimum = 0
            tcCum.Axes.Left.Maximum = 100
            tcCum.Axes.Left.Logarithmic = False
            tcCum.Axes.Left.Increment = getInc(0, 100)
            tcCum.Axes.Bottom.AutomaticMinimum = False
            tcCum.Axes.Bottom.AutomaticMinimum = False
            tcCum.Axes.Bottom.Minimum = minY
            tcCum.Axes.Bottom.Maximum = maxY
            tcCum.Axes.Bottom.Increment = getInc(minY, maxY)

            If graphType = 0 Then
                chkLogScale.Checked = logScale
                CType(tcCum.Axes.Left.Title, Steema.TeeChart.Drawing.TextShape).Text = "Percentage of samples < x"
                tcCum.Axes.Bottom.Logarithmic = logScale
            Else
                chkLogScale.Checked = False
                CType(tcCum.Axes.Left.Title, Steema.TeeChart.Drawing.TextShape).Text = "Number of occurances"
                tcCum.Axes.Bottom.Logarithmic = False
            End If
            If selectedVariableNames(0).Count = 1 Then
                CType(tcCum.Axes.Bottom.Title, Steema.TeeChart.Drawing.TextShape).Text = selectedVariableNames(0)(0)
            ElseIf selectedVariableNames(0).Count > 1 Then
                CType(tcCum.Axes.Bottom.Title, Steema.TeeChart.Drawing.TextShape).Text = "<Multiple Variables>"
            End If
        Else
            ' Chainage view: the bottom axis starts at 0 to 10 km with an automatic minimum, and
            ' the variable's range goes on the left axis.
            CType(tcCum.Axes.Bottom.Title, Steema.TeeChart.Drawing.TextShape).Text = "Chainage (km)"
            tcCum.Axes.Bottom.Minimum = 0
            tcCum.Axes.Bottom.Maximum = 10
            tcCum.Axes.Bottom.Logarithmic = False
            tcCum.Axes.Bottom.AutomaticMinimum = True
            tcCum.Axes.Bottom.AutomaticMinimum = True
            tcCum.Axes.Bottom.Increment = getInc(minY, maxY)
            chkLogScaleCh.Checked = logScale
            tcCum.Axes.Left.Minimum = minY
            tcCum.Axes.Left.Maximum = maxY
            tcCum.Axes.Left.Logarithmic = logScale
            tcCum.Axes.Left.Increment = getInc(minY, maxY)
            If selectedVariableNames(0).Count = 1 Then
                CType(tcCum.Axes.Left.Title, Steema.TeeChart.Drawing.TextShape).Text = selectedVariableNames(0)(0)
            ElseIf selectedVariableNames(0).Count > 1 Then
                CType(tcCum.Axes.Left.Title, Steema.TeeChart.Drawing.TextShape).Text = "<Multiple Variables>"
            End If
        End If
        minY = 9999
        maxY = 0
        ' Cleared before plotting; the abort button is expected to set it, and it is checked after
        ' each file.
        abortNetwork = False
        For currentFile = startFile To endFile
            fileBase = Mid(lanneRio.DirSearch.lstFiles(currentFile), InStr(lanneRio.DirSearch.lstFiles(currentFile), "|") + 1)
            fileBase = lanneRio.StringFunctions.RChop(fileBase, 11)
            ' Detail and deviation tables are loaded first, and xlDetailFile is updated so
            ' getParam can tell the detail table is already current.
            Call lanneRio.Excel.loadExcelDetails(fileBase, lanneRio.Excel.tempDetail, lanneRio.Excel.tempDev, Nothing, Nothing, False)
            lanneRio.Excel.xlDetailFile = fileBase & "_Detail.xls"
            Call lanneRio.Excel.loadExcelData(fileBase, Nothing, Nothing, lanneRio.Excel.tempModel, lanneRio.Excel.tempConstruction, False)
            ' Each file gets its own hue from its position in the range, e.g. file 3 of 5 gets
            ' rainbowColour(3, 5); a single file gets 1 of 1.
            rainbow = lanneRio.Colours.rainbowColour(currentFile - startFile + 1, endFile - startFile + 1)
            firstPoint = New List(Of Double)
            lastPoint = New List(Of Double)
            ' Chooses the chainage ranges that become separate series. Index 0 gives one range
            ' from the first to the last detail location. Index 1 gives one range per model
            ' section, and index 2 one range per construction section.
            Select Case cbDisplay.SelectedIndex
                Case 0
                    firstPoint.Add(CType(lanneRio.Excel.tempDetail.Rows(0).Item(lanneRio.Excel_LUV.detailLUV.location), Double))
                    lastPoint.Add(CType(lanneRio.Excel.tempDetail.Rows(lanneRio.Excel.tempDetail.Rows.Count - 1).Item(lanneRio.Excel_LUV.detailLUV.location), Double))
                Case 1
                    For loopVar2 = 0 To lanneRio.Excel.tempModel.Rows.Count - 1
                        firstPoint.Add(CType(lanneRio.Excel.tempModel.Rows(loopVar2).Item(lanneRio.Excel_LUV.modelLUV.ModelStart), Double))
                        lastPoint.Add(CType(lanneRio.Excel.tempModel.Rows(loopVar2).Item(lanneRio.Excel_LUV.modelLUV.ModelEnd), Double))
                    Next
                Case 2
                    For loopVar2 = 0 To lanneRio.Excel.tempConstruction.Rows.Count - 1
                        firstPoint.Add(CType(lanneRio.Excel.tempConstruction.Rows(loopVar2).Item(lanneRio.Excel_LUV.constLUV.sectionStart), Double))
                        lastPoint.Add(CType(lanneRio.Excel.tempConstruction.Rows(loopVar2).Item(lanneRio.Excel_LUV.constLUV.sectionEnd), Double))
                    Next
            End Select
            For loopVar = 0 To selectedVariableNames(0).Count - 1
                tScale = Val(lanneRio.Excel.getVarParam(selectedVariables(0)(loopVar), "yScale"))
                ' Ranges are counted from 1, so firstPoint and lastPoint are read at loopVar2 - 1.
                For loopVar2 = 1 To firstPoint.Count
                    tSect = 0
                    seriesTitle = lanneRio.Excel.getGraphTitle(fileBase, tSect, False) & " " & Format(firstPoint(loopVar2 - 1), "#0.000") & " - " & Format(lastPoint(loopVar2 - 1), "#0.000")
                    cumCurrDisp.Clear()
                    cumCurrData.Clear()

                    ' Walks every detail record and keeps the ones in the current range. The
                    ' shared currRec is the row both the detail and deviation tables are read at,
                    ' so those tables must have matching row order.
                    For lanneRio.Excel.currRec = 0 To lanneRio.Excel.tempDetail.Rows.Count - 1
                        currY = lanneRio.Excel.tempDetail.Rows(lanneRio.Excel.currRec).Item(lanneRio.Excel_LUV.detailLUV.location)
                        ' currSect is 1-based; the model row read below is currSect - 1.
                        lanneRio.Excel.currSect = lanneRio.Excel.getCurrSect(CDbl(currY), lanneRio.Excel.tempModel, False, False)
                        recOK = True
                        If currY < firstPoint(loopVar2 - 1) Or currY > lastPoint(loopVar2 - 1) Then
                            recOK = False
                        Else
                            ' Compares the section's construction year with the reading year. With
                            ' chkCurrent clear, readings from the construction year or later are
                            ' dropped. With chkObsolete clear, readings from before it are
                            ' dropped.
                            If Not chkCurrent.Checked And lanneRio.TypeFunctions.date2Year(lanneRio.Excel.tempModel.Rows(lanneRio.Excel.currSect - 1).Item(lanneRio.Excel_LUV.modelLUV.ConstructionYear)) <= lanneRio.TypeFunctions.date2Year(lanneRio.Excel.tempDetail.Rows(lanneRio.Excel.currRec).Item(lanneRio.Excel_LUV.detailLUV.reading_date)) Then
                                recOK = False
                            ElseIf Not chkObsolete.Checked And lanneRio.TypeFunctions.date2Year(lanneRio.Excel.tempModel.Rows(lanneRio.Excel.currSect - 1).Item(lanneRio.Excel_LUV.modelLUV.ConstructionYear)) > lanneRio.TypeFunctions.date2Year(lanneRio.Excel.tempDetail.Rows(lanneRio.Excel.currRec).Item(lanneRio.Excel_LUV.detailLUV.reading_date)) Then
                                recOK = False
                            End If
                        End If
                        If recOK = True Then
                            cumCurrDisp.Add(currY)
                            ' Variable codes below 300 are detail columns; codes from 300 up index
                            ' the deviation table, e.g. 305 reads its column 5.
                            If selectedVariables(0)(loopVar) < 300 Then
                                cumCurrData.Add(CType(lanneRio.Excel.tempDetail.Rows(lanneRio.Excel.currRec).Item(selectedVariables(0)(loopVar)) * tScale, Double))
                            Else
                                cumCurrData.Add(CType(lanneRio.Excel.tempDev.Rows(lanneRio.Excel.currRec).Item(selectedVariables(0)(loopVar) - 300) * tScale, Double))
                            End If
                        End If
                    Next

                    ' Shades variables from light to dark around the file's hue. One variable gets
                    ' 0.5; with three, indices 0, 1, 2 get 0.25, 0.5 and 0.75.
                    percDiff = If(selectedVariableNames(0).Count = 1, 0.5, 0.25 + 0.5 * loopVar / (selectedVariableNames(0).Count - 1))
                    colLightDark = lanneRio.Colours.lightDarkColour(rainbow, percDiff)
                    ' A range needs at least two kept records to be drawn.
                    If cumCurrData.Count > 1 Then
                        If (cbDisplay.SelectedIndex = 2) Then
                            If cbRehab.Checked Then
                                ' With the rehab filter on, only construction sections whose
                                ' priority exceeds the number typed in txtRehab are drawn.
                                If lanneRio.Excel.tempConstruction.Rows(loopVar2 - 1).Item(lanneRio.Excel_LUV.constLUV.rehabilitationPriority) > Val(txtRehab.Text) Then
                                    dispParam(selectedVariables(0)(loopVar), seriesTitle, colLightDark)
                                End If
                            Else
                                dispParam(selectedVariables(0)(loopVar), seriesTitle, colLightDark)
                            End If
                        Else
                            dispParam(selectedVariables(0)(loopVar), seriesTitle, colLightDark)
                        End If
                    End If
                Next loopVar2
                ' Runs once per variable, after all its ranges for this file are added.
                tidyAxes(True, True)
            Next loopVar
            ' The abort flag is only checked once a whole file has been plotted, so a click takes
            ' effect at the next file boundary.
            pbNetworkCD.Value = currentFile
            If abortNetwork = True Then Exit For
        Next currentFile
        ' Plotting loaded other files into the shared Excel state, so the current file base is
        ' restored for later calls.
        lanneRio.Excel.inFileBase = currFileBase

        chkFixAxes.CheckState = System.Windows.Forms.CheckState.Unchecked
        pbNetworkCD.Visible = False
        butAbortNetworkCD.Visible = False
        Exit Sub
    End Sub

    Public Sub menLane_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _menLane_10.Click, _menLane_9.Click, _menLane_8.Click, _menLane_7.Click, _menLane_6.Click, _menLane_5.Click, _menLane_4.Click, _menLane_3.Click, _menLane_2.Click, _menLane_1.Click, _menLane_0.Click
        Dim index As Short
        Dim loopVar As Integer

        ' The menu item's name is split on underscores, e.g. "_menLane_3" gives "", "menLane",
        ' "3", so part 2 is the index.
        index = Val(Split(eventSender.name, "_")(2))
        pointCountShown = 0
        pointCountFiltered = 0
        ' Item 0 redraws with an empty lane; any other item passes its menu text as the lane and
        ' stores it in specLane.
        If index = 0 Then
            If Me.ssTabs.SelectedIndex = 0 Then
                Call refreshTCGraph()
            ElseIf ssTabs.SelectedIndex = 1 Then
                ' The diagram tab's point list and first series are emptied before createGraph
                ' rebuilds them.
                tcDiagData = New List(Of teePoint)
                tcDiag.Series(0).Clear()
                Call createGraph("", False, "", -1, -1, -1)
            End If
        Else
            specLane = menLane(index).Text
            If Me.ssTabs.SelectedIndex = 0 Then
                Call refreshTCGraph(specLane)
            ElseIf ssTabs.SelectedIndex = 1 Then
                tcDiagData = New List(Of teePoint)
                tcDiag.Series(0).Clear()
                Call createGraph("", False, specLane, -1, -1, -1)
            End If
        End If
        ' Unticks all eleven items and ticks the clicked one, so exactly one lane stays checked.
        For loopVar = 0 To 10
            menLane(loopVar).Checked = False
        Next loopVar
        menLane(index).Checked = True
        Exit Sub
    End Sub

    Public Sub menSelectRange_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menSelectRange.Click
        ' The form is hidden while frmZoom is shown modally. ShowDialog at the end also needs it
        ' hidden, since it cannot open a form that is already visible.
        Me.Hide()
        frmZoom.ShowDialog()
        Call refreshTCGraph()
        ' After the redraw, the main form's graphs are zoomed to the minZ..maxZ range picked in
        ' frmZoom.
        frmMain.zoomGraphs(minZ, maxZ)
        Me.ShowDialog()
        Exit Sub
    End Sub

    Public Function getParam(ByRef FileBase As Object, ByRef parameter As Object, Optional ByRef tPerc As Double = 50, Optional ByRef tScale As Double = 1, Optional ByRef tSort As Boolean = True) As Object
        Dim fName As String
        Dim rPosition As Double
        ' A missing file shows a message and returns Nothing with cumCompData left empty.
        fName = FileBase + "_Detail.xls"
        ' Each call refills the list, so a missing file leaves it empty.
        cumCompData.Clear()
        If System.IO.File.Exists(fName) = False Then
            MsgBox("File not found")
            Exit Function
        Else
            ' If this file's detail table is already loaded, it is reused; otherwise it is
            ' reloaded and recorded in xlDetailFile.
            If fName = lanneRio.Excel.xlDetailFile Then
            Else
                MsgBox("This subroutine needs to be updated.")
                lanneRio.Excel.loadExcelDetails(FileBase, lanneRio.Excel.tempDetail)
                lanneRio.Excel.xlDetailFile = fName
            End If

            ' Collects the whole parameter column, scaled by tScale.
            For lanneRio.Excel.currRec = 0 To lanneRio.Excel.tempDetail.Rows.Count - 1
                cumCompData.Add(CType(lanneRio.Excel.tempDetail.Rows(lanneRio.Excel.currRec).Item(parameter) * tScale, Double))
            Next
            ' With tSort false, the percentile position below picks a record in file order rather
            ' than a ranked value.
            If tSort = True Then cumCompData.Sort()
            ' Position is tPerc percent of the count, rounded to one decimal and clamped to
            ' 1..Count. For example, 10 values at 50 give 5. At 0 the value is raised to 1, the
            ' smallest.
            rPosition = Math.Min(Math.Max(Math.Round(Val(tPerc) / 100 * cumCompData.Count, 1), 1), cumCompData.Count)
            ' Subtracting 1 gives the zero-based index. A fractional result is converted to an
            ' integer index, e.g. 7 values at 95 give 6.7, so 5.7 becomes index 6, the largest.
            getParam = cumCompData(rPosition - 1)
        End If
    End Function
End Class
