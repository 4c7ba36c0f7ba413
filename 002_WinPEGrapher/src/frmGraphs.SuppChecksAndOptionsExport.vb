' Plots two supplementary checks on the tcSupp chart, writes the current graph settings to a text
' file of key:value lines, and looks such lines up again. updateSuppStrain and updateSuppNMR
' follow one pattern. Each calls getParam, then fills column 2 of sortArray with a value per row
' and lowers the running minimum in column 3 of suppArray. It then either ranks the rows as
' percentages or plots them in their existing order. exportOptions writes a section chosen by the
' selected tab, then the axis and crop rows. getConfigData finds a row by its key and reports that
' row's index, so callers can read the unkeyed rows that follow it.
Imports Common.lanneRio

Partial Friend Class frmGraphs
   Inherits System.Windows.Forms.Form

    Sub updateSuppStrain()


        ' Val returns 0 for blank or non-numeric text, so an empty or zero supplementary factor
        ' leaves the chart untouched and skips getParam.
        If Val(txtSuppSf.Text) = 0 Then Exit Sub
        'Paint suppelementary graph
        Dim strain As Double
        Call getParam(fileResPost, detailLUV.verticalStrainLayer1, 50, 1, False)
        For i As Integer = 0 To cumCompData.Count - 1
            ' The strain is capped at suppArray(i, 2). The ELMOD2009StrainInv result, built from
            ' cumCompData(i) times 1000000 and the supplementary factor, is divided by the
            ' txtResNf value and is used only when it is smaller.
            strain = Math.Min(suppArray(i, 2), ELMOD2009StrainInv(cumCompData(i) * 1000000, True, , Val(txtSuppSf.Text)) / Val(txtResNf.Text))
            sortArray(i, 2) = strain
            ' Column 3 keeps the lowest value seen so far for each row. updateSuppNMR lowers the
            ' same column, so after both have run it holds the minimum of the earlier value, the
            ' strain and the NMR.
            suppArray(i, 3) = Math.Min(CType(suppArray(i, 3), Double), CType(strain, Double))
        Next i

        If _optSupp_0.Checked Then
            arraySort2D(sortArray, 2, False, False, 0, cumCompData.Count - 1)
            For i As Integer = 0 To cumCompData.Count - 1
                ' Each sorted row gets a percentage rank. With five rows, rows 0 to 4 get 100, 75,
                ' 50, 25 and 0.
                sortArray(i, 1) = (cumCompData.Count - 1 - i) / (cumCompData.Count - 1) * 100
            Next i
        End If

        For i As Integer = 0 To cumCompData.Count - 1
            ' With option 0 the value goes on the x axis and its rank on y. Otherwise column 1 of
            ' each row is plotted on x against the value.
            If _optSupp_0.Checked Then
                tcSupp.Series(3).Add(sortArray(i, 2), sortArray(i, 1), "Strain Check", getColour(vbERed))
            Else
                tcSupp.Series(3).Add(sortArray(i, 1), sortArray(i, 2), "Strain Check", getColour(vbERed))
            End If
        Next i
    End Sub
    Sub updateSuppNMR()


        Dim NMR As Double
        Call getParam(fileResPost, detailLUV.normalisedModularRatio, 50, 1, False)
        For i As Integer = 0 To cumCompData.Count - 1

            ' Rows whose cumCompData value is below 1 are plotted as 0. This also drops column 3
            ' of suppArray to 0 unless it is already lower.
            If cumCompData(i) < 1 Then
                NMR = 0
            Else
                NMR = suppArray(i, 2)
            End If
            sortArray(i, 2) = NMR
            suppArray(i, 3) = Math.Min(CType(suppArray(i, 3), Double), CType(NMR, Double))
        Next i

        If _optSupp_0.Checked Then
            arraySort2D(sortArray, 2, False, False, 0, cumCompData.Count - 1)
            For i As Integer = 0 To cumCompData.Count - 1
                sortArray(i, 1) = (cumCompData.Count - 1 - i) / (cumCompData.Count - 1) * 100
            Next i
        End If

        For i As Integer = 0 To cumCompData.Count - 1
            If _optSupp_0.Checked Then
                tcSupp.Series(4).Add(sortArray(i, 2), sortArray(i, 1), "NMR Check", getColour(vbEPurple))
            Else
                tcSupp.Series(4).Add(sortArray(i, 1), sortArray(i, 2), "NMR Check", getColour(vbEPurple))
            End If
        Next i
    End Sub
    Sub exportOptions()
        '---------------------------------------------------------------------------------------------------
        'Procedure   : exportOptions
        'Description : Export graph options to a file
        'Modified    : 8-Apr-2015
        '---------------------------------------------------------------------------------------------------
        'Exit if supplementary tab selected
        If ssTabs.SelectedIndex >= 3 Then Exit Sub

        'Exit if no data variable selected
        With selectedVariableNames(getIndex(ssTabs.SelectedIndex))
            If .Count = 0 Then Exit Sub
        End With
        ' The scatter tab writes the first entry of lists 1 and 2, so both must be non-empty.
        If ssTabs.SelectedIndex = 1 And (selectedVariableNames(1).Count = 0 Or selectedVariableNames(2).Count = 0) Then Exit Sub

        ' OpenMode.Output creates or overwrites the file at this fixed path, so each export
        ' replaces the last one.
        FileOpen(1, "c:\Temp\graphOptions.cfg", OpenMode.Output)

        PrintLine(1, "ssTabs:" & ssTabs.SelectedIndex)

        'Specific graph type options
        Select Case ssTabs.SelectedIndex
            Case 0
                PrintLine(1, "selectedVariableNames:" & selectedVariableNames(0).Count)
                For i As Integer = 0 To selectedVariableNames(0).Count - 1
                    ' Variable rows are pipe-joined pairs with no key prefix. The count row just
                    ' before them tells a reader how many follow.
                    PrintLine(1, LUV_varname(selectedVariableNames(0)(i), "Detail") & "|" & selectedVariables(0)(i))
                Next i
                PrintLine(1, "ssTabOptions:" & graphType)
                Select Case graphType
                    Case 0
                        PrintLine(1, "cbDisplay:" & cbDisplay.SelectedIndex)
                    Case 1
                        PrintLine(1, "txtZoom:" & txtZoom.Text)
                        PrintLine(1, "chkLogScaleCh:" & chkLogScaleCh.Checked)
                    Case 2
                        PrintLine(1, "txtBinSize:" & txtBinSize.Text)
                End Select
                PrintLine(1, "chkLogScale:" & chkLogScale.Checked)
                PrintLine(1, "chkFixAxes:" & chkFixAxes.Checked)
                PrintLine(1, "chkNetworkCD:" & chkNetworkCD.Checked)
            Case 1
                PrintLine(1, LUV_varname(selectedVariableNames(1)(0), "Detail") & "|" & selectedVariables(1)(0))
                PrintLine(1, LUV_varname(selectedVariableNames(2)(0), "Detail") & "|" & selectedVariables(2)(0))
                PrintLine(1, "chkLogScaleX:" & chkLogScaleX.Checked)
                PrintLine(1, "chkLogScaleY:" & chkLogScaleY.Checked)
                PrintLine(1, "chkNetwork:" & chkNetwork.Checked)
                PrintLine(1, "mouseOverVars:" & mouseoverVariables.Count)
                For i As Integer = 0 To mouseoverVariables.Count - 1
                    With mouseoverVariables.Item(i)
                        ' Each mouseover row holds six pipe-separated fields: name, ID, minimum,
                        ' maximum, hide and enabled.
                        PrintLine(1, .varname & "|" & .ID & "|" & .minimum & "|" & .maximum & "|" & .hide & "|" & .enabled)
                    End With
                Next i
                PrintLine(1, "cbColourVar:" & cbColourVar.SelectedIndex)
                PrintLine(1, "chkLine:" & chkLine.Checked)
                PrintLine(1, "chkColourLog:" & chkColourLog.Checked)
                PrintLine(1, "chkLegend:" & chkLegend.Checked)
            Case 2
                PrintLine(1, LUV_varname(selectedVariableNames(3)(0), "Detail") & "|" & selectedVariables(3)(0))
                PrintLine(1, "chkTotalLogScale:" & chkTotalLogScale.Checked)
                PrintLine(1, "chkMinMaxTotal:" & chkMinMaxTotal.Checked)
                PrintLine(1, "chkTotalGraphType0:" & _chkTotalGraphType_0.Checked)
                PrintLine(1, "chkTotalGraphType1:" & _chkTotalGraphType_1.Checked)
                PrintLine(1, "chkShowCurrent:" & chkShowCurrent.Checked)
                PrintLine(1, "chkTotalMouseover:" & chkTotalMouseover.Checked)
                If chkTotalMouseover.Checked Then
                    ' This count has no key, unlike the scatter section's, so a reader must find
                    ' it by position just after the chkTotalMouseover row.
                    PrintLine(1, mouseoverVariables.Count)
                    For i As Integer = 0 To mouseoverVariables.Count - 1
                        With mouseoverVariables.Item(i)
                            PrintLine(1, .varname & "|" & .ID)
                        End With
                    Next i
                End If
                PrintLine(1, "chkHistogram:" & chkHistogram.Checked)
                ' The bin size row exists only when the histogram box is ticked. Otherwise a
                ' lookup for txtNetBin finds nothing.
                If chkHistogram.Checked Then PrintLine(1, "txtNetBin:" & txtNetBin.Text)

            Case 3
                'Supplementary graph
        End Select

        ' Every exported tab ends with these rows: four indexed entries each for axis text,
        ' auto-axis and crop.
        PrintLine(1, "txtAxis0:" & _txtAxis_0.Text)
        PrintLine(1, "txtAxis1:" & _txtAxis_1.Text)
        PrintLine(1, "txtAxis2:" & _txtAxis_2.Text)
        PrintLine(1, "txtAxis3:" & _txtAxis_3.Text)

        PrintLine(1, "chkAxisAuto0:" & _chkAxisAuto_0.Checked)
        PrintLine(1, "chkAxisAuto1:" & _chkAxisAuto_1.Checked)
        PrintLine(1, "chkAxisAuto2:" & _chkAxisAuto_2.Checked)
        PrintLine(1, "chkAxisAuto3:" & _chkAxisAuto_3.Checked)

        PrintLine(1, "txtCrop0:" & _txtCrop_0.Text)
        PrintLine(1, "txtCrop1:" & _txtCrop_1.Text)
        PrintLine(1, "txtCrop2:" & _txtCrop_2.Text)
        PrintLine(1, "txtCrop3:" & _txtCrop_3.Text)

        FileClose(1)
    End Sub
    ''' <summary>
    ''' Returns the value from the first row whose text before its first colon equals tParam
    ''' exactly. If no row matches, it returns Nothing and leaves tRow unchanged; otherwise tRow
    ''' gets the matching row's index.
    ''' </summary>
    Function getConfigData(ByVal configData() As String, ByVal tParam As String, Optional ByRef tRow As Integer = 0) As String
        Dim tData As Object
        Dim tCounter As Integer
        For tCounter = 0 To UBound(configData)
            If InStr(configData(tCounter), ":") Then
                ' Split breaks the row at every colon and only piece 1 is used, so a value that
                ' itself contains a colon is cut short there.
                tData = Split(configData(tCounter), ":")
                If tData(0) = tParam Then
                    getConfigData = Trim(tData(1))
                    ' Numeric text is passed through Val and then turned back into a string, so "
                    ' 2.50" becomes "2.5".
                    If IsNumeric(getConfigData) Then getConfigData = Val(getConfigData)
                    tRow = tCounter
                    Exit For
                End If
            End If
        Next tCounter
        Exit Function
    End Function

End Class
