' Builds the residual-life chart tcResPost from a set of strains and the values typed into the
' form. updateResPost first loads the strains through getParam into cumCompData and records each
' one with its residual life in suppArray. It then sorts cumCompData and plots the cumulative
' percentage curve of strain. After that it adds lines for the achieved reliability at the
' allowable strain and for the strain at the required reliability, then a curve of residual life
' against reliability with lines at the required reliability and at the design life. cbResOption
' index 3 selects the GMP path (getGMPResidualLife, Elmod2009Strain of Nf); any other index uses
' getResidualLife and updateAllowStr. lineSeries, cumCompData and suppArray are shared state, and
' each new series is built in lineSeries before the next one replaces it.
#Region "Imports directives"

Imports System.Math
Imports Common
Imports Common.lanneRio
Imports System.Drawing

#End Region

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Residual Life Graph"

    ''' <summary>
    ''' Clears and rebuilds every series on tcResPost and sets lblResAchRel, lblResLife and the two
    ''' ratio labels as it goes. In the non-GMP path, when the allowable or precracking strain is
    ''' zero, it returns before the residual-life curve gets any points.
    ''' </summary>
    Public Sub updateResPost()

        Dim i As Integer
        Dim relLifeLF As Double
        Dim relLifeInc1 As Double
        Dim relLifeInc2 As Double
        Dim strainInc1 As Double
        Dim strainInc2 As Double

        Dim Fp As Double
        Dim lifeIndex As Short
        Dim relIndex As Short
        Dim relLifeYears As Double

        Dim reqREL As Double
        Dim cumlife1 As Double
        Dim cumlife2 As Double
        Dim lineLabel As String
        Dim tCol As Integer

        Dim reqStrain As Double
        Dim RELAtallowableStr As Double
        Dim achievedRel As Double
        Dim strainLimit As Short
        Dim strainRatio As Double
        Dim relLifeWallace As Double

        tcResPost.RemoveAllSeries()
        ' Column 1 of suppArray takes whatever cumCompData holds after this call, in its loaded
        ' order.
        getParam(fileResPost, Common.lanneRio.Excel_LUV.detailLUV.location, 50, 1, False)


        ' Get the number of cycles to allowable strain value
        For i = 0 To cumCompData.Count - 1
            suppArray(i, 1) = cumCompData.Item(i)
        Next i

        ' Values from the calibration plot
        getParam(fileResPost, Common.lanneRio.Excel_LUV.detailLUV.verticalStrainSubgrade, 50, 1000000, False)
        ' Column 2 is filled before the sort below, so each suppArray row keeps the loaded order
        ' and stays paired with column 1.
        For i = 0 To cumCompData.Count - 1
            If cbResOption.SelectedIndex = 3 Then
                suppArray(i, 2) = getGMPResidualLife(cumCompData.Item(i), Val(txtResGMPNf.Text), Val(txtResGMPssf.Text))
            Else
                suppArray(i, 2) = getResidualLife(cumCompData.Item(i), Val(txtResNp.Text), Val(txtResNf.Text))
            End If
        Next i

        ' All later steps depend on ascending order: item i sits at the percentage
        ' i/(Count-1)*100, and each search stops at the first value past a threshold.
        cumCompData.Sort()
        reqREL = Val(txtResReqRel.Text)

        ' Plot the cumulative frequency LUC
        lineSeries = New Steema.TeeChart.Styles.Line(tcResPost.Chart)
        lineSeries.ColorEach = True
        lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
        lineSeries.CustomHorizAxis = tcResPost.Axes.Custom(1)
        For i = 0 To cumCompData.Count - 1
            ' y is the cumulative percentage i/(Count-1)*100. For example, with 11 strains, i = 5
            ' gives 50%.
            lineSeries.Add(cumCompData.Item(i), i / (cumCompData.Count - 1) * 100, CStr(Round(cumCompData.Item(i), 0)), getColour(vbEBlue))
        Next i


        ' Calculated the acheived reliability at the allowable strain limit
        If cbResOption.SelectedIndex <> 3 Then
            If Val(txtResNp.Text) > 0 Then
                ' Fp is Nf/Np to three decimals, so Nf 2,000,000 and Np 800,000 give 2.5. The box
                ' is rewritten only when its value differs.
                Fp = Round(Val(txtResNf.Text) / Val(txtResNp.Text), 3)
                If Not Fp = Val(txtResFP.Text) Then
                    txtResFP.Text = CStr(Fp)
                End If
            End If

            ' updateAllowStr has to run first because the allowable strain is read back from
            ' txtResAllowStr, not returned.
            updateAllowStr()
            RELAtallowableStr = Val(txtResAllowStr.Text)
        Else
            If Val(txtResGMPNf.Text) > 0 Then
                ' The GMP allowable strain is Elmod2009Strain at Nf. It stays 0 when Nf is not
                ' positive, which skips every reliability line below.
                RELAtallowableStr = Elmod2009Strain(Val(txtResGMPNf.Text), True, Nothing, Nothing)
            End If

            txtResAllowGMPStr.Text = Round(RELAtallowableStr, 0)
            ' The precracking strain shown is the allowable strain times ssf.
            txtResPrecGMPStr.Text = Round(RELAtallowableStr * Val(txtResGMPssf.Text), 0)
        End If

        If RELAtallowableStr > 0 Then
            ' After this loop i is the index of the first strain above the allowable, or Count
            ' when none is, because a completed VB For leaves its counter one past the end.
            For i = 0 To cumCompData.Count - 1
                If cumCompData.Item(i) > RELAtallowableStr Then
                    Exit For
                End If
            Next

            If i = cumCompData.Count Then
                relLifeLF = 100
            ElseIf i > 0 Then
                strainInc1 = Round((i - 1) / (cumCompData.Count - 1) * 100, 1)
                strainInc2 = Round(i / (cumCompData.Count - 1) * 100, 1)
                cumlife1 = cumCompData.Item(i - 1)
                cumlife2 = cumCompData.Item(i)
                relLifeInc1 = (RELAtallowableStr - cumlife1) / (cumlife2 - cumlife1)
                ' Linear interpolation of the percentage between the two strains that bracket the
                ' allowable. With 11 strains, an allowable of 350 between item 4 (300) and item 5
                ' (400) gives 40 + 0.5*(50 - 40) = 45%.
                relLifeLF = strainInc1 + relLifeInc1 * (strainInc2 - strainInc1)

            Else
                ' When the smallest strain already exceeds the allowable, the achieved reliability
                ' is 0.
                relLifeLF = 0
            End If


            ' Plot the reliability against allowable strain
            lineSeries = New Steema.TeeChart.Styles.Line(tcResPost.Chart)
            lineSeries.ColorEach = True
            lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Right
            lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
            lineSeries.CustomHorizAxis = tcResPost.Axes.Custom(1)
            lineLabel = "Achieved Reliability: " & Round(relLifeLF, 0) & "% -> " & Round(RELAtallowableStr, 0) & " Microstrain"
            ' The horizontal line ends at the smaller of the allowable strain and the largest strain.
            strainLimit = Int(Min(cumCompData(cumCompData.Count - 1), RELAtallowableStr))
            ' The three points draw an L: across from x = 0 at the achieved reliability, then down
            ' to 0 at strainLimit.
            lineSeries.Add(0, relLifeLF, lineLabel, getColour(vbEBlue))
            lineSeries.Add(strainLimit, relLifeLF, lineLabel, getColour(vbEBlue))
            lineSeries.Add(strainLimit, 0, lineLabel, getColour(vbEBlue))

            ' Display the achieved reliability for the allowable strain
            achievedRel = relLifeLF
            lblResAchRel.Text = Round(achievedRel, 0)
            ' Green only when achieved is strictly above required, so equal values show red.
            lblResAchRel.ForeColor = ColorTranslator.FromOle(If(achievedRel > Val(txtResReqRel.Text), vbEGreen, vbERed))

            ' Calculate the strain at the required reliability level
            For i = 0 To cumCompData.Count - 1
                ' With 11 strains and reqREL 85, the first rounded percentage above 85 is at i = 9
                ' (90%), so items 8 and 9 bracket the required level.
                If Round(i / (cumCompData.Count - 1) * 100, 1) > reqREL Then
                    Exit For
                End If
            Next

            ' Get the strain values at the required reliability difference bounding values
            strainInc1 = Round((i - 1) / (cumCompData.Count - 1) * 100, 1)
            strainInc2 = Round(i / (cumCompData.Count - 1) * 100, 1)
            cumlife1 = cumCompData.Item(i - 1)
            cumlife2 = cumCompData.Item(i)

            ' Interpolate in the x-axis then the y-axis
            relLifeInc1 = (reqREL - strainInc1) / (strainInc2 - strainInc1)
            ' Continuing the example, the fraction is (85 - 80)/(90 - 80) = 0.5, so reqStrain is
            ' the midpoint of items 8 and 9.
            reqStrain = cumlife1 + relLifeInc1 * (cumlife2 - cumlife1)

            ' Plot the reliability against allowable strain
            lineSeries = New Steema.TeeChart.Styles.Line(tcResPost.Chart)
            lineLabel = "Required Reliability: " & txtResReqRel.Text & "% -> " & Round(reqStrain, 0) & " Microstrain"
            lineSeries.ColorEach = True
            lineSeries.LinePen.Style = Drawing2D.DashStyle.Dot
            lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Right
            lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
            lineSeries.CustomHorizAxis = tcResPost.Axes.Custom(1)
            lineSeries.Add(0, reqREL, lineLabel, getColour(vbEDBlue))
            lineSeries.Add(reqStrain, reqREL, lineLabel, getColour(vbEDBlue))
            lineSeries.Add(reqStrain, 0, lineLabel, getColour(vbEDBlue))

            ' Display the strain ratios at the allowable strain
            If Val(txtResNp.Text) > 0 Then
                ' Ratio of the entered precracking strain to Elmod2009Strain at Np. It keeps its
                ' previous value when Np is not positive.
                strainRatio = Round(Val(txtResPreStr.Text) / Elmod2009Strain(Val(txtResNp.Text), True, Nothing, Nothing), 3)
            End If
            lblResPostNpRatio.Text = strainRatio.ToString("#0.000")
            ' Red outside the range 1 to 1.5 inclusive, otherwise drawn in the OLE system colour
            ' &H80000011.
            If strainRatio < 1 Or strainRatio > 1.5 Then
                lblResPostNpRatio.ForeColor = Color.Red
            Else
                lblResPostNpRatio.ForeColor = ColorTranslator.FromOle(&H80000011)
            End If

            If Val(txtResNf.Text) > 0 Then
                ' The Max stops this ratio from going below 1, so only the 1.5 upper bound is
                ' tested.
                strainRatio = Max(Round(RELAtallowableStr / Elmod2009Strain(Val(txtResNf.Text), True, Nothing, Nothing), 3), 1)
            End If
            lblResPostNfRatio.Text = strainRatio.ToString("#0.000")
            If strainRatio > 1.5 Then
                lblResPostNfRatio.ForeColor = Color.Red
            Else
                lblResPostNfRatio.ForeColor = ColorTranslator.FromOle(&H80000011)
            End If
        End If


        ' Add the time at the required reliability to the upper X Axis
        lineSeries = New Steema.TeeChart.Styles.Line(tcResPost.Chart)
        lineSeries.ColorEach = True
        lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
        lineSeries.CustomHorizAxis = tcResPost.Axes.Custom(2)
        lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
        lineSeries.CustomVertAxis = tcResPost.Axes.Custom(3)


        ' SSF for precracking
        lineSeries = New Steema.TeeChart.Styles.Line(tcResPost.Chart)
        lineSeries.ColorEach = True
        lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
        lineSeries.CustomVertAxis = tcResPost.Axes.Custom(0)

        ' Calulate the reliability at each allowable strain value and plot
        If cbResOption.SelectedIndex = 3 Then
            lifeIndex = 0
            For i = 0 To cumCompData.Count - 1
                ' Walks the strains from the largest index downward, with y = (Count - 1 - i)/(Count
                ' - 1)*100. lifeIndex counts the lives below Lf, and only the GMP branch later uses
                ' it.
                relLifeYears = getGMPResidualLife(cumCompData.Item(cumCompData.Count - 1 - i), Val(txtResGMPNf.Text), Val(txtResGMPssf.Text))
                If relLifeYears < Val(txtResLf.Text) Then lifeIndex = i + 1
                lineSeries.Add(relLifeYears, (cumCompData.Count - 1 - i) / (cumCompData.Count - 1) * 100, CStr(relLifeYears), getColour(vbEBlue))
            Next
        Else
            ' Leaving here skips the residual-life curve and both life lines.
            If Val(txtResAllowStr.Text) = 0 Or Val(txtResPreStr.Text) = 0 Then Exit Sub

            lifeIndex = 0
            For i = 0 To cumCompData.Count - 1
                ' This walk descends like the GMP loop, so item j is plotted at j/(Count-1)*100
                ' and matches the percentages used for interpolation below. lifeIndex stays 0 on
                ' this path.
                relLifeYears = getResidualLife(cumCompData.Item(cumCompData.Count - 1 - i), Val(txtResNp.Text), Val(txtResNf.Text))
                lineSeries.Add(relLifeYears, (cumCompData.Count - 1 - i) / (cumCompData.Count - 1) * 100, CStr(relLifeYears), getColour(vbEBlue))
            Next
        End If
        ' Add the residual life at the required reliabilty
        If Val(txtResReqRel.Text) > 0 Then
            reqREL = Val(txtResReqRel.Text)
            lblResPostLife.Text = txtResReqRel.Text & " % of the Road has a Residual Life >              years"

            ' Get the bounding index for the required reliabilty residual life
            relIndex = Min(Max(Int(reqREL / 100 * (cumCompData.Count - 1)), 0), cumCompData.Count - 2)

            ' Get the residual life at the required reliabilty
            If cbResOption.SelectedIndex = 3 Then
                relLifeWallace = getGMPResidualLife(cumCompData.Item(relIndex), Val(txtResGMPNf.Text), Val(txtResGMPssf.Text))
                relLifeYears = getGMPResidualLife(cumCompData.Item(relIndex + 1), Val(txtResGMPNf.Text), Val(txtResGMPssf.Text))
            Else
                relLifeWallace = getResidualLife(cumCompData.Item(relIndex), Val(txtResNp.Text), Val(txtResNf.Text))
                relLifeYears = getResidualLife(cumCompData.Item(relIndex + 1), Val(txtResNp.Text), Val(txtResNf.Text))
            End If


            ' Get the strain values at the required reliability difference bounding values
            strainInc1 = relIndex / (cumCompData.Count - 1) * 100
            ' These percentages are not rounded, unlike the ones in the earlier strain search.
            strainInc2 = (relIndex + 1) / (cumCompData.Count - 1) * 100

            ' Interpolate in the x-axis then the y-axis
            relLifeInc2 = (reqREL - strainInc1) / (strainInc2 - strainInc1)

            ' Need to avoid the issue with logs of negative numbers
            If relLifeWallace < 0.1 Then
                ' When the lower bracketing life is under 0.1 years, the result is 0.1 without
                ' interpolation. The same 0.1 is the left end of the plotted life lines.
                relLifeLF = 0.1
            Else
                ' Interpolates in log10 of life. Lives of 2 and 8 years at fraction 0.5 give
                ' 10^(0.301 + 0.5*0.602) = 4 years, and any result under 0.1 is raised to 0.1.
                relLifeLF = Log10(relLifeWallace) + relLifeInc2 * (Log10(relLifeYears) - Log10(relLifeWallace))
                relLifeLF = Max(10 ^ relLifeLF, 0.1)
            End If

            ' Manage the rounding
            lblResLife.Text = If(relLifeLF >= 10, Round(relLifeLF, 0).ToString("#0"), Round(relLifeLF, 1).ToString("#0.0"))
            ' Green when the interpolated life meets or exceeds txtResLf.
            lblResLife.ForeColor = System.Drawing.ColorTranslator.FromOle(If(relLifeLF >= Val(txtResLf.Text), vbEGreen, vbERed))

            ' Add the pre cracking life
            lineSeries = New Steema.TeeChart.Styles.Line(tcResPost.Chart)
            lineLabel = Round(reqREL, 0) & "% of the Road has a Residual Life > " & If(relLifeLF >= 10, Round(relLifeLF, 0).ToString("#0"), Round(relLifeLF, 1).ToString("#0.0")) & " years"

            tCol = If(relLifeLF >= Val(txtResLf.Text), vbEGreen, vbERed)
            lineSeries.ColorEach = True
            lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            lineSeries.CustomVertAxis = tcResPost.Axes.Custom(0)
            lineSeries.Add(0.1, reqREL, lineLabel, ColorTranslator.FromOle(tCol))
            lineSeries.Add(relLifeLF, reqREL, lineLabel, ColorTranslator.FromOle(tCol))
            lineSeries.Add(relLifeLF, 0, lineLabel, ColorTranslator.FromOle(tCol))

            ' Add the post cracking life
            relLifeLF = Val(txtResLf.Text)
            relLifeInc1 = Val(lblResAchRel.Text)
            If cbResOption.SelectedIndex = 3 Then
                ' Get the cycles between this and subsequent load levels
                If lifeIndex = 0 Then
                    ' No life fell below the design life, so the line sits at 100%.
                    relLifeInc1 = 100
                ElseIf lifeIndex = cumCompData.Count Then
                    ' Every life fell below the design life, giving 0%.
                    relLifeInc1 = 0
                Else
                    ' Item Count-lifeIndex is the last strain in the walk whose life was below Lf,
                    ' and item Count-lifeIndex-1 is the next smaller one. With 11 strains and
                    ' lifeIndex 3 these are items 8 and 7, at 80% and 70%.
                    strainInc1 = Round((cumCompData.Count - lifeIndex - 1) / (cumCompData.Count - 1) * 100, 1)
                    strainInc2 = Round((cumCompData.Count - lifeIndex) / (cumCompData.Count - 1) * 100, 1)

                    ' Get the residual life at the next allowable strain value
                    relLifeWallace = getGMPResidualLife(cumCompData.Item(cumCompData.Count - lifeIndex - 1), Val(txtResGMPNf.Text), Val(txtResGMPssf.Text))

                    ' getGMPResidualLife caps its result at 100, so a capped life skips the log
                    ' interpolation and reports 100%.
                    If relLifeWallace = 100 Then
                        relLifeInc1 = 100
                    Else
                        relLifeYears = getGMPResidualLife(cumCompData.Item(cumCompData.Count - lifeIndex), Val(txtResGMPNf.Text), Val(txtResGMPssf.Text))

                        ' Interpolate in the x-axis then the y-axis
                        relLifeInc2 = (Log10(relLifeLF) - Log10(relLifeWallace)) / (Log10(relLifeYears) - Log10(relLifeWallace))
                        ' The fraction is where log10(Lf) falls between the two logged lives,
                        ' mapped onto the gap between their percentages.
                        relLifeInc1 = strainInc1 + relLifeInc2 * (strainInc2 - strainInc1)
                    End If
                End If
            Else
                ' On the Np/Nf path the design-life line reuses the achieved reliability found at
                ' the allowable strain.
                relLifeInc1 = achievedRel
            End If

            lineSeries = New Steema.TeeChart.Styles.Line(tcResPost.Chart)
            lineLabel = Round(relLifeInc1, 0) & "% of the Road has a Residual Life > " & If(relLifeLF >= 10, Round(relLifeLF, 0).ToString("#0"), Round(relLifeLF, 1).ToString("#0.0")) & " years"
            lineSeries.ColorEach = True
            lineSeries.LinePen.Style = Drawing2D.DashStyle.Dot
            lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            lineSeries.CustomVertAxis = tcResPost.Axes.Custom(0)
            lineSeries.Add(0.1, relLifeInc1, lineLabel, getColour(vbEDBlue))
            lineSeries.Add(relLifeLF, relLifeInc1, lineLabel, getColour(vbEDBlue))
            lineSeries.Add(relLifeLF, 0, lineLabel, getColour(vbEDBlue))
        End If
    End Sub


    ''' <summary>
    ''' Turns a strain into years: the ELMOD2009StrainInv cycle count is divided by Nf/Lf, read from
    ''' txtResGMPNf and txtResGMPLf, and capped at 100. The nF argument only gates the early exit,
    ''' which returns the default 0. Nf 1,000,000 and Lf 20 give 50,000 cycles a year, so 500,000
    ''' cycles is 10 years and 10,000,000 is capped at 100.
    ''' </summary>
    Public Function getGMPResidualLife(ByRef tStrain As Double, ByRef nF As Double, ByRef ssf As Double) As Double
        Dim cycles As Double

        If Val(nF) = 0 Then
            Exit Function
        End If

        ' Calculate the 10% life to failure from the ssf x tstrain fatigue life
        cycles = Common.lanneRio.ELPRO_Curves.ELMOD2009StrainInv(tStrain, True, Nothing, Math.Pow(10.0#, Math.Log10(tStrain * ssf) - Math.Log10(tStrain)))
        getGMPResidualLife = Math.Min(Val(CStr(cycles)) / (Val(txtResGMPNf.Text) / Val(txtResGMPLf.Text)), 100.0#)

    End Function
#End Region

End Class
