' Recommends a residual-life method from a questionnaire of paired option buttons, and plots
' subgrade strain percentiles on the tcResPre chart against the curve given by Elmod2009Strain.
' Any questionnaire change reruns checkRes, which writes the advice and preselects an entry in
' cbResOption. updateResPre fills the shared cumCompData list, either through getParam or through
' updateResGMPPrec. It then reads a strain at the percentile set by sldResTerm and compares it
' with the curve at the Np and Nf repetitions typed in. swapAxes exchanges the settings of the
' chart's two axis pairs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.lanneRio
Partial Friend Class frmGraphs
	Inherits System.Windows.Forms.Form

	Public Sub checkRes()
		Dim checkVal As Short
		
		' The text colour is reset first because only the case 0 outcome turns it red, and a later
		' recommendation must not keep that colour.
		txtResult.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000008)
		
		' Any answer set that leaves the tree unfinished keeps checkVal at 0, which asks for more
		' information.
		checkVal = 0
		
		If _optResA_1.Checked Then 'NO
			If _optResB_1.Checked Then 'NO
				If _optResC_1.Checked Then
					checkVal = 1
				ElseIf _optResC_0.Checked Then
					If _optResD_1.Checked Then
						If _optResE_1.Checked And _optResF_0.Checked Then
							checkVal = 2
						ElseIf _optResE_0.Checked Or _optResF_1.Checked Then 
							checkVal = 4
						End If
					ElseIf _optResD_0.Checked Then 
						checkVal = 3
					End If
				End If
			ElseIf _optResB_0.Checked Then 
				If _optResG_1.Checked Then
					checkVal = 3
				ElseIf _optResG_0.Checked Then 
					checkVal = 4
				End If
			End If
		ElseIf _optResH_1.Checked Then 
			If _optResI_1.Checked Then
				checkVal = 5
			ElseIf _optResI_0.Checked Then 
				checkVal = 0
			End If
		ElseIf _optResH_0.Checked Then 
			checkVal = 6
		End If
		
		' Each recommendation selects option index checkVal - 1, but case 6 (Simplified Deflection)
		' names item 4 as case 5 does. Case 0 clears the selection with -1.
		Select Case checkVal
			Case 0
				txtResult.Text = "More information is required before the expected life can be determined."
				txtResult.ForeColor = System.Drawing.ColorTranslator.FromOle(Colours.vbERed)
				cbResOption.SelectedIndex = - 1
			Case 1
				txtResult.Text = "The best method for you is TNZ Precedent (Eqns 10.3 & 10.4) - Pre and Post FWD"
				cbResOption.SelectedIndex = 0
			Case 2
				txtResult.Text = "The best method for you is GMP Precedent - Post FWD Only"
				cbResOption.SelectedIndex = 1
			Case 3
				txtResult.Text = "The best method for you is Austroads Strain Precedent - Post FWD Only"
				cbResOption.SelectedIndex = 2
			Case 4
				txtResult.Text = "The best method for you is Austroads Absolute Strain GMP - Post FWD Only"
				cbResOption.SelectedIndex = 3
			Case 5
				txtResult.Text = "The best method for you is Austroads Simplified Deflection and Curvature"
				cbResOption.SelectedIndex = 4
			Case 6
				txtResult.Text = "The best method for you is Austroads Simplified Deflection"
				cbResOption.SelectedIndex = 4
		End Select
		
	End Sub
	
	''' <summary>
	''' Exchanges horizontal and vertical settings: the log-scale flags, and the auto flags and
	''' limits of axis pairs 0/2 and 1/3.
	''' </summary>
	Public Sub swapAxes()
		Dim Temp As CheckState
		Dim tempVal As Double
		
		Temp = chkLogScaleCh.CheckState
		chkLogScaleCh.CheckState = chkLogScale.CheckState
		chkLogScale.CheckState = Temp
		
		' When only one axis of a pair has a manual limit, that limit moves to the other axis and
		' the auto flags trade places. The both-manual swap below then finds one auto flag set and
		' skips, so the value is not swapped back.
		If Not _chkAxisAuto_0.Checked And _chkAxisAuto_2.Checked Then
			_chkAxisAuto_2.CheckState = 0
			_txtAxis_2.Text = _txtAxis_0.Text
			_chkAxisAuto_0.CheckState = 1
		ElseIf Not _chkAxisAuto_2.Checked And _chkAxisAuto_0.Checked Then 
			_chkAxisAuto_0.CheckState = 0
			_txtAxis_0.Text = _txtAxis_2.Text
			_chkAxisAuto_2.CheckState = 1
		End If
		
		If Not _chkAxisAuto_1.Checked And _chkAxisAuto_3.Checked Then
			_chkAxisAuto_3.CheckState = 0
			_txtAxis_3.Text = _txtAxis_1.Text
			_chkAxisAuto_1.CheckState = 1
		ElseIf Not _chkAxisAuto_3.Checked And _chkAxisAuto_1.Checked Then 
			_chkAxisAuto_1.CheckState = 0
			_txtAxis_1.Text = _txtAxis_3.Text
			_chkAxisAuto_3.CheckState = 1
		End If
		
		' The texts are exchanged only when both limits of a pair are manual. CDbl needs numeric
		' text, and under Option Strict Off the Double is converted back to text on assignment.
		If Not _chkAxisAuto_0.Checked And Not _chkAxisAuto_2.Checked Then
			tempVal = CDbl(_txtAxis_2.Text)
			_txtAxis_2.Text = _txtAxis_0.Text
			_txtAxis_0.Text = tempVal
		End If
		
		If Not _chkAxisAuto_1.Checked And Not _chkAxisAuto_3.Checked Then
			tempVal = CDbl(_txtAxis_3.Text)
			_txtAxis_3.Text = _txtAxis_1.Text
			_txtAxis_1.Text = tempVal
		End If
		
	End Sub
	
    ''' <summary>
    ''' CheckedChanged fires for the button losing the check as well as the one gaining it, so the
    ''' Checked test runs checkRes once per choice. J and K do not enter the decision tree but still
    ''' refresh it.
    ''' </summary>
    Private Sub optRes_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optResK_1.CheckedChanged, _optResK_0.CheckedChanged, _optResJ_0.CheckedChanged, _optResJ_1.CheckedChanged, _optResI_1.CheckedChanged, _optResI_0.CheckedChanged, _optResH_0.CheckedChanged, _optResH_1.CheckedChanged, _optResG_1.CheckedChanged, _optResG_0.CheckedChanged, _optResF_1.CheckedChanged, _optResF_0.CheckedChanged, _optResE_1.CheckedChanged, _optResE_0.CheckedChanged, _optResD_1.CheckedChanged, _optResD_0.CheckedChanged, _optResC_1.CheckedChanged, _optResC_0.CheckedChanged, _optResB_1.CheckedChanged, _optResB_0.CheckedChanged, _optResA_1.CheckedChanged, _optResA_0.CheckedChanged
        If eventSender.Checked Then checkRes()
    End Sub

    Private Sub optResDCSurface_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optResDCSurface_2.CheckedChanged, _optResDCSurface_1.CheckedChanged, _optResDCSurface_0.CheckedChanged
        Dim surfNo As Short
        If eventSender.Checked Then
            ' The index is the third part of the name split at underscores, e.g.
            ' "_optResDCSurface_2" gives "", "optResDCSurface" and "2".
            surfNo = Val(Split(eventSender.name, "_")(2))
            ' Surface 2 sets a curvature factor of 2 and the other surfaces set 1, and the
            ' deflection-curvature result is recomputed straight away.
            If surfNo = 2 Then
                txtCurvFac.Text = 2
            Else
                txtCurvFac.Text = 1
            End If
            updateDeflectionCurvature()
        End If
    End Sub

	Public Sub updateResPre()
        Dim Np As Double

        Dim currX, Nf, vStrain, LUVFactor, subgradeStrain, strainRatio As Double
        Dim lowerLimit As Double, upperLimit As Double
		Dim i As Integer

        ' The source of cumCompData depends on the first tab's title; any other title leaves the
        ' list as it was.
        lblResPreWarning.Visible = False

        If ssRes.TabPages(0).Text = "Pre-Rehab" Then
            getParam(fileResPre, detailLUV.verticalStrainSubgrade, 50, 1000000, True)

            lineSeries = New Steema.TeeChart.Styles.Line(tcResPre.Chart)
            lineSeries.ColorEach = True
            lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
            lineSeries.CustomHorizAxis = tcResPre.Axes.Custom(1)
            ' Each strain is plotted against its rank as a percentage, so index i of n maps to i /
            ' (n - 1) * 100, e.g. index 5 of 11 gives 50.
            For i = 0 To cumCompData.Count - 1
                lineSeries.Add(cumCompData(i), i / (cumCompData.Count - 1) * 100, Math.Round(cumCompData(i), 0), getColour(vbEBlue))
            Next i
		ElseIf ssRes.TabPages(0).Text = "GMP Precedent" Then 
			updateResGMPPrec()
		End If
		' Without a file there are no strains and nothing to draw.
		If cumCompData.Count = 0 Then Exit Sub
		
		' Curve is read at the complement of the slider's percentage, e.g. 10 gives the 90th
		' percentile.
		currX = 100 - sldResTerm.Value
		
		' Position of the percentile in the sorted strains, interpolated linearly between
		' neighbours using the fractional part. E.g. 11 values at the 50th percentile give 0.5 *
		' 10 + 1 = 6, so both neighbours are positions 6 and 7 (list indexes 5 and 6) with
		' fraction 0.
		LUVFactor = currX / 100 * (cumCompData.Count - 1) + 1
		' Both positions are clamped between 1 and the count before the -1 turns them into list
		' indexes. At 100 per cent LUVFactor equals the count, so the upper neighbour clamps onto
		' the last value and the fraction is 0.
		upperLimit = cumCompData(Math.Max(Math.Min(Int(LUVFactor) + 1, cumCompData.Count), 1) - 1)
		lowerLimit = cumCompData(Math.Max(Math.Min(Int(LUVFactor), cumCompData.Count), 1) - 1)
		
		subgradeStrain = lowerLimit + (upperLimit - lowerLimit) * (LUVFactor - Int(LUVFactor))
		lineSeries = New Steema.TeeChart.Styles.Line(tcResPre.Chart)
		lineSeries.ColorEach = True
		lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
		lineSeries.CustomHorizAxis = tcResPre.Axes.Custom(1)
		' These three red points draw a leader from the percentile on the vertical axis across to
		' the curve and down to the strain axis.
		lineSeries.Add(0, currX, currX & "th Percentile", getColour(vbERed))
		lineSeries.Add(subgradeStrain, currX, Math.Round(subgradeStrain, 0) & " Microstrain", getColour(vbERed))
		lineSeries.Add(subgradeStrain, 0, Math.Round(subgradeStrain, 0) & " Microstrain", getColour(vbERed))
		Label12.Text = "Implied critical subgrade strain at " & Math.Round(currX, 0) & "% is " & Math.Round(subgradeStrain, 0) & " microstrain"
		txtResPreStr.Text = Math.Round(subgradeStrain, 0)
		
		
		'add elmod2009 strain axis
		lineSeries = New Steema.TeeChart.Styles.Line(tcResPre.Chart)
		lineSeries.ColorEach = True
		lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
		lineSeries.CustomVertAxis = tcResPre.Axes.Custom(0)
		' The curve runs from 10^3 to 10^8 repetitions on custom vertical axis 0. Labels divide by
		' a million, so 1000 repetitions reads 0.001 MESA.
		For i = 3 To 8
			lineSeries.Add(10 ^ i, Elmod2009Strain(10 ^ i, True, Nothing, Nothing), Math.Round(10 ^ (i - 6), 3) & " MESA", getColour(vbEBlue))
		Next 
		
		lblTitle0.Top = 2620
		
		lineSeries = New Steema.TeeChart.Styles.Line(tcResPre.Chart)
		lineSeries.ColorEach = True
		lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
		lineSeries.CustomHorizAxis = tcResPre.Axes.Custom(2)
		lineSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
		lineSeries.CustomVertAxis = tcResPre.Axes.Custom(3)
		
		pointSeries = New Steema.TeeChart.Styles.Points(tcResPre.Chart)
		pointSeries.ColorEachPoint = True
		pointSeries.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Triangle
		pointSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
		pointSeries.CustomVertAxis = tcResPre.Axes.Custom(0)
		
		' A blank or non-numeric Np gives 0 from Val and ends the method, leaving no Np point,
		' ratios or Nf line. A ratio under 1 means the percentile strain lies below the curve at
		' Np and shows lblResPreWarning. The ratio goes to both the pre and post displays.
		Np = Val(txtResPreNp.Text)
		If Np > 0 Then
			pointSeries.Add(Np, subgradeStrain, "Np", getColour(vbEDRed))
			strainRatio = subgradeStrain / Elmod2009Strain(Np, True, Nothing, Nothing)
            If strainRatio < 1 Then
                lblResPreWarning.Visible = True
            Else
                lblResPreWarning.Visible = False
            End If
			txtResPreNpRatio.Text = Math.Round(strainRatio, 3)
			lblResPostNpRatio.Text = Math.Round(strainRatio, 3)
		Else
			Exit Sub
		End If
		
		'add line segment for Np critical base strain (subgrade something)
		lineSeries = New Steema.TeeChart.Styles.Line(tcResPre.Chart)
		With lineSeries
			.ColorEachPoint = True
			.LinePen.Style = Drawing2D.DashStyle.Dot
			.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
			.CustomVertAxis = tcResPre.Axes.Custom(0)
		End With
        pointSeries = New Steema.TeeChart.Styles.Points(tcResPre.Chart)
		With pointSeries
			.ColorEachPoint = True
			.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
			.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
			.CustomVertAxis = tcResPre.Axes.Custom(0)
		End With
		
		Nf = Val(txtResPreNf.Text)
		If Nf > 0 Then
			' The Np strain is projected to Nf by the ratio of tnzPremStrain values; Np is already
			' known to be positive. If the projection falls under the curve, the ratio is held at
			' 1 and the strain raised to the curve value. This means the dotted segment from the
			' Np point never ends below the curve.
			vStrain = Math.Round(subgradeStrain * tnzPremStrain(Nf) / tnzPremStrain(Np), 0)
			strainRatio = Math.Round(vStrain) / Elmod2009Strain(Nf, True, Nothing, Nothing)
			If strainRatio < 1 Then
				strainRatio = 1
				vStrain = Elmod2009Strain(Nf, True, Nothing, Nothing)
			End If
			
			lineSeries.Add(Np, subgradeStrain, "Nf", getColour(vbERed))
			lineSeries.Add(Nf, vStrain, "Nf", getColour(vbERed))
			lineSeries.Add(Nf, vStrain, "Nf", getColour(vbELRed))
			
			txtResPreNfRatio.Text = Math.Round(strainRatio, 3)
			lblResPostNfRatio.Text = Math.Round(strainRatio, 3)
		Else
			Exit Sub
		End If
		
	End Sub
	
	''' <summary>
	''' Builds cumCompData from the detail workbook named after fileResPost. Each row's layer
	''' thicknesses and moduli go through odemark2014, and one scaled vertical microstrain per row
	''' is kept. The strains are sorted, and the cumulative curve is redrawn for updateResPre to
	''' mark up.
	''' </summary>
	Public Sub updateResGMPPrec()
        Dim surfThickRound As Short

        Dim LUVFC As Double = Val(txtResGMPFc.Text)
        Dim LUVFactor, totH As Double

		Dim limFactor As Double
		Dim FileName As String
		Dim i, j As Integer
		lblResGMPWarn.Visible = False
		
		FileName = fileResPost + "_Detail.xls"
        ' The strains replace whatever an earlier getParam left in the list, so a missing file
        ' leaves it empty.
        cumCompData.Clear()
        ' A missing file returns with the list empty, so updateResPre stops at its count check.
        ' Rows are kept in tempDetail with xlDetailFile recording their file, so a repeat call for
        ' the same file reuses them without loading.
        If Not IO.File.Exists(FileName) Then
            MsgBox("File not found")
            Exit Sub
        ElseIf FileName = xlDetailFile Then
            'if file is full then use in memory tempDetail
        Else
			MsgBox("This subroutine needs to be updated.")
			loadExcelDetails(fileResPost, tempDetail)
			xlDetailFile = FileName
        End If

        For currRec = 0 To tempDetail.Rows.Count - 1
            LUVFactor = tempDetail.Rows(currRec)(detailLUV.location)
            'calculate thickness

            j = 1
            totH = 0
            ' Layers 1 to 4 give a thickness, and layer 5 gives only a modulus. surfThickRound
            ' ends at the deepest layer with positive thickness. totH sums the four thicknesses
            ' before H(1) is changed below.
            For i = 1 To 5
                If i < 5 Then
                    H(i) = tempDetail.Rows(currRec)(detailLUV.h1 + i - 1)
                    If H(i) > 0 Then
                        surfThickRound = i
                    End If
                    totH = totH + H(i)
                End If
                e(i) = tempDetail.Rows(currRec)(detailLUV.E1 + i - 1)
            Next i

            C0 = tempDetail.Rows(currRec)(detailLUV.C0)
            n = tempDetail.Rows(currRec)(detailLUV.n)
            ' Moves to the layer beneath, whose vertical strain is kept. E.g. layers 1 to 3
            ' positive with layer 4 zero gives 4.
            surfThickRound += 1
            ' H(0) is taken off the first layer. When nothing would remain, the warning shows and
            ' a thickness of 1 keeps the layer in the model.
            If H(0) >= H(1) Then
                lblResGMPWarn.Visible = True
                H(1) = 1
            Else
                H(1) -= H(0)
            End If
            ' Reduces the strain by the LUVFC share of H(0) in the total, e.g. LUVFC 0.5, H(0) 40
            ' and totH 400 give 0.95.
            limFactor = 1 - LUVFC * H(0) / totH

            'calculate LUV stresses
            Call Odemark.odemark2014(surfThickRound, H, e, C0, n, vStress, hStress, sStress, vStrain, hbStrain, hmStrain, 0, Nothing, -1, -1, -1, 0)

            ' Multiplying by a million turns the strain into microstrain.
            cumCompData.Add(vStrain(surfThickRound) * 1000000.0# * limFactor)
        Next

        ' The percentile interpolation in updateResPre needs ascending order.
        cumCompData.Sort()

        'redraw TChart
        tcResPre.RemoveAllSeries()

        lineSeries = New Steema.TeeChart.Styles.Line(tcResPre.Chart)
        lineSeries.ColorEach = True
        lineSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
        lineSeries.CustomHorizAxis = tcResPre.Axes.Custom(1)
        For i = 0 To cumCompData.Count - 1
            lineSeries.Add(cumCompData(i), i / (cumCompData.Count - 1) * 100, Math.Round(cumCompData(i), 0), getColour(vbEBlue))
        Next i
		
	End Sub
	
End Class
