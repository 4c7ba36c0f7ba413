' Handles the residual-life inputs of the graphs form and draws the deflection and curvature
' residual-life chart. The key-up handlers check the typed traffic and start the matching redraw.
' They share the graphsUpdating flag so that a redraw already running is not started again.
' updateDeflectionCurvature plots the design curves against traffic and turns each measured value
' into allowable traffic through the inverse curves. It then divides that by design ESA, sorts the
' results into a cumulative distribution and marks the share of road at the entered life. Each
' getParam call is followed by loops over cumCompData, so the order of those calls decides which
' column each loop reads.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Common.lanneRio
Imports Common.modConstants


Partial Friend Class frmGraphs
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key clears the pre-rehab chart. A negative entry is reset to 0, and a value of exactly
    ''' 0 leaves the chart cleared without calling updateResPost.
    ''' </summary>
    Private Sub txtResLf_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResLf.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        tcResPre.RemoveAllSeries()
        If Val(txtResLf.Text) < 0 Then
            txtResLf.Text = 0
        ElseIf Val(txtResLf.Text) > 0 Then
            updateResPost()
        End If
    End Sub

    Private Sub txtResPreNf_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResPreNf.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' The flag is set before the wait and cleared only after all three update calls, so
        ' key-ups that arrive meanwhile are dropped.
        If graphsUpdating Then Exit Sub
        graphsUpdating = True
        Shell.Wait(0.5)

        tcResPre.RemoveAllSeries()

        updateTraffic(-1, Val(txtResPreNf.Text))
        updateAllowStr()
        updateResPre()

        graphsUpdating = False
    End Sub

    Private Sub txtResNf_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResNf.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Same guard as the pre-rehab handler, but this one does not clear tcResPre before
        ' redrawing.
        If graphsUpdating Then Exit Sub
        graphsUpdating = True

        Shell.Wait(0.5)

        updateTraffic(-1, Val(txtResNf.Text))
        updateAllowStr()
        updateResPost()

        graphsUpdating = False
    End Sub


    ''' <summary>
    ''' Needs one of the three surface options checked. If none is checked, it re-enables the form
    ''' and leaves the chart empty.
    ''' </summary>
    Public Sub updateDeflectionCurvature()

        Dim i As Integer
        Dim surface, deflFactor, curvFactor, deflMESA, curvMESA, devLength, k, currLife, n As Double
        Dim startPoint, endPoint, prevLife, nextLife, fraction As Double
        Dim devTrafficStr As String
        Dim sortDeflMESA() As Double
        Dim surface103, surfaceIndex As Boolean

        tcResDC.RemoveAllSeries()
        lblResDCTraffic.Text = ""

        ' curvature limit only applicable for asphaltic concrete surfaces
        txtCurvFac.Enabled = _optResDCSurface_2.Checked And cbResOption.SelectedIndex = 4

        ' The curvature limit applies only when option index 4 is chosen, and surface option 1
        ' turns it off again.
        surface103 = cbResOption.SelectedIndex = 4

        ' Both factors are later divisors, so an empty or zero box becomes 1e-10 instead of zero.
        deflFactor = Math.Max(Val(txtDeflFac.Text), 0.0000000001)
        curvFactor = Math.Max(Val(txtCurvFac.Text), 0.0000000001)

        If _optResDCSurface_0.Checked Then
            surfaceIndex = False
        ElseIf _optResDCSurface_1.Checked Then
            surfaceIndex = True
            surface103 = False
        ElseIf _optResDCSurface_2.Checked Then
            surfaceIndex = False
        Else
            Me.Enabled = True
            Exit Sub
        End If

        If surface103 Then
            lblDC1.Text = "Austroads Figs 10.3 and 10.4"
        Else
            lblDC1.Text = "Austroads Fig 10.3"
        End If

        ' These run after the earlier txtCurvFac assignment, so the box's final state follows
        ' surface103 alone.
        lblCurvFac.Enabled = surface103
        txtCurvFac.Enabled = surface103

        lblDC1.Top = 200
        lblDC2.Top = 2620

        lineSeries = New Line(tcResDC.Chart)
        With lineSeries
            .ColorEachPoint = True
            .VertAxis = VerticalAxis.Left
            .HorizAxis = HorizontalAxis.Custom
            .CustomHorizAxis = tcResDC.Axes.Custom(1)

            ' Each design curve is sampled at four traffic levels, 10^5 to 10^8 ESA, and scaled by
            ' its factor.
            For i = 5 To 8 Step +1
                surface = 10 ^ i
                deflMESA = ELPRO_Curves.AustFig103(surface, surfaceIndex) * deflFactor
                .Add(10 ^ i, deflMESA, "Austroads Fig 10.3", Color.Lime)
            Next
        End With

        lineSeries = New Line(tcResDC.Chart)
        With lineSeries
            .ColorEachPoint = True
            .VertAxis = VerticalAxis.Right
            .HorizAxis = HorizontalAxis.Custom
            .CustomHorizAxis = tcResDC.Axes.Custom(1)

            If surface103 Then
                tcResDC.Axes.Right.Title.Caption = "Design Curvature (mm)"
                For i = 5 To 8 Step +1
                    surface = 10 ^ i
                    curvMESA = ELPRO_Curves.AustFig104(surface) * curvFactor
                    .Add(10 ^ i, curvMESA, "Austroads Fig 10.4", Color.Red)
                Next
            Else
                tcResDC.Axes.Right.Title.Caption = " "
            End If
        End With

        tcResDC.Axes.Left.AutomaticMaximum = True

        getParam(fileResPost, Excel_LUV.detailLUV.d0s, 50, 1, True)
        ' Without a post-rehab file there is nothing to draw.
        If cumCompData.Count = 0 Then Exit Sub
        ' An upper bound of Count gives Count+1 slots. The extra slot stays 0 and, when all
        ' results are positive, sorts to the front, which is why later loops run to Count and use
        ' i-1 for percentiles.
        ReDim sortDeflMESA(cumCompData.Count)

        For i = 0 To cumCompData.Count - 1
            ' Each measured deflection is divided by its factor and mapped through the inverse Fig
            ' 10.3 curve.
            sortDeflMESA(i) = ELPRO_Curves.AustFig103Inv(cumCompData(i) / deflFactor, surfaceIndex)
        Next i

        If surface103 Then
            getParam(fileResPost, Excel_LUV.detailLUV.curvature, 50, 1, True)

            For i = 0 To cumCompData.Count - 1
                ' When curvature applies, the smaller of the two inverse results governs each
                ' point.
                sortDeflMESA(i) = Math.Min(sortDeflMESA(i), ELPRO_Curves.AustFig104Inv(cumCompData(i) / curvFactor))
            Next i
        End If

        getParam(fileResPost, Excel_LUV.detailLUV.designMESA, 50, 1, True)

        ' Design MESA is converted to ESA. devLength and k start from element 1 and end as the
        ' minimum and maximum design ESA.
        devLength = cumCompData(1) * 1000000
        k = devLength

        For i = 0 To cumCompData.Count - 1

            ' normalise the deflMESA value by the design ESA
            sortDeflMESA(i) = sortDeflMESA(i) / (cumCompData(i) * 1000000)

            ' locate min and max devMESA that represents design MESA
            devLength = Math.Min(devLength, cumCompData(i) * 1000000)
            k = Math.Max(k, cumCompData(i) * 1000000)

        Next

        ' Sorting in ascending order makes the plotted index a cumulative percentage.
        Array.Sort(sortDeflMESA)

        If devLength < k Then
            lblResDCTraffic.Text = "Design ESA ranges from " & devLength & " to " & k
        Else
            lblResDCTraffic.Text = "Design ESA = " & devLength
        End If

        txtResNf.Text = devLength

        lineSeries = New Line(tcResDC.Chart)
        With lineSeries
            .ColorEachPoint = True
            .VertAxis = VerticalAxis.Custom
            .CustomVertAxis = tcResDC.Axes.Custom(0)
            .HorizAxis = HorizontalAxis.Bottom

            ' The y value is (i-1)/(Count-1)*100. For Count=5, i=1..5 gives 0, 25, 50, 75 and
            ' 100%, and the padding slot at i=0 falls below zero.
            For i = 0 To cumCompData.Count
                .Add(sortDeflMESA(i), (i - 1) / (cumCompData.Count - 1) * 100, "Residual Life", Color.Blue)
            Next i
        End With

        ' add green lines
        ' locate the % of the road with residual life greater than "currLife"
        currLife = Val(txtResDCLife.Text)

        ' If no value exceeds currLife, the loop ends with i = Count+1, and every point is at or
        ' below the entered life.
        For i = 0 To cumCompData.Count
            If sortDeflMESA(i) > currLife Then Exit For
        Next
        If i > cumCompData.Count Then
            n = 100
        ElseIf i > 1 Then
            ' Interpolates between the percentiles of slots i-1 and i. Sorted [0,2,4,6,8,10] with
            ' currLife 5 stops at i=3: start 25, end 50, fraction (5-4)/(6-4)=0.5, so n=37.5.
            startPoint = Math.Round((i - 2) / (cumCompData.Count - 1) * 100, 1)
            endPoint = Math.Round((i - 1) / (cumCompData.Count - 1) * 100, 1)
            prevLife = sortDeflMESA(i - 1)
            nextLife = sortDeflMESA(i)
            fraction = (currLife - prevLife) / (nextLife - prevLife)
            n = startPoint + fraction * (endPoint - startPoint)
        Else
            ' A stop at i=0 or 1 means values above currLife begin at the first percentile.
            n = 0
        End If

        lineSeries = New Line(tcResDC.Chart)
        With lineSeries
            .ColorEachPoint = True
            .VertAxis = VerticalAxis.Custom
            .CustomVertAxis = tcResDC.Axes.Custom(3)
            .HorizAxis = HorizontalAxis.Custom
            .CustomHorizAxis = tcResDC.Axes.Custom(2)

            devTrafficStr = System.Math.Round(n, 1) & "%"
            ' The three points draw an L from n on the vertical axis across to currLife and down
            ' to zero.
            .Add(0, n, devTrafficStr, Colours.getColour(Colours.vbEDBlue))
            .Add(currLife, n, devTrafficStr, Colours.getColour(Colours.vbEDBlue))
            .Add(currLife, 0, devTrafficStr, Colours.getColour(Colours.vbEDBlue))
        End With

        ' 100 - n is the share of road whose value exceeds currLife. In the example above that is
        ' 62.5%.
        lblResDC.Text = System.Math.Round(100 - n, 1) & "% of the Road has a Residual Life >              years"
        lblResDCLife.Text = currLife

    End Sub

End Class
