' Restores the graph form's saved settings from a pipe-delimited config file and redraws the chart
' for the saved tab. importOptions reads the whole file into lines and selects the saved tab. It
' then rebuilds that tab's selected-variable lists and controls while noUpdate is True, sets
' noUpdate back to False and calls updateChart for that tab. Afterwards it restores the axis and
' crop boxes for indexes 0 to 3 and runs the Apply handler. updateChart relabels the tab's options
' tree, calls exportOptions and hands off to the chart-specific drawing routine before tidying the
' axes.
Imports Common.lanneRio.TypeFunctions
Imports WinPEGrapher.modDecl
Imports Common.lanneRio.Excel
Imports Microsoft.Office.Interop
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart
Imports System.IO

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Does nothing when the file is absent, and deletes the file when it holds no "|". Otherwise
    ''' every setting comes from lineData, found either by key through getConfigData or by fixed
    ''' line position.
    ''' </summary>
    Public Sub importOptions(Optional ByVal cfgFile As String = "c:\Temp\graphOptions.cfg")


        ' Existence is tested on the path with backslashes turned into forward slashes, while the
        ' read and delete below use the path as given.
        If Not File.Exists(Replace(cfgFile, "\", "/")) Then Exit Sub

        Dim tempText As String = My.Computer.FileSystem.ReadAllText(cfgFile)
        ' A file with no "|" anywhere is treated as holding no settings and is deleted, so later
        ' calls exit at the existence check.
        If InStr(tempText, "|") = 0 Then
            File.Delete(cfgFile)
            Exit Sub
        End If

        ' Lines are split on CRLF only, so a file saved with bare LF endings becomes a single
        ' entry.
        Dim lineData() As String = Split(tempText, vbCrLf)
        Dim numberOfGraphSeries As Integer
        Dim nextLine As Integer
        Dim index As Integer
        Dim lineArray() As String
        Dim dataVariable As Integer
        Dim lineFound As Boolean
        Dim textField As String
        Dim tempMouseover As mouseoverVariable

        noUpdate = True 'prevent chart updates
        ' The saved tab index decides which branch below parses the rest of the file, and each
        ' branch reads its own set of keys.
        ssTabs.SelectedIndex = getConfigData(lineData, "ssTabs")
        Select Case ssTabs.SelectedIndex
            Case 0 'ALL PAGES
                ' The returned value is the series count, and the entries are read from the lines
                ' after nextLine. For example, a count of 2 with nextLine 5 reads lineData(6) and
                ' lineData(7).
                numberOfGraphSeries = getConfigData(lineData, "selectedVariableNames", nextLine)

                selectedVariableNames(0) = New List(Of String)
                selectedVariables(0) = New List(Of Integer)

                For index = 1 To numberOfGraphSeries
                    ' Each entry is name|variable index, so a line with no "|" leaves lineArray(1)
                    ' out of range.
                    lineArray = Split(Trim(lineData(nextLine + index)), "|")
                    checkVar(lineArray(0), lineArray(1))
                    ' The list holds the variable's Title from getVarParam rather than the saved
                    ' name, which is passed only to checkVar.
                    selectedVariableNames(0).Add(getVarParam(Val(lineArray(1)), "Title"))
                    selectedVariables(0).Add(Val(lineArray(1)))
                Next

                If selectedVariableNames(0).Count = 1 Then
                    Me._txtOptions_0.Text = selectedVariableNames(0)(0)
                ElseIf selectedVariableNames(0).Count > 1 Then
                    Me._txtOptions_0.Text = "<Multiple Variables>"
                End If

                ' graphType selects the mode sub-tab, and only that mode's own controls are
                ' restored: the display list, the zoom and left log axis, or the bin size.
                graphType = getConfigData(lineData, "ssTabOptions")
                Select Case graphType
                    Case 0
                        ssMode.SelectTab(0)
                        cbDisplay.SelectedIndex = getConfigData(lineData, "cbDisplay")
                    Case 1
                        ssMode.SelectTab(1)
                        txtZoom.Text = getConfigData(lineData, "txtZoom")
                        chkLogScaleCh.Checked = convert2Bool(getConfigData(lineData, "chkLogScaleCh"))
                        tcCum.Axes.Left.Logarithmic = chkLogScaleCh.Checked
                    Case 2
                        ssMode.SelectTab(2)
                        txtBinSize.Text = getConfigData(lineData, "txtBinSize")
                End Select

                chkLogScale.Checked = convert2Bool(getConfigData(lineData, "chkLogScale"))
                tcCum.Axes.Bottom.Logarithmic = chkLogScale.Checked
                chkFixAxes.Checked = convert2Bool(getConfigData(lineData, "chkFixAxes"))
                chkNetworkCD.Checked = convert2Bool(getConfigData(lineData, "chkNetworkCD"))

                noUpdate = False
                ' Series are removed even when nothing will be redrawn, so an empty selection
                ' leaves a blank cumulative chart.
                tcCum.RemoveAllSeries()
                If selectedVariableNames(0).Count > 0 Then updateChart(0)

            Case 1 'DIAGNOSTIC
                chkLegend.Checked = False 'turn off to speed up update

                lineArray = Split(Trim(lineData(1)), "|")
                selectedVariableNames(1) = New List(Of String)
                selectedVariables(1) = New List(Of Integer)
                ' When checkVar does not find the name, it is kept as a function expression in
                ' functionX and shown as the title. updateChart then treats X as resolved without
                ' a single variable. The numeric index is stored either way.
                lineFound = checkVar(lineArray(0), lineArray(1))
                If lineFound Then
                    functionX = ""
                    selectedVariableNames(1).Add(getVarParam(Val(lineArray(1)), "Title"))
                Else
                    functionX = lineArray(0)
                    selectedVariableNames(1).Add(lineArray(0))
                End If
                selectedVariables(1).Add(Val(lineArray(1)))
                _txtOptions_1.Text = selectedVariableNames(1)(0)

                lineArray = Split(Trim(lineData(2)), "|")
                selectedVariableNames(2) = New List(Of String)
                selectedVariables(2) = New List(Of Integer)
                lineFound = checkVar(lineArray(0), lineArray(1))
                If lineFound Then
                    functionY = ""
                    selectedVariableNames(2).Add(getVarParam(Val(lineArray(1)), "Title"))
                Else
                    functionY = lineArray(0)
                    selectedVariableNames(2).Add(lineArray(0))
                End If
                selectedVariables(2).Add(Val(lineArray(1)))
                _txtOptions_2.Text = selectedVariableNames(2)(0)

                chkLogScaleX.Checked = convert2Bool(getConfigData(lineData, "chkLogScaleX"))
                chkLogScaleY.Checked = convert2Bool(getConfigData(lineData, "chkLogScaleY"))
                tcDiag.Axes.Bottom.Logarithmic = chkLogScaleX.Checked
                tcDiag.Axes.Left.Logarithmic = chkLogScaleY.Checked
                chkNetwork.Checked = convert2Bool(getConfigData(lineData, "chkNetwork"))
                cbColourVar.Items.Clear()
                ' "< Default >" takes index 0, so mouseover entry n (counting from 1) becomes item
                ' n, and the saved cbColourVar index follows that order.
                cbColourVar.Items.Add("< Default >")
                ' As the list is rebuilt, the Data Filter grid built from the old one closes.
                frmFilter.Close()
                mouseoverVariables = New List(Of mouseoverVariable)
                ' Mouseover entries are laid out like the series entries: a count at the key, then
                ' one line per variable after nextLine.
                numberOfGraphSeries = Val(getConfigData(lineData, "mouseOverVars", nextLine))
                For index = 1 To numberOfGraphSeries
                    lineArray = Split(Trim(lineData(nextLine + index)), "|")
                    checkVar(lineArray(0), lineArray(1))
                    dataVariable = lineArray(1)
                    tempMouseover = New mouseoverVariable
                    tempMouseover.add(dataVariable)
                    tempMouseover.varname = lineArray(0)
                    ' Only six-field lines (name|index|min|max|hide|enabled) restore the range and
                    ' flags, while two-field lines keep the object's defaults.
                    If lineArray.GetUpperBound(0) = 5 Then
                        tempMouseover.minimum = lineArray(2)
                        tempMouseover.maximum = lineArray(3)
                        tempMouseover.hide = convert2Bool(lineArray(4))
                        tempMouseover.enabled = convert2Bool(lineArray(5))
                    End If
                    mouseoverVariables.Add(tempMouseover)
                    cbColourVar.Items.Add(tempMouseover.title)

                Next

                ' Read before the redraw so the line option can be forced off while plotting and
                ' then put back.
                Dim tempLine As Boolean = convert2Bool(getConfigData(lineData, "chkLine"))

                textField = getConfigData(lineData, "cbColourVar")
                cbColourVar.Enabled = False
                ' SelectedIndex takes the saved string through VB's implicit conversion, so a
                ' non-numeric value throws here.
                If numberOfGraphSeries >= 0 Then cbColourVar.SelectedIndex = textField
                chkColourLog.Checked = convert2Bool(getConfigData(lineData, "chkColourLog"))
                cbColourVar.Enabled = True
                noUpdate = False

                chkLine.Checked = False 'turn off graph line option to speed up plotting 
                updateChart(1)
                chkLine.Checked = tempLine

                ' The legend is restored only after the redraw, matching it being switched off at
                ' the start of this branch.
                chkLegend.Checked = convert2Bool(getConfigData(lineData, "chkLegend"))

            Case 2 'TOTALS
                Dim textArray() As String
                Dim numberOfLines As Integer
                Dim addLineArray As Integer
                lineArray = Split(Trim(lineData(1)), "|")
                checkVar(lineArray(0), lineArray(1))
                selectedVariableNames(3) = New List(Of String)
                selectedVariables(3) = New List(Of Integer)
                selectedVariableNames(3).Add(getVarParam(Val(lineArray(1)), "Title"))
                selectedVariables(3).Add(Val(lineArray(1)))
                If selectedVariableNames(3).Count = 1 Then
                    Me._txtOptions_3.Text = selectedVariableNames(3)(0)
                ElseIf selectedVariableNames(3).Count > 1 Then
                    Me._txtOptions_3.Text = "<Multiple Variables>"
                End If
                chkTotalLogScale.Checked = convert2Bool(getConfigData(lineData, "chkTotalLogScale"))
                tcTotal.Axes.Bottom.Logarithmic = chkTotalLogScale.Checked
                chkMinMaxTotal.Checked = convert2Bool(getConfigData(lineData, "chkMinMaxTotal"))
                _chkTotalGraphType_0.Checked = convert2Bool(getConfigData(lineData, "chkTotalGraphType0"))
                _chkTotalGraphType_1.Checked = convert2Bool(getConfigData(lineData, "chkTotalGraphType1"))
                chkShowCurrent.Checked = convert2Bool(getConfigData(lineData, "chkShowCurrent"))
                chkTotalMouseover.Checked = convert2Bool(getConfigData(lineData, "chkTotalMouseover", nextLine))
                If chkTotalMouseover.Checked Then
                    frmFilter.Close()
                    mouseoverVariables = New List(Of mouseoverVariable)
                    numberOfGraphSeries = Val(lineData(nextLine + 1))
                    For index = 1 To numberOfGraphSeries
                        lineArray = Split(Trim(lineData(nextLine + 1 + index)), "|")
                        checkVar(lineArray(0), lineArray(1))
                        tempMouseover.add(Val(lineArray(1)))
                        mouseoverVariables.Add(tempMouseover)
                    Next
                End If
                chkHistogram.Checked = convert2Bool(getConfigData(lineData, "chkHistogram"))
                If chkHistogram.Checked Then
                    ' The bin size is read only when the histogram is on, and otherwise txtNetBin
                    ' keeps its current text.
                    txtNetBin.Text = getConfigData(lineData, "txtNetBin")
                End If
                noUpdate = False
                updateChart(3)

            Case 3
                MsgBox("Import routine has not been written for the " + ssTabs.SelectedTab.Text + " tab")
        End Select

        ' Runs after every branch, including the unsupported tab. It restores the axis and crop
        ' boxes for all four indexes and then calls the Apply handler directly so they take
        ' effect.
        _txtAxis_0.Text = getConfigData(lineData, "txtAxis0")
        _txtAxis_1.Text = getConfigData(lineData, "txtAxis1")
        _txtAxis_2.Text = getConfigData(lineData, "txtAxis2")
        _txtAxis_3.Text = getConfigData(lineData, "txtAxis3")
        _chkAxisAuto_0.Checked = convert2Bool(getConfigData(lineData, "chkAxisAuto0"))
        _chkAxisAuto_1.Checked = convert2Bool(getConfigData(lineData, "chkAxisAuto1"))
        _chkAxisAuto_2.Checked = convert2Bool(getConfigData(lineData, "chkAxisAuto2"))
        _chkAxisAuto_3.Checked = convert2Bool(getConfigData(lineData, "chkAxisAuto3"))
        _txtCrop_0.Text = getConfigData(lineData, "txtCrop0")
        _txtCrop_1.Text = getConfigData(lineData, "txtCrop1")
        _txtCrop_2.Text = getConfigData(lineData, "txtCrop2")
        _txtCrop_3.Text = getConfigData(lineData, "txtCrop3")
        butApply_Click(butApply, New System.EventArgs)

    End Sub


    Public Function getParamLine() As String
        Dim myLine As String
        Dim lineArray() As String

        ' File number 3 must already be open for input, and each call consumes one line from it.
        myLine = LineInput(3)
        lineArray = Split(myLine, ":")
        ' Returns the text after the last colon, keeping leading spaces: "Bin size: 10" gives "
        ' 10". A line with no colon is returned whole.
        Return lineArray(lineArray.GetUpperBound(0))
    End Function

    ''' <summary>
    ''' Index picks the tab: 0 cumulative, 1, 2 and 5 diagnostic, 3 totals. Index 4 only refreshes
    ''' the tree label and axes.
    ''' </summary>
    Sub updateChart(ByVal Index As Int16)
        Dim myChart As TChart
        ' Find searches child controls recursively, and taking element 0 throws when no tree
        ' exists for this Index.
        Dim treeNode As TreeView = CType(Me.Controls.Find("_tvOptions_" & Index, True)(0), TreeView)
        Dim singleVariable, seriesVariable As String
        Dim countMultipleSeriesTitle As Integer
        Dim multipleSeriesOption As Boolean

        If Index <> 4 Then exportOptions() 'Cannot export options from Mapping as options array has been recycled

        treeNode.Nodes.Clear()

        ' Indexes below 5 take the label from selectedVariableNames, while index 5 takes it from
        ' the mouseover variable titles.
        If Index < 5 Then
            If selectedVariableNames(Index).Count = 1 Then
                treeNode.Nodes.Add(selectedVariableNames(Index)(0))
            ElseIf selectedVariableNames(Index).Count > 1 Then 'Check whether can display a mulitple series string
                ' The label collapses to the shared prefix before " - " when all names agree.
                ' "Flow - Well A" and "Flow - Well B" give "Flow", but "Flow - A" and "Rate - B"
                ' give "<Multiple Variables>".
                If InStr(selectedVariableNames(Index)(0), " - ") > 0 Then 'passes if there are parameters associated with any of the selected variables
                    multipleSeriesOption = True
                    singleVariable = Strings.Left(selectedVariableNames(Index)(0), InStr(selectedVariableNames(Index)(0), " - ") - 1)
                    For countMultipleSeriesTitle = 1 To selectedVariableNames(Index).Count - 1
                        ' Names without " - " are skipped rather than counted as a mismatch.
                        If InStr(selectedVariableNames(Index)(countMultipleSeriesTitle), " - ") > 0 Then
                            seriesVariable = Strings.Left(selectedVariableNames(Index)(countMultipleSeriesTitle), InStr(selectedVariableNames(Index)(countMultipleSeriesTitle), " - ") - 1)
                            If singleVariable <> seriesVariable Then
                                multipleSeriesOption = False
                                Exit For
                            End If
                        End If
                    Next
                Else
                    multipleSeriesOption = False
                End If

                If multipleSeriesOption Then
                    treeNode.Nodes.Add(singleVariable)
                Else
                    treeNode.Nodes.Add("<Multiple Variables>")
                End If
            End If
        Else
            If mouseoverVariables.Count = 1 Then
                treeNode.Nodes.Add(mouseoverVariables(0).title)
            ElseIf mouseoverVariables.Count > 1 Then 'Check whether can display a mulitple series string
                ' Same prefix test as above, applied to the mouseover titles.
                If InStr(mouseoverVariables(0).title, " - ") > 0 Then 'passes if there are parameters associated with any of the selected variables
                    multipleSeriesOption = True
                    singleVariable = Strings.Left(mouseoverVariables(0).title, InStr(mouseoverVariables(0).title, " - ") - 1)
                    For countMultipleSeriesTitle = 1 To mouseoverVariables.Count - 1
                        If InStr(mouseoverVariables(countMultipleSeriesTitle).title, " - ") > 0 Then
                            seriesVariable = Strings.Left(mouseoverVariables(countMultipleSeriesTitle).title, InStr(mouseoverVariables(countMultipleSeriesTitle).title, " - ") - 1)
                            If singleVariable <> seriesVariable Then
                                multipleSeriesOption = False
                                Exit For
                            End If
                        End If
                    Next
                Else
                    multipleSeriesOption = False
                End If

                If multipleSeriesOption Then
                    treeNode.Nodes.Add(singleVariable)
                Else
                    treeNode.Nodes.Add("<Multiple Variables>")
                End If
            End If
        End If

        'Special routine to copy first Y variable to Mapping if Multiple Colour is not selected 
        If Index = 1 And selectedVariableNames(2).Count > 0 Then
            _tvOptions_2.Nodes.Clear()
            _tvOptions_2.Nodes.Add(selectedVariableNames(2)(0))
        End If

        'break line repeated for each series if network is selected for this tab
        getNetworkList(True)

        'display the graph
        Select Case Index
            ' The cumulative chart is emptied and refreshed before refreshTCGraph rebuilds its
            ' series.
            Case 0
                myChart = tcCum
                tcCum.RemoveAllSeries()
                tcCum.Refresh()

                refreshTCGraph("")
            Case 1, 2, 5
                ' Drawing happens only when each axis resolves to exactly one variable or to a
                ' function expression. Otherwise myChart stays Nothing and the title clean-up
                ' below is skipped.
                If (selectedVariables(1).Count = 1 Or functionX <> "") And (selectedVariables(2).Count = 1 Or functionY <> "") Then
                    myChart = tcDiag
                    ' paramX and paramY are taken from the selected variable only when no function
                    ' expression stands in for that axis.
                    If functionX = "" Then paramX = selectedVariables(1)(0)
                    If functionY = "" Then paramY = selectedVariables(2)(0)
                    noUpdate = False
                    lblFilter.Visible = False
                    ' Each redraw starts from a fresh point list, a new Points series and zeroed
                    ' shown and filtered counters.
                    tcDiagData = New List(Of teePoint)
                    tcDiag.RemoveAllSeries()
                    tcDiag.Tools.Clear()
                    pointSeries = New Points(tcDiag.Chart)

                    pointCountShown = 0
                    pointCountFiltered = 0

                    If chkNetwork.Checked Then
                        createNetworkGraph()
                    Else
                        ' The non-network path copies dataDetail, dataDev and dataModel into the
                        ' temp fields and builds the Excel detail name from currFileBase, so a
                        ' base of "run1" gives "run1_Detail.xls".
                        tempDetail = dataDetail
                        xlDetailFile = currFileBase & "_Detail.xls"
                        tempDev = dataDev
                        tempModel = dataModel

                        createGraph("", False, "", -1, -1, -1)
                    End If

                    If txtCustom.Visible Then butCustomUpdate_Click(tcDiag, New System.EventArgs)
                End If
            Case 3
                myChart = tcTotal
                dispTotalParam("")
            ' Nothing is drawn for index 4, so myChart stays Nothing.
            Case 4
        End Select

        'Delete sub-group phrases for each series title
        If multipleSeriesOption AndAlso myChart IsNot Nothing Then
            Dim seriesTitle As String
            For countMultipleSeriesTitle = 0 To myChart.SeriesCount - 1
                seriesTitle = myChart.Series(countMultipleSeriesTitle).Title
                ' Strips the shared prefix from each series title: with singleVariable "Flow",
                ' "Parameter: Flow - Well A" becomes "Well A".
                myChart.Series(countMultipleSeriesTitle).Title = Replace(seriesTitle, "Parameter: " & singleVariable & " - ", "")
            Next
        End If
        noUpdate = False
        ' Axes are tidied for every index, including those that drew nothing.
        tidyAxes(True, True)

    End Sub


End Class
