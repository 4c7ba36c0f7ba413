' Draws the section overlays on every graph: construction boundary lines, treatment segments on
' the overlay graph and core reference markers. It then toggles the average and CUSUM menus off
' and on so those lines are recalculated. drawSections clears series 1 to 5 on each chart and
' refills series 1 to 3. checkSection gives each boundary line its colour from the construction
' lock fields and the model lock flag. Both read form-level tables and counts that must already be
' loaded, and drawSections writes each section's treatment back into dataConstruction.
Option Strict Off
Option Explicit On

Imports Common.lanneRio
Imports Common.lanneRio.Excel
Imports Common.lanneRio.Excel_LUV
Imports Common.lanneRio.Colours
Imports Common.lanneRio.MathFunctions
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart
Imports System.Windows.Forms
Imports System.IO

Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Excel

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an OLE colour for the boundary at chainage tSection. The default is yellow, or its
    ''' negative when negativeDisplay is set. A locked construction section takes red, gray, green
    ''' or orange from its lock reason. A model row ending at tSection with LockConst set then
    ''' forces red, which overrides the lock reason.
    ''' </summary>
    Function checkSection(ByRef tSection As Double, ByRef negativeDisplay As Boolean) As Object
		Dim r As Integer
		Dim sectBackColor As Long
		
        sectBackColor = If(negativeDisplay, negativeColour(vbEYellow), vbEYellow)

        ' The lookup uses a chainage 0.0001 past the boundary, so a value lying exactly on the
        ' boundary is not decided by rounding.
        getConstSect(tSection + 0.0001)


        ' The row index is constSect minus 2, so constSect must be at least 2 here.
        If (dataConstruction.Rows(constSect - 2)(constLUV.sectionLock) = True) Then

            Select Case dataConstruction.Rows(constSect - 2)(constLUV.sectionLockReason)

                Case "Change in Surfacing"
                    sectBackColor = vbERed

                Case "Obsolete Points"
                    sectBackColor = vbEGray

                Case "Supplied Section Break File"
                    sectBackColor = vbEGreen

                Case Else
                    sectBackColor = vbEOrange

            End Select

        End If

        ' Stops at numSects - 2, so the last model row is never tested.
        For r = 0 To numSects - 2
            ' This is an exact Double comparison with no tolerance, unlike the offset lookup
            ' above.
            If dataModel.Rows(r)(modelLUV.ModelEnd) = tSection Then
                ' The empty-string test short-circuits before a blank or null cell is converted to
                ' Boolean.
                If dataModel.Rows(r)(modelLUV.LockConst).ToString() <> "" AndAlso dataModel.Rows(r)(modelLUV.LockConst) Then
                    sectBackColor = vbERed
                    Exit For
                End If
            End If
        Next

        checkSection = sectBackColor

    End Function

    Sub drawSections()

        'This subroutine colours the section in which the bitumen applications
        '   occur in the model as well as change sections or sections where the model
        '   has altered dramatically or locked. called from show_model.

        Dim consCnt As Integer

        Dim crackTP As Double
        Dim i As Short
        Dim j As Integer
        Dim k As Integer

        Dim sectBackColor As Integer
        Dim chainStart As Integer
        Dim chainEnd As Integer
        Dim chainStatic As Double
        Dim percStart As Double
        Dim percEnd As Double

        ' Both arrays hold one value per survey point; chainArray is handed to testDigout and
        ' percentile below.
        Dim survArray(numPoints - 1) As Double
        Dim chainArray(numPoints - 1) As Double


        'Clear the Surfacing and modified point series everytime this is called
        For j = 0 To numGraphs - 1
            ' Clearing first stops repeated calls from stacking duplicate points; series 4 and 5
            ' are emptied here but not refilled.
            tcChart(j).Series(1).Clear()
            tcChart(j).Series(2).Clear()
            tcChart(j).Series(3).Clear()
            tcChart(j).Series(4).Clear()
            tcChart(j).Series(5).Clear()
        Next

        For k = 0 To numGraphs - 1

            With tcChart(k).Series(1)

                'draws vertical lines to indicate construction or rehab section boundaries
                For consCnt = 0 To numConstruct - 2
                    ' Only the first numConstruct - 1 section ends are drawn, since the last end
                    ' is the end of the data.
                    chainStatic = dataConstruction.Rows(consCnt)(constLUV.sectionEnd)
                    sectBackColor = checkSection(chainStatic, displayOpt(5) = 1)

                    'Adding label to section boundary line decreases the calc time for re-draw significantly
                    .Add(chainStatic, 2 * Val(lblMin(k).Text) - Val(lblMax(k).Text), CStr(chainStatic), System.Drawing.ColorTranslator.FromOle(sectBackColor))
                    ' Three points min-max-min draw a vertical line that overshoots the axis
                    ' range. With lblMin 0 and lblMax 10 the y values are -10, 20, -10, so the
                    ' line covers the full visible height.
                    .Add(chainStatic, 2 * Val(lblMax(k).Text) - Val(lblMin(k).Text), CStr(chainStatic), System.Drawing.ColorTranslator.FromOle(sectBackColor))
                    .Add(chainStatic, 2 * Val(lblMin(k).Text) - Val(lblMax(k).Text), CStr(chainStatic), System.Drawing.ColorTranslator.FromOle(sectBackColor))

                Next

            End With
        Next


        'The following code adds in the surfacing
        getOverlayGraph()

        ' The modal dialog lets the user choose the overlay graph; if it stays -1, no surfacing is
        ' drawn.
        If overlayGraph = -1 Then frmOverlay.ShowDialog()

        If overlayGraph >= 0 Then

            ' graphSel is 1-based. If no entry matches, the loop leaves i at numGraphs + 1, which
            ' the next test rejects.
            For i = 1 To numGraphs
                If graphSel(i) = overlayGraph Then Exit For
            Next

            If i <= numGraphs Then

                'get the survay array once before the for/next loop for tp check
                For j = 0 To numPoints - 1
                    survArray(j) = dataDetail.Rows(j)(overlayGraph)
                Next

                With tcChart(i - 1)
                    For j = 1 To numConstruct

                        ' chainStart and chainEnd are used afterwards as section j's point range;
                        ' section j is table row j - 1.
                        getConstExtents(j, chainStart, chainEnd)

                        If (chainEnd - chainStart) >= 0 Then

                            ' The treatment returned by testDigout is stored back into the
                            ' construction table, not just drawn.
                            dataConstruction.Rows(j - 1)(constLUV.treatmentRehabilitation) = testDigout(chainArray, survArray, j, chainStart, chainEnd)

                            If dataConstruction.Rows(j - 1)(constLUV.treatmentRehabilitation) = "Overlay" Then

                                ' The 90th percentile of chainArray over the section's points sets
                                ' the height of the overlay line.
                                crackTP = percentile(chainArray, 0.9, chainStart, chainEnd)

                                .Series(2).Add(dataConstruction.Rows(j - 1)(constLUV.sectionStart), _
                                         crackTP, CStr(crackTP), getColour(vbERed))
                                .Series(2).Add(dataConstruction.Rows(j - 1)(constLUV.sectionEnd), _
                                         crackTP, CStr(crackTP), getColour(vbERed))
                            Else
                                ' Other treatments are drawn at zero and labelled with the
                                ' treatment name, red at the start and orange at the end.
                                .Series(2).Add(dataConstruction.Rows(j - 1)(constLUV.sectionStart), _
                                         0, dataConstruction.Rows(j - 1)(constLUV.treatmentRehabilitation), getColour(vbERed))
                                .Series(2).Add(dataConstruction.Rows(j - 1)(constLUV.sectionEnd), _
                                         0, dataConstruction.Rows(j - 1)(constLUV.treatmentRehabilitation), getColour(vbEOrange))
                            End If

                        Else
                            'added to show blanking on the graph (section = start pt near end pt)
                            .Series(2).Add(dataConstruction.Rows(j - 1)(constLUV.sectionStart), _
                                     0, "Blanked", getColour(vbERed))
                            ' A negative extent is drawn as a zero-height "Blanked" segment, red
                            ' to light blue.
                            .Series(2).Add(dataConstruction.Rows(j - 1)(constLUV.sectionEnd), _
                                     0, "Blanked", getColour(vbELBlue))

                        End If
                    Next

                End With

            End If

        End If

        'Draws the chainage markers for reference boundaries (if specified in input file)

        Array.Clear(corTP, 0, corTP.Length)

        ' Each line of the optional cores file reads type code, chainage and an optional third
        ' field, separated by commas.
        If File.Exists(inFileBase & "_TPCores.txt") Then

            FileOpen(1, inFileBase & "_TPCores.txt", OpenMode.Input, OpenAccess.Default)
            Try

            j = 0
            While Not (EOF(1))
                Dim line As String = LineInput(1)
                Dim strArray() As String = Split(line, ",")

                ' Lines with fewer than two fields are skipped. j counts only the accepted lines
                ' from row 1, because row 0 holds the count.
                If strArray.GetUpperBound(0) > 0 Then
                    j = j + 1
                    corTP(j, 1) = CDbl(strArray(1))
                    corTP(j, 2) = CDbl(strArray(0))
                    If strArray.GetUpperBound(0) = 2 Then corTP(j, 3) = strArray(2)
                End If

            End While

            corTP(0, 0) = j
            Finally
            ' The Finally block closes file number 1 even when CDbl throws on a non-numeric field.
            FileClose(1)
            End Try

        End If

        ' When no file was read the count stays cleared, so no markers are drawn.
        If Not IsNothing(corTP(0, 0)) Then
            For consCnt = 1 To corTP(0, 0)

                ' Type code 1 is blue, 2 is green and any other code is yellow.
                If corTP(consCnt, 2) = 1 Then
                    sectBackColor = vbEBlue
                ElseIf corTP(consCnt, 2) = 2 Then
                    sectBackColor = vbEGreen
                Else
                    sectBackColor = vbEYellow
                End If

                For j = 0 To numGraphs - 1
                    tcChart(j).Series(3).Add(corTP(consCnt, 1), 2 * Val(lblMin(j).Text) - Val(lblMax(j).Text), _
                        corTP(consCnt, 1), getColour(sectBackColor))
                    tcChart(j).Series(3).Add(corTP(consCnt, 1), 2 * Val(lblMax(j).Text) - Val(lblMin(j).Text), _
                        corTP(consCnt, 1), getColour(sectBackColor))
                    tcChart(j).Series(3).Add(corTP(consCnt, 1), 2 * Val(lblMin(j).Text) - Val(lblMax(j).Text), _
                        corTP(consCnt, 1), getColour(sectBackColor))
                Next

            Next
        End If

        'This section redraws percentiles which tend to be wrong during chainage shifts
        If menAverage.Checked Then
            ' perc1 and perc2 are saved so the second click redraws with the same bounds, whatever
            ' the first click leaves in them.
            percStart = perc1
            percEnd = perc2
            'toggle off then on with the same values but in reverse order again
            Call menAverage_Click(menAverage, New System.EventArgs())
            perc1 = percStart
            perc2 = percEnd
            Call menAverage_Click(menAverage, New System.EventArgs()) 'turn it back on
        End If

        'This section redraws CUSUM average which tends to be wrong during chainage shifts
        For j = 0 To menCUSUM.Count - 1
            ' Only the first checked CUSUM item is refreshed; if none is checked, j ends equal to
            ' menCUSUM.Count.
            If menCUSUM(j).Checked Then Exit For
        Next

        If j < menCUSUM.Count Then

            menCUSUM_Click(menCUSUM(CShort(j)), New System.EventArgs()) 'toggle this option off
            menCUSUM_Click(menCUSUM(CShort(j)), New System.EventArgs()) 'toggle it back on

        End If

    End Sub
End Class
