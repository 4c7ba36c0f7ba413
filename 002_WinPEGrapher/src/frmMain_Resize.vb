' Lays out a vertical stack of charts, each with a min and max label, sized to the form and its
' MDI parent, and sets each chart's left-axis range from a selected data row plus graphLimits. The
' last chart alone gets the visible bottom axis through MakeAxis. The remaining routines turn
' mouse pixels back into chart values, list the visible points, or look up a location's ESA.
' Controls are indexed from 0, while graphSel and graphLimits are indexed from 1, so chart i-1
' pairs with selection i.
Option Strict Off
Option Explicit On

Imports Steema.TeeChart.Styles
Imports Common.lanneRio

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	Public Sub adjustGraphs()
		
		' The slider fills the form width less the label column and a 25-pixel margin, and chart 0
		' copies that width so every chart lines up under the slider.
		sldZoom.Width = Me.Width - lblMin(0).Left - lblMin(0).Width - 25
		lblMin(0).Left = 0
		lblMax(0).Left = 0
		tcChart(0).Left = lblMin(0).Left + lblMin(0).Width + 2
		tcChart(0).Width = sldZoom.Width
		tcChart(0).Top = sldZoom.Top + sldZoom.Height + 2
		
		' Capping at the MDI parent height less 20 keeps the stack inside the parent even when
		' this form is taller.
		Dim MaxHeight As Integer = Math.Min(mdiMain.Height - 20, Me.Height)
        
        ' Each chart gets an equal share of the height below chart 0's top, less the status bar
        ' and 80 pixels. For example, MaxHeight 800, top 60, status bar 20 and 4 graphs give
        ' (800-60-20-80)/4 = 160. numGraphs must be at least 1, since zero makes the quotient
        ' infinite and CInt throws.
        tcChart(0).Height = CInt((MaxHeight - tcChart(0).Top - sbStatus.Height - 80) / numGraphs)
        
		lblMin(0).Top = tcChart(0).Top + tcChart(0).Height - lblMin(0).Height
		lblMax(0).Top = tcChart(0).Top
		lblTitle.Width = tcChart(0).Width
		
		' Every later chart sits directly under the one before it; min labels align to each
		' chart's bottom edge and max labels to its top edge.
		For i = 0 To numGraphs - 1
			If i > 0 Then
				tcChart(i).Left = tcChart(0).Left
				tcChart(i).Width = tcChart(0).Width
				tcChart(i).Height = tcChart(0).Height
				tcChart(i).Top = tcChart(i - 1).Top + tcChart(i - 1).Height
				lblMin(i).Left = lblMin(0).Left
				lblMax(i).Left = lblMax(0).Left
			End If
			lblMin(i).Top = tcChart(i).Top + tcChart(i).Height - lblMin(i).Height
			lblMax(i).Top = tcChart(i).Top
			tcChart(i).Visible = True
			lblMin(i).Visible = True
			lblMax(i).Visible = True
		Next i
		' The label font scales with the available height through MaxHeight/150, so a taller
		' window gives larger labels.
		Dim cFont As Font = New Font("Calibri", CInt(RoundUp(MaxHeight / 150, 0)), FontStyle.Regular)

        For i = 1 To numGraphs
            Dim row As DataRow
            ' Selection codes under 300 are Detail row indexes; codes of 300 and up are Dev rows
            ' offset by 300, so 302 reads Dev row 2.
            If graphSel(i) < 300 Then
                'detail data
                row = dataCols.Tables("Detail").Rows(graphSel(i))
            Else
                'device data
                row = dataCols.Tables("Dev").Rows(graphSel(i) - 300)
            End If
            lblMin(i - 1).ForeColor = System.Drawing.ColorTranslator.FromOle(If(negativeDisplay, vbEBlack, indexColour(row("Colour"))))
            lblMax(i - 1).ForeColor = lblMin(i - 1).ForeColor
            lblMin(i - 1).Font = cFont
            lblMax(i - 1).Font = cFont

            With tcChart(i - 1)
                .Header.Font.Size = RoundUp(MaxHeight / 100, 0)
                ' These are wide placeholder bounds; the padded bounds computed below overwrite
                ' them.
                .Axes.Left.Maximum = 99999
                .Axes.Left.Minimum = -99999
                ' Any yAxis text containing "Inverted" flips the axis, which swaps which row limit
                ' each label shows.
                .Axes.Left.Inverted = InStr(row("yAxis"), "Inverted") > 0
                .Axes.Bottom.Visible = False

                'if graph axis is inverted, display maximum on the left and minimum on the right
                If .Axes.Left.Inverted Then
                    ' Limits above 100000 are shown in exponent format so they fit the narrow
                    ' label.
                    lblMax(i - 1).Text = If(row("xMin") > 100000.0, CDbl(row("xMin")).ToString("#0E+#0"), CStr(row("xMin")))
                    lblMin(i - 1).Text = If(row("xMax") > 100000.0, CDbl(row("xMax")).ToString("#0E+#0"), CStr(row("xMax")))
                Else
                    lblMin(i - 1).Text = If(row("xMin") > 100000.0, CDbl(row("xMin")).ToString("#0E+#0"), CStr(row("xMin")))
                    lblMax(i - 1).Text = If(row("xMax") > 100000.0, CDbl(row("xMax")).ToString("#0E+#0"), CStr(row("xMax")))
                End If
                Dim chartHeight As Double = .Height / 2
                Dim minMagnitude As Integer
                ' minMagnitude is a decimal-place count taken from the smaller-magnitude limit.
                ' With limits 0.05 and 2 the smaller log10 is about -1.3, so the argument is about
                ' 2.3. Limits of mixed sign, or with a zero, get 0 places.
                If (graphLimits(i, 1) > 0) And (graphLimits(i, 2) > 0) Then
                    minMagnitude = RoundDown(1 - Math.Min(Math.Log10(graphLimits(i, 1)), Math.Log10(graphLimits(i, 2))), 0)
                ElseIf (graphLimits(i, 1) < 0) And (graphLimits(i, 2) < 0) Then
                    minMagnitude = RoundDown(1 - Math.Min(Math.Log10(-graphLimits(i, 1)), Math.Log10(-graphLimits(i, 2))), 0)
                Else
                    minMagnitude = 0
                End If

                ' Equal xMin and xMax mean no fixed range, so both labels come from graphLimits. A
                ' value of 99 in one column makes only that end come from graphLimits. This
                ' overwrites the text set above.
                If row("xMax") = row("xMin") Then
                    lblMin(i - 1).Text = RoundDown(graphLimits(i, 1), minMagnitude)
                    lblMax(i - 1).Text = RoundUp(graphLimits(i, 2), minMagnitude)
                Else
                    If row("xMin") = 99 Then
                        lblMin(i - 1).Text = RoundDown(graphLimits(i, 1), minMagnitude)
                    ElseIf row("xMax") = 99 Then
                        lblMax(i - 1).Text = RoundUp(graphLimits(i, 2), minMagnitude)
                    End If
                End If
                If .Axes.Left.Inverted Then
                    ' The axis bound is pushed past the label value by range/(Height/2), which is
                    ' two pixels' worth. Labels 0 and 100 on a 200-pixel chart give a padding of
                    ' 1. The label text is read back with Val, so the labels must hold plain
                    ' numbers here.
                    .Axes.Left.Minimum = Math.Round(Val(lblMax(i - 1).Text) + (Val(lblMax(i - 1).Text) - Val(lblMin(i - 1).Text)) / chartHeight, 3)
                Else
                    .Axes.Left.Maximum = Math.Round(Val(lblMax(i - 1).Text) + (Val(lblMax(i - 1).Text) - Val(lblMin(i - 1).Text)) / chartHeight, 3)
                End If

                ' A logarithmic axis takes its Minimum straight from xMin with no padding.
                If .Axes.Left.Logarithmic Then
                    .Axes.Left.Minimum = row("xMin")
                ElseIf .Axes.Left.Inverted Then
                    .Axes.Left.Maximum = Math.Round(Val(lblMin(i - 1).Text) - (Val(lblMax(i - 1).Text) - Val(lblMin(i - 1).Text)) / chartHeight, 3)
                Else
                    .Axes.Left.Minimum = Math.Round(Val(lblMin(i - 1).Text) - (Val(lblMax(i - 1).Text) - Val(lblMin(i - 1).Text)) / chartHeight, 3)
                End If
                ' When the range crosses zero, the area fills from the origin and a dotted gray
                ' line marks zero. Any failure in this setup, such as a first series that does not
                ' fit areaSeries, is swallowed, and the chart keeps its plain fill.
                If Val(lblMin(i - 1).Text) < 0 And Val(lblMax(i - 1).Text) > 0 Then
                    Try
                        areaSeries = .Series(0)
                        areaSeries.UseOrigin = True

                        Dim horLine As New Steema.TeeChart.Tools.ColorLine(tcChart(i - 1).Chart)
                        horLine.Draw3D = False
                        horLine.AllowDrag = False

                        horLine.Axis = tcChart(i - 1).Axes.Left
                        horLine.Value = 0
                        horLine.Pen.Color = getColour(vbEDGray)
                        horLine.Pen.Style = System.Drawing.Drawing2D.DashStyle.Dot
                        horLine.Active = True
                    Catch ex As Exception
                    End Try
                End If
            End With
        Next i

        ' MakeAxis adds 20 pixels to the last chart, so it has to run after the heights above are
        ' set.
        MakeAxis(numGraphs - 1)
        tcChart(numGraphs - 1).Axes.Bottom.Labels.Font.Color = If(negativeDisplay, Color.Black, Color.White)

        gbStatus.Height = 36

        ' The status box sits 72 pixels above MaxHeight.
        gbStatus.Top = MaxHeight - 72
        gbStatus.Width = Me.Width
        gbStatus.Visible = True
        lblTitle.Visible = True
        refreshPanel(True)
	End Sub
	
	
	''' <summary>
	''' Only the bottom axis is shown, and its label format and tick spacing come from the shared
	''' axisMin and axisMax.
	''' </summary>
	Sub MakeAxis(ByRef i As Long)
        With tcChart(i)
            .Height = .Height + 20
            .Axes.Visible = True
            .Axes.Left.Visible = False
            .Axes.Top.Visible = False
            .Axes.Right.Visible = False
            With .Axes.Bottom
                .Visible = True
                .Ticks.Visible = True
                .Ticks.Color = getColour(vbEGray)
                .TicksInner.Visible = True
                .TicksInner.Color = getColour(vbEDDGray)
                .Grid.Visible = False
                .Labels.Font.Color = Color.White
                .Labels.Font.Bold = True
                .Labels.Font.Name = "Tahoma"
                .Labels.ValueFormat = GetValForm(axisMin, axisMax)
                .Labels.Style = Steema.TeeChart.AxisLabelStyle.Value

                ' Above 1000 the increment is worked out on thousandths and scaled back up, so
                ' 5000 to 9000 uses getInc(5, 9) times 1000.
                If axisMin > 1000 Then
                    .Increment = getInc(axisMin / 1000, axisMax / 1000)
                    .Increment = .Increment * 1000
                Else
                    .Increment = getInc(axisMin, axisMax)
                End If
            End With
        End With
	End Sub
	
	''' <summary>
	''' Lists the current chart's points inside axisMin..axisMax. Column 0 holds the location and
	''' column currChart+1 holds the value, and -999 entries are skipped.
	''' </summary>
	Sub ViewData(ByRef Index As Object)
		
		Dim sTemp As String
		frmView.Show()
		
		For i = 0 To excel.numPoints - 1
			
			If graphData(i, 0) >= axisMin And graphData(i, 0) <= axisMax Then
				
				
				If graphData(i, currChart + 1) = -999 Then
					
				Else
					' The location is formatted to four places, then padded or cut to 8
					' characters, so 12.5 becomes "12.5000 " before the value.
					sTemp = sTemp & Strings.Left(Format(graphData(i, 0), "F4") & Space(8), 8) & graphData(i, currChart + 1) & vbNewLine
				End If
			End If
		Next i
		
        frmView.rtbOutput.Text = sTemp
        frmView.Refresh()
	End Sub
	
	
	Function xConvert(ByRef x As Long, Optional ByRef snap As Boolean = False, Optional ByRef nearest As Boolean = False, Optional ByRef tLane As String = Nothing) As Double
		
		Dim i As Integer
		Dim chartValue As Double
		
		' Maps x linearly across the last chart's bottom axis. With an axis from 0 to 1000 and a
		' 500-pixel width, x = 250 gives 500.
		xConvert = Math.Round(tcChart(numGraphs - 1).Axes.Bottom.Minimum + (x / tcChart(numGraphs - 1).Width) * (tcChart(numGraphs - 1).Axes.Bottom.Maximum - tcChart(numGraphs - 1).Axes.Bottom.Minimum), 4)
        ' Snap returns the nearest midpoint between consecutive detail locations. Only candidates
        ' within 999 count; if none qualify, 0 is returned.
        If snap Then
            Dim minDist As Double, tempDist As Double
            minDist = 999
            For i = 0 To excel.numPoints - 2
                tempDist = Math.Round((excel.dataDetail.Rows(i).Item(detailLUV.location) + excel.dataDetail.Rows(i + 1).Item(detailLUV.location)) / 2, 4)
                If Math.Abs(tempDist - xConvert) < minDist Then
                    chartValue = tempDist
                    minDist = Math.Abs(tempDist - xConvert)
                End If
            Next i
            xConvert = chartValue
        ElseIf nearest Then
            Dim minDist As Double, tempDist As Double
            minDist = 999
            For i = 0 To excel.numPoints - 1
                tempDist = CDbl(excel.dataDetail.Rows(i).Item(detailLUV.location))
                ' Uses the same 999 limit as the snap branch. tLane is ByRef and takes the lane
                ' of the nearest point.
                If Math.Abs(tempDist - xConvert) < minDist Then
                    tLane = excel.dataDetail.Rows(i).Item(detailLUV.lane)
                    chartValue = tempDist
                    minDist = Math.Abs(tempDist - xConvert)
                End If
            Next i
            xConvert = chartValue
        End If
		
	End Function
	
	''' <summary>
	''' Pixel y counts down from the top, so (Height - y)/Height is the fraction up from the bottom
	''' label. With labels 0 and 100 and a 200-pixel height, y = 50 gives 75.
	''' </summary>
	Function yConvert(ByRef x As Long, ByRef y As Long, ByRef z As Long, Optional ByRef nearest As Boolean = False) As Double
		
		Dim i As Integer
		Dim chartValue As Double
		
		Dim horDist As Double
		
		If Not nearest Then
            If tcChart(z).Axes.Left.Logarithmic Then
                ' The log branch interpolates in log10 space, so labels 1 and 1000 at mid-height
                ' give 10^1.5, about 31.623.
                yConvert = Math.Round(10 ^ (Math.Log10(Val(lblMin(z).Text)) + (((tcChart(z).Height - y) / tcChart(z).Height) * (Math.Log10(Val(lblMax(z).Text)) - Math.Log10(Val(lblMin(z).Text))))), 3)
            Else
                yConvert = Math.Round(Val(lblMin(z).Text) + (((tcChart(z).Height - y) / tcChart(z).Height) * (Val(lblMax(z).Text) - Val(lblMin(z).Text))), 3)
            End If
		Else
			' Uses the same pixel mapping as xConvert, then snaps to the closest detail location
			' before reading the series.
			horDist = Math.Round(tcChart(numGraphs - 1).Axes.Bottom.Minimum + (x / tcChart(numGraphs - 1).Width) * (tcChart(numGraphs - 1).Axes.Bottom.Maximum - tcChart(numGraphs - 1).Axes.Bottom.Minimum), 4)
			
			Dim minDist As Double, tempDist As Double
			minDist = 999
			For i = 0 To excel.numPoints - 1
                tempDist = CDbl(excel.dataDetail.Rows.Item(i).Item(detailLUV.location))
				If Math.Abs(tempDist - horDist) < minDist Then
					chartValue = tempDist
					minDist = Math.Abs(tempDist - horDist)
				End If
			Next i
			horDist = chartValue
			
			For i = 1 To tcChart(z).Series(0).XValues.Count - 1
				If tcChart(z).Series(0).XValues.Value(i) > horDist Then Exit For
			Next 
			
			i = Math.Min(i, tcChart(z).Series(0).XValues.Count)
			' Assumes ascending XValues and takes the Y of the point before the first one past
			' horDist. If no point is past it, the loop ends at Count and the last point is taken.
			yConvert = tcChart(z).Series(0).YValues.Value(i - 1)
			
		End If
		
	End Function
	
	''' <summary>
	''' Finds the row whose location exactly equals currStat and scales its designMESA by 1,000,000,
	''' rounded to whole units. The shared excel.currRec is the loop variable, so it is left at the
	''' match, or past the end with a result of 0.
	''' </summary>
	Function getESA(ByRef currStat As Double) As Double
        For excel.currRec = 0 To excel.numPoints - 1
            If currStat = excel.dataDetail.Rows(excel.currRec).Item(detailLUV.location) Then
                getESA = Math.Round(excel.dataDetail.Rows(excel.currRec).Item(detailLUV.designMESA) * (1000 ^ 2), 0)
                Exit For
            End If
        Next excel.currRec
    End Function
End Class
