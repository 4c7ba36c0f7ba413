#Region "Imports"
Imports TeeChart
Imports System.IO
Imports WinPEGrapher.lanneRio
Imports Common.lanneRio
Imports Excel = Microsoft.Office.Interop.Excel
#End Region ' Imports

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	Private Sub tcChart_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _tcChart_0.MouseDown, _tcChart_1.MouseDown, _tcChart_2.MouseDown, _tcChart_3.MouseDown, _tcChart_4.MouseDown, _tcChart_5.MouseDown, _tcChart_11.MouseDown, _tcChart_10.MouseDown, _tcChart_9.MouseDown, _tcChart_8.MouseDown, _tcChart_7.MouseDown, _tcChart_6.MouseDown, _tcChart_17.MouseDown, _tcChart_16.MouseDown, _tcChart_15.MouseDown, _tcChart_14.MouseDown, _tcChart_13.MouseDown, _tcChart_12.MouseDown, _tcChart_23.MouseDown, _tcChart_22.MouseDown, _tcChart_21.MouseDown, _tcChart_20.MouseDown, _tcChart_19.MouseDown, _tcChart_18.MouseDown, _tcChart_24.MouseDown, _tcChart_25.MouseDown, _tcChart_26.MouseDown, _tcChart_27.MouseDown, _tcChart_28.MouseDown, _tcChart_29.MouseDown, _tcChart_30.MouseDown, _tcChart_31.MouseDown, _tcChart_32.MouseDown, _tcChart_33.MouseDown, _tcChart_34.MouseDown, _tcChart_35.MouseDown, _tcChart_36.MouseDown
		'UPGRADE_WARNING: Shift has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim corColl As Integer
		Dim corLane As String
		Dim i As Integer
		Dim lastLowerZ As Double

		Dim newX As Single = e.X
		Dim newY As Single = e.Y

		'Get chart that is being clicked on
		Dim zIndex As Short = CShort(Val(Split(sender.name, "_")(2)))
		' The chart index is the third part of the control name split on "_", so "_tcChart_12"
		' gives 12. Renaming a chart control breaks this lookup.
		currChart = zIndex

		' If both menus are checked, Cores wins. A value of 0 means neither, and in that case the
		' Shift-click delete only matches markers stored with type 0.
		If menModifyCoring.Checked = True Then
			corColl = 1
		ElseIf menModifyTestPits.Checked = True Then 
			corColl = 2
		Else
			corColl = 0
		End If

		' Keys.Shift, Control and Alt are &H10000, &H20000 and &H40000, so after the division 1 is
		' Shift, 2 is Ctrl, 3 is Shift+Ctrl and 4 is Alt. Any other combination matches no case
		' and the click is ignored.
		Select Case Shift
			Case 0
				If e.Button = MouseButtons.Left Then
					If menEditMode.Checked = False Then Exit Sub
					If menModifySections.Checked = True Then
						sectionsMod = True
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						currStat = xConvert(newX, menSnap.Checked)
						Call ELXD.insertSect(-1)
					Else
						'***Cores/Test Pits
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						Dim xVal As Double = xConvert(newX)
						' A marker snaps to the location of the nearest detail record. If
						' numPoints is 0, or no record lies within 999 of the click, the marker is
						' stored at location 0 with no lane.
						Dim newDist As Double = 999.0#

						'Figure out which detail record 
						For i = 0 To numPoints - 1
							If Math.Abs(dataDetail.Rows(i)(detailLUV.location) - xVal) < newDist Then
								lastLowerZ = CDbl(dataDetail.Rows(i)(detailLUV.location))
								newDist = Math.Abs(dataDetail.Rows(i)(detailLUV.location) - xVal)
								corLane = CStr(dataDetail.Rows(i)(detailLUV.lane))
							End If
						Next i

						' corTP(0, 0) holds the marker count, and the markers live in rows 1 to
						' count. The new marker is appended and the count is raised before
						' sorting, so the sort covers it.
						i = corTP(0, 0) + 1
						corTP(0, 0) = i
						corTP(i, 1) = lastLowerZ
						corTP(i, 2) = corColl
						corTP(i, 3) = corLane

						Call arraySort2D(corTP, 1, False, False, 0, CLng(corTP(0, 0)))

						' Output mode truncates the file, so the whole list is rewritten each time
						' as "type,location,lane" lines.
						FileOpen(1, inFileBase & "_TPCores.txt", OpenMode.Output)
						For i = 1 To corTP(0, 0)
							PrintLine(1, corTP(i, 2) & "," & corTP(i, 1) & "," & corTP(i, 3))
						Next i
						FileClose(1)
					End If

					drawSections()

				ElseIf e.Button = MouseButtons.Right Then
					'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Dim xPos As Double = xConvert(newX)
					'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Dim Range As Double = Math.Max(xConvert((newX + 250)) - xPos, 0.001)
					' Range is the chart distance covered by 250 pixels, with a floor of 0.001.
					' lastLowerZ starts at 0 on every call and is used here as "no match yet", so
					' it then holds the best distance found.
					Dim sectFound As Short

					sectFound = 0


					'Find nearest section end to current position
					For i = 0 To numConstruct - 1
						If Math.Abs(dataConstruction.Rows(i)(constLUV.sectionEnd) - xPos) < Range Then
							If (lastLowerZ = 0.0#) Or (Math.Abs(dataConstruction.Rows(i)(constLUV.sectionEnd) - xPos) < lastLowerZ) Then
								lastLowerZ = Math.Abs(dataConstruction.Rows(i)(constLUV.sectionEnd) - xPos)
								sectFound = CShort(i + 1)
							End If
						End If
					Next i

					If sectFound = 0 Then
						menLockSection.Enabled = False
					Else
						menLockSection.Enabled = True
						constSect = sectFound
						If dataConstruction.Rows(sectFound - 1)(constLUV.sectionLock) = "FALSE" Then
							menLockSection.Text = "Lock Section"
						Else
							menLockSection.Text = "Unlock Section"
						End If
					End If

					' The edit-data menu item is only enabled after a section has been inserted or
					' deleted.
					menRMBELXD.Enabled = sectionsMod

					'UPGRADE_WARNING: Couldn't resolve default property of object sender.top. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					'UPGRADE_WARNING: Couldn't resolve default property of object sender.left. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					rmbMenu.Show(Me, sender.left + newX, sender.top + newY)


				End If
			Case 1 'Shift Key
				If e.Button = MouseButtons.Left Then
					If menEditMode.Checked = False Then Exit Sub
					If menModifySections.Checked = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						Dim xPos As Double = xConvert(newX)
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						Dim Range As Double = Math.Max(xConvert((newX + 250)) - xPos, 0.001)
						Dim sectFound As Short

						sectFound = 0

						'Find nearest section end to current position
						For i = 0 To numConstruct - 1
							If Math.Abs(dataConstruction.Rows(i)(constLUV.sectionEnd) - xPos) < Range Then
								If (lastLowerZ = 0.0#) Or (Math.Abs(dataConstruction.Rows(i)(constLUV.sectionEnd) - xPos) < lastLowerZ) Then
									lastLowerZ = Math.Abs(dataConstruction.Rows(i)(constLUV.sectionEnd) - xPos)
									' This index is 1-based, so Rows(sectFound) is the row after
									' the matched section end. Its start decides whether the
									' deletion is allowed; the last end is the road's end, no break.
									sectFound = CShort(i + 1)
								End If
							End If
						Next i

						If sectFound <> 0 And sectFound < numConstruct Then
							If checkSection(dataConstruction.Rows(sectFound)(constLUV.sectionStart), False) = vbEYellow Then
								sectionsMod = True
								Call ELXD.deleteSect(sectFound)
								drawSections()
							End If
						End If
					Else
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						Dim xPos As Double = xConvert(newX)
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						Dim Range As Double = xConvert((newX + 250)) - xPos
						Dim sectFound As Short

						sectFound = 0

						'Figure out if there is a core or test pit at that location
						For i = 1 To corTP(0, 0)
							If (Math.Abs(corTP(i, 1) - xPos) < Range) And (corTP(i, 2) = corColl) Then
								If (lastLowerZ = 0.0#) Or (Math.Abs(corTP(i, 1) - xPos) < lastLowerZ) Then
									lastLowerZ = Math.Abs(corTP(i, 1) - xPos)
									sectFound = CShort(i)
								End If
							End If
						Next

						If sectFound <> 0 Then
							'Shift all array values up by one to move over the deleted core/TP
							For i = sectFound To corTP(0, 0)
								corTP(i, 1) = corTP(i + 1, 1)
								corTP(i, 2) = corTP(i + 1, 2)
								corTP(i, 3) = corTP(i + 1, 3)
							Next
							'Reduce array by 1
							corTP(0, 0) = corTP(0, 0) - 1
							'rewrite file with new cores and test pits
							FileOpen(1, inFileBase & "_TPCores.txt", OpenMode.Output)
							For i = 1 To corTP(0, 0)
								PrintLine(1, corTP(i, 2) & "," & corTP(i, 1) & "," & corTP(i, 3))
							Next i
							FileClose(1)
							drawSections()
						End If
					End If
				ElseIf e.Button = MouseButtons.Right Then
					Call ViewData(zIndex)
				End If

			Case 2 'Zoom control
				'Start or end zoom at particular x value
				If e.Button = MouseButtons.Left Then
					' Zoom takes two Ctrl-clicks. The first stores one end, and the second sets
					' the range in either order.
					If zoomClick = False Then
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						tZoom = xConvert(newX)
						zoomClick = True
					Else
						'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						If xConvert(newX) < tZoom Then
							'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(newX). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							minZ = xConvert(newX)
							maxZ = tZoom
						Else
							minZ = tZoom
							'UPGRADE_WARNING: Couldn't resolve default property of object xConvert(newX). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							maxZ = xConvert(newX)
						End If

						' A range narrower than 0.002 resets the zoom instead. For example, clicks
						' at 1.500 and 1.501 give a width of 0.001.
						If (maxZ - minZ) < 0.002 Then
							menZoom_Click(menZoom(3), New System.EventArgs())
						Else
							zoomGraphs(minZ, maxZ)
						End If

						zoomClick = False
					End If
				ElseIf e.Button = MouseButtons.Right Then
					'UPGRADE_WARNING: Couldn't resolve default property of object menZoom(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					menZoom_Click(menZoom(3), New System.EventArgs())
				End If
			Case 3 '***Shift Overlay
				If e.Button = MouseButtons.Left Then
					' graphSel is indexed from 1, hence currChart + 1. Only graph types between
					' overlayGranularRPP and overlayACN15 can be made the overlay.
					If (graphSel(currChart + 1) >= detailLUV.overlayGranularRPP) And (graphSel(currChart + 1) <= detailLUV.overlayACN15) Then
						overlayGraph = graphSel(currChart + 1)
						drawSections()
						saveDisplayOptions()
					End If
				ElseIf e.Button = MouseButtons.Right Then
				End If
			Case 4
				'Maximize/Minimize Graph (up)
				If e.Button = MouseButtons.Left Then
					'maximise current graph
					tcChart(zIndex).Width = Me.ClientRectangle.Width() - 50
					tcChart(zIndex).Height = Me.ClientRectangle.Height() - 65 - sbStatus.Height()
					tcChart(zIndex).Top = 25
					lblMax(zIndex).Top = 50
					lblMin(zIndex).Top = 50 + tcChart(zIndex).Height - lblMin(zIndex).Height - 65
					For i = 0 To numGraphs - 1
						If i <> zIndex Then
							tcChart(i).Visible = False
							lblMin(i).Visible = False
							lblMax(i).Visible = False
						End If
					Next


					MakeAxis(zIndex)

				ElseIf e.Button = MouseButtons.Right Then
					'reset all graphs to original size
					For i = 0 To numGraphs - 1
						tcChart(i).Visible = True
						lblMin(i).Visible = True
						lblMax(i).Visible = True
					Next
					adjustGraphs()
					' Averaging is applied again after the layout is reset whenever it is turned
					' on.
					If menAverage.Checked = True Then menAverage_Click(menAverage, New System.EventArgs())
				End If
		End Select
	End Sub

End Class
