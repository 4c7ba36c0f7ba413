' Event handlers and chart builders for the supplementary residual-life checks on a graph form.
' Text boxes clamp or test their input and, unless the shared noUpdate flag is set, redraw through
' updateResPost, updateResPre or updateSupp. updateSupp rebuilds six series on tcSupp and plots
' the original life from suppArray column 2. Each ticked check then lowers a running minimum in
' suppArray column 3, and that minimum is plotted as the final life. The checks use sortArray as
' shared scratch space and read cumCompData, which the curvature and CBR checks refresh through
' getParam first, so they must run after updateSupp has set column 3.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Common
Imports Common.lanneRio
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmGraphs

    Inherits System.Windows.Forms.Form

    Private Sub txtResReqRel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResReqRel.TextChanged
        If noUpdate Then Exit Sub
        ' The box is disabled during the update and refocused afterwards. An out-of-range value is
        ' replaced by 0 or 100, which Option Strict Off converts to text. That assignment fires
        ' this handler again, which then draws with the clamped value, so this handler calls
        ' updateResPost only for values from 0 to 100.
        txtResReqRel.Enabled = False
        If Val(txtResReqRel.Text) < 0 Then
            txtResReqRel.Text = 0
        ElseIf Val(txtResReqRel.Text) > 100 Then
            txtResReqRel.Text = 100
        Else
            updateResPost()
        End If
        txtResReqRel.Enabled = True
        txtResReqRel.Focus()
    End Sub
    Private Sub txtSections_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSections.TextChanged
        If noUpdate Then Exit Sub
        updateResPre()
    End Sub

    Private Sub vsSections_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vsSections.Scroll
        ' The spin's value goes into the box, whose TextChanged redraws.
        txtSections.Text = CStr(eventArgs.NewValue)
    End Sub

    Private Sub txtSuppSc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSuppSc.TextChanged
        If noUpdate Then Exit Sub
        ' Val gives 0 for blank or non-numeric text, so the chart redraws only for a positive
        ' value; zero or negative input stays in the box without a redraw.
        If Val(txtSuppSc.Text) > 0 Then
            updateSupp()
            txtSuppSc.Focus()
        End If
    End Sub

    Private Sub txtSuppSf_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSuppSf.TextChanged
        If noUpdate Then Exit Sub
        If Val(txtSuppSf.Text) > 0 Then
            updateSupp()
            txtSuppSf.Focus()
        End If
    End Sub

    Private Sub txtZoom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtZoom.TextChanged
        Dim zoom As Double
        Dim tempAxis As Axis

        If noUpdate Then Exit Sub
        ' Empty or zero width is ignored, which also keeps the division below from dividing by
        ' zero.
        If txtZoom.Text = "" Then Exit Sub
        zoom = Val(txtZoom.Text)
        If zoom = 0 Then Exit Sub

        tempAxis = tcCum.Axes.Bottom
        With tempAxis
            ' The bottom axis is switched back to automatic and DoEvents lets pending messages
            ' run, so the lines below read the chart's full data range before the range is frozen
            ' again.
            .AutomaticMinimum = True
            .AutomaticMaximum = True
            Application.DoEvents()
            .AutomaticMinimum = False
            .AutomaticMaximum = False
            ' The minimum is snapped down to a multiple of the zoom width, and the window is
            ' exactly one width wide: with a minimum of 123.4 and a zoom of 50, Int(2.468) is 2,
            ' giving 100 to 150.
            .Minimum = Int(.Minimum / zoom) * zoom
            .Maximum = .Minimum + zoom
            .Increment = getInc(.Minimum, .Maximum)
        End With
        tempAxis = Nothing
        butPrevZoom.Enabled = True
        butNextZoom.Enabled = True
    End Sub

    Public Sub updateSupp()
        Dim ii As Integer

        ' A zero txtResNf value stops the whole redraw, because updateSuppCurv divides by it.
        If Val(txtResNf.Text) = 0 Then Exit Sub

        '[tcSupp] PRE RESULTS
        txtSuppSc.Enabled = False
        txtSuppSf.Enabled = False
        tcSupp.RemoveAllSeries()
        ' Series 0 to 4 are plotted against the left axis and custom horizontal axis 1. Line or
        ' Area style follows _optSupp_0, and the shared lineSeries and areaSeries fields only hold
        ' the newest series.
        For ii = 0 To 4
            If _optSupp_0.Checked Then
                lineSeries = New Line(tcSupp.Chart)
                With lineSeries
                    .ColorEachPoint = True
                    .VertAxis = VerticalAxis.Left
                    .HorizAxis = HorizontalAxis.Custom
                    .CustomHorizAxis = tcSupp.Axes.Custom(1)
                End With
            Else
                areaSeries = New Area(tcSupp.Chart)
                With areaSeries
                    .ColorEachPoint = True
                    .VertAxis = VerticalAxis.Left
                    .HorizAxis = HorizontalAxis.Custom
                    .CustomHorizAxis = tcSupp.Axes.Custom(1)
                End With
            End If
        Next ii

        ' Series 5, the final life, gets the other axis pair: bottom and custom vertical axis 0.
        If _optSupp_0.Checked Then
            lineSeries = New Line(tcSupp.Chart)
            With lineSeries
                .ColorEachPoint = True
                .VertAxis = VerticalAxis.Custom
                .HorizAxis = HorizontalAxis.Bottom
                .CustomVertAxis = tcSupp.Axes.Custom(0)
            End With
        Else
            areaSeries = New Area(tcSupp.Chart)
            With areaSeries
                .ColorEachPoint = True
                .VertAxis = VerticalAxis.Custom
                .HorizAxis = HorizontalAxis.Bottom
                .CustomVertAxis = tcSupp.Axes.Custom(0)
            End With
        End If

        'formatting
        If _optSupp_0.Checked Then
            ' _optSupp_0 selects a distribution view, with logarithmic life axes from 0.1 to 100
            ' years against 0 to 100 percent. Each Maximum is raised to 999 before the Minimum is
            ' set, so the new minimum never sits above the old maximum; the real maximum is
            ' applied after.
            tcSupp.Axes.Bottom.Maximum = 999
            tcSupp.Axes.Bottom.Minimum = 0.1
            tcSupp.Axes.Bottom.Maximum = 100
            tcSupp.Axes.Bottom.Logarithmic = True
            tcSupp.Axes.Bottom.Title.Caption = "Resultant Residual Life (years)"

            tcSupp.Axes.Custom(1).Maximum = 999
            tcSupp.Axes.Custom(1).Minimum = 0.1
            tcSupp.Axes.Custom(1).Maximum = 100
            tcSupp.Axes.Custom(1).Logarithmic = True
            tcSupp.Axes.Custom(1).Title.Caption = "Component Residual Life (years)"

            tcSupp.Axes.Left.Maximum = 999
            tcSupp.Axes.Left.Minimum = 0
            tcSupp.Axes.Left.AutomaticMaximum = False
            tcSupp.Axes.Left.Maximum = 100
            tcSupp.Axes.Left.Title.Caption = "Percentage of Samples > X"

            tcSupp.Axes.Custom(0).Maximum = 999
            tcSupp.Axes.Custom(0).Minimum = 0
            tcSupp.Axes.Custom(0).AutomaticMaximum = False
            tcSupp.Axes.Custom(0).Maximum = 100
            tcSupp.Axes.Custom(0).Title.Caption = "Percentage of Samples > X"

        Else
            ' Otherwise life is plotted along chainage, spanning column 1 of the first and last
            ' rows, with the life axes scaling automatically upward from 0.
            tcSupp.Axes.Bottom.Maximum = 999
            tcSupp.Axes.Bottom.Minimum = suppArray(0, 1)
            tcSupp.Axes.Bottom.Maximum = suppArray(cumCompData.Count - 1, 1)
            tcSupp.Axes.Bottom.Logarithmic = False
            tcSupp.Axes.Bottom.Title.Caption = "Chainage (km)"

            tcSupp.Axes.Custom(1).Maximum = 999
            tcSupp.Axes.Custom(1).Minimum = suppArray(0, 1)
            tcSupp.Axes.Custom(1).Maximum = suppArray(cumCompData.Count - 1, 1)
            tcSupp.Axes.Custom(1).Logarithmic = False
            tcSupp.Axes.Custom(1).Title.Caption = "Chainage (km)"

            tcSupp.Axes.Left.Minimum = 0
            tcSupp.Axes.Left.AutomaticMaximum = True
            tcSupp.Axes.Left.Title.Caption = "Component Residual Life (years)"

            tcSupp.Axes.Custom(0).Minimum = 0
            tcSupp.Axes.Custom(0).AutomaticMaximum = True
            tcSupp.Axes.Custom(0).Title.Caption = "Resultant Residual Life (years)"

        End If

        'sort values (smallest to largest as we go towards the top)
        For ii = 0 To CInt(cumCompData.Count - 1)
            ' Columns 1 and 2 are copied into sortArray so sorting never reorders suppArray.
            ' Column 3 starts as the original life and becomes the running minimum that the checks
            ' lower.
            sortArray(ii, 1) = suppArray(ii, 1)
            sortArray(ii, 2) = suppArray(ii, 2)
            suppArray(ii, 3) = suppArray(ii, 2)
        Next ii

        If _optSupp_0.Checked Then
            arraySort2D(sortArray, 2, False, False, 0, cumCompData.Count - 1)
            For ii = 0 To cumCompData.Count - 1
                ' After sorting, column 1 is replaced by a percentage rank. With 5 rows, ii = 0
                ' gives (5-1-0)/4*100 = 100 and ii = 4 gives 0. In chainage mode nothing is
                ' sorted, so column 1 keeps chainage.
                sortArray(ii, 1) = (cumCompData.Count - 1 - ii) / (cumCompData.Count - 1) * 100
            Next ii
        End If

        'pre components
        For ii = 0 To CInt(cumCompData.Count - 1)
            If _optSupp_0.Checked Then
                lineSeries = tcSupp.Series(0)
                ' Point order depends on the mode. In the distribution view life is X and
                ' percentage is Y; otherwise chainage is X and life is Y. Option Strict Off lets
                ' the Series item be assigned to the typed field.
                lineSeries.Add(sortArray(ii, 2), sortArray(ii, 1), "Original Residual Life", getColour(vbEBlue))
            Else
                areaSeries = tcSupp.Series(0)
                areaSeries.Add(sortArray(ii, 1), sortArray(ii, 2), "Original Residual Life", getColour(vbEBlue))
            End If
        Next ii

        'components
        If _chkSupp_0.Checked Then updateSuppCurv()
        If _chkSupp_1.Checked Then updateSuppCBR()
        If _chkSupp_2.Checked Then updateSuppStrain()
        If _chkSupp_3.Checked Then updateSuppNMR()

        'sort values (smallest to largest as we go towards the top)
        For ii = 0 To cumCompData.Count - 1
            ' Column 3 now holds the smallest life across the original and every check that
            ' lowered it. It is sorted and ranked like the original before being drawn as series
            ' 5.
            sortArray(ii, 2) = suppArray(ii, 3)
        Next ii
        If _optSupp_0.Checked Then
            arraySort2D(sortArray, 2, False, False, 0, cumCompData.Count - 1)
            For ii = 0 To cumCompData.Count - 1
                sortArray(ii, 1) = (cumCompData.Count - 1 - ii) / (cumCompData.Count - 1) * 100
            Next ii
        End If

        'final
        For ii = 0 To CInt(cumCompData.Count - 1)
            If _optSupp_0.Checked Then
                lineSeries = tcSupp.Series(5)
                lineSeries.Add(sortArray(ii, 2), sortArray(ii, 1), "Final Residual Life", getColour(vbEBlue))
            Else
                areaSeries = tcSupp.Series(5)
                areaSeries.Add(sortArray(ii, 1), sortArray(ii, 2), "Final Residual Life", getColour(vbEBlue))
            End If
        Next ii

        ' The scale boxes, disabled at the start, are re-enabled only after all series are drawn.
        txtSuppSc.Enabled = True
        txtSuppSf.Enabled = True

    End Sub

    Public Sub updateSuppCurv()
        Dim ii As Integer

        'use local file data instead of current
        Dim minValue As Double
        ' getParam runs before the loop, which reads cumCompData row by row. sortArray column 1
        ' still carries the percentages or chainage left by updateSupp.
        getParam(fileResPost, detailLUV.curvature, 50, 1, False)

        For ii = 0 To cumCompData.Count - 1
            minValue = suppArray(ii, 2)
            ' The row's value is divided by 0.85 and by the txtSuppSc value before the curve
            ' lookup, and the curve result is divided by txtResNf. For example, 170 with a
            ' txtSuppSc of 2 gives 170/0.85/2 = 100 as the lookup input. Math.Min keeps the
            ' check's life at or below the original life.
            Dim tempCDF As Double = cumCompData(ii) / 0.85 / Val(txtSuppSc.Text)
            minValue = Math.Min(minValue, ELPRO_Curves.AustFig104Inv(tempCDF) / Val(txtResNf.Text))
            sortArray(ii, 2) = minValue
            ' The running minimum in column 3 can only be lowered, never raised.
            suppArray(ii, 3) = Math.Min(CDbl(suppArray(ii, 3)), minValue)
        Next ii

        If _optSupp_0.Checked Then
            ' Sorted and ranked the same way as in updateSupp, so the check is drawn as its own
            ' distribution in series 1.
            arraySort2D(sortArray, 2, False, False, 0, cumCompData.Count - 1)
            For ii = 0 To cumCompData.Count - 1
                sortArray(ii, 1) = (cumCompData.Count - 1 - ii) / (cumCompData.Count - 1) * 100
            Next ii
        End If

        For ii = 0 To CInt(cumCompData.Count - 1)
            If _optSupp_0.Checked Then
                tcSupp.Series(1).Add(sortArray(ii, 2), sortArray(ii, 1), "Curvature Check", getColour(vbEGreen))
            Else
                tcSupp.Series(1).Add(sortArray(ii, 1), sortArray(ii, 2), "Curvature Check", getColour(vbEGreen))
            End If
        Next ii

    End Sub

    Public Sub updateSuppCBR()
        Dim ii As Integer

        'use local file data instead of current
        getParam(fileResPost, detailLUV.E1, 50, 1, False)

        Dim minValue As Double
        For ii = 0 To cumCompData.Count - 1
            ' Rows whose value divided by 4 is below 80 get zero life, and the others keep the
            ' original. For example, 300 gives 75 and so 0, while 400 gives 100 and keeps
            ' suppArray column 2. A zero here also drives that row's final life to zero.
            If cumCompData(ii) / 4 < 80 Then
                minValue = 0
            Else
                minValue = suppArray(ii, 2)
            End If
            sortArray(ii, 2) = minValue
            suppArray(ii, 3) = Math.Min(CDbl(suppArray(ii, 3)), minValue)
        Next ii

        If _optSupp_0.Checked Then
            arraySort2D(sortArray, 2, False, False, 0, cumCompData.Count - 1)
            For ii = 0 To cumCompData.Count - 1
                sortArray(ii, 1) = (cumCompData.Count - 1 - ii) / (cumCompData.Count - 1) * 100
            Next ii
        End If

        For ii = 0 To CInt(cumCompData.Count - 1)
            If _optSupp_0.Checked Then 'radio boxes
                ' Series 2 receives the CBR points, in the same X/Y order as the other series for
                ' the chosen mode.
                tcSupp.Series(2).Add(sortArray(ii, 2), sortArray(ii, 1), "CBR Check", getColour(vbEOrange))
            Else
                tcSupp.Series(2).Add(sortArray(ii, 1), sortArray(ii, 2), "CBR Check", getColour(vbEOrange))
            End If
        Next ii

    End Sub

End Class
