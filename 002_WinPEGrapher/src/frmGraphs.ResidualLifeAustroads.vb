' Drives the residual-life charts of the graphs form. Key and text events on the no-pre, pre and
' post text boxes copy values between linked boxes and call the redraw routines. graphsUpdating
' stops the key handlers from starting a second redraw, and noUpdate silences the text handlers
' while code sets the boxes. updateAllowESA turns the post-rehab CBR and a cover depth into an
' allowable traffic Na with austroadsESA, the inverse of austroadsDepth. updateAustroads84 then
' reads Na, Np and Nf back from the text boxes to rebuild tcResNoPre and the strain ratios, so it
' must run after updateAllowESA.
Option Strict Off
Option Explicit On
Imports Common.lanneRio.Colours
Imports Common.lanneRio.ELPRO_Curves
Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    Private Sub txtResNoPreDepth_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResNoPreDepth.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Na has to be recomputed from the new depth before updateAustroads84 reads it back from
        ' txtResNoPreNa, hence this order.
        updateAllowESA()
        updateAustroads84()

    End Sub

    Private Sub txtResNoPreNf_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResNoPreNf.TextChanged
        If noUpdate Then Exit Sub
        ' Keeps txtResNf matching the no-pre entry before redrawing. When noUpdate is set, neither
        ' the copy nor the redraw happens.
        txtResNf.Text = txtResNoPreNf.Text
        updateAustroads84()
    End Sub
    Private Sub txtResNoPreNp_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResNoPreNp.TextChanged
        If noUpdate Then Exit Sub
        txtResNp.Text = txtResNoPreNp.Text
        updateAustroads84()
    End Sub
    Private Sub txtResPreNp_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResPreNp.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' graphsUpdating is set here and cleared only on the last line, so a key event that
        ' arrives during the redraw exits at once.
        If graphsUpdating Then Exit Sub
        graphsUpdating = True
        Dim time As Double : time = 1
        ' Calls Shell.Wait with 1 before the pre chart is cleared and redrawn.
        Common.lanneRio.Shell.Wait(time)
        tcResPre.RemoveAllSeries()
        txtResNp.Text = txtResPreNp.Text
        ' Val turns non-numeric text into 0. The -1 is passed unchanged to updateTraffic.
        updateTraffic(Val(txtResPreNp.Text), -1)
        updateAllowStr()
        updateResPre()
        graphsUpdating = False
    End Sub
    Private Sub txtResNp_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResNp.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If graphsUpdating Then Exit Sub
        graphsUpdating = True
        Dim time As Double : time = 1
        Common.lanneRio.Shell.Wait(time)
        ' Same sequence as the pre handler, except that it redraws the post chart and neither
        ' clears tcResPre nor copies text.
        updateTraffic(Val(txtResNp.Text), -1)
        updateAllowStr()
        updateResPost()
        graphsUpdating = False
    End Sub

    Private Sub txtResPost_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResPost.TextChanged
        If noUpdate Then Exit Sub
        ' The generate button needs the post detail workbook on disk. With option 0 the pre
        ' workbook must exist as well. The pre and post text handlers share this check.
        butResGenerate.Enabled = System.IO.File.Exists(fileResPost + "_Detail.xls")
        If cbResOption.SelectedIndex = 0 Then
            butResGenerate.Enabled = System.IO.File.Exists(fileResPre + "_Detail.xls") And butResGenerate.Enabled
        End If
    End Sub
    Private Sub txtResPre_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResPre.TextChanged
        If noUpdate Then Exit Sub
        butResGenerate.Enabled = System.IO.File.Exists(fileResPost + "_Detail.xls")
        If cbResOption.SelectedIndex = 0 Then
            butResGenerate.Enabled = System.IO.File.Exists(fileResPre + "_Detail.xls") And butResGenerate.Enabled
        End If
    End Sub

    Public Sub updateAustroads84()
        Dim cbr As Double
        Dim depth As Double
        ' Every call starts from an empty chart, so series from earlier redraws never pile up.
        tcResNoPre.RemoveAllSeries()
        pointSeries = New Steema.TeeChart.Styles.Points(Me.tcResNoPre.Chart)
        pointSeries.ColorEachPoint = True
        pointSeries.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Right
        pointSeries.HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
        ' The label series uses the right axis and custom horizontal axis 1, apart from the
        ' curves, and the right-axis labels are hidden below.
        pointSeries.CustomHorizAxis = tcResNoPre.Axes.Custom(1)

        ' Each pass draws one depth-versus-ESA curve for a CBR from the list below. On the tenth
        ' pass no branch matches, so cbr keeps 30 from the ninth.
        For i As Integer = 1 To 10
            If i = 1 Then cbr = 2
            If i = 2 Then cbr = 3
            If i = 3 Then cbr = 4
            If i = 4 Then cbr = 5
            If i = 5 Then cbr = 7
            If i = 6 Then cbr = 10
            If i = 7 Then cbr = 15
            If i = 8 Then cbr = 20
            If i = 9 Then cbr = 30

            lineSeries = New Steema.TeeChart.Styles.Line(Me.tcResNoPre.Chart)
            lineSeries.ColorEach = True
            For p As Integer = 3 To 8
                ' p from 3 to 8 gives ESA from 1,000 to 100,000,000.
                Dim temp As Double = 10 ^ p 'esa
                depth = austroadsDepth(cbr, temp) 'austroads depth
                ' Only the last point of each curve gets a label. It is raised 50 above the curve
                ' so the CBR text sits clear of the line.
                If p = 8 Then pointSeries.Add(temp, depth + 50, Space(5) & cbr, getColour(vbEGreen))
                lineSeries.Add(temp, depth, "CBR = " & cbr, getColour(vbEGreen))
            Next
        Next
        tcResNoPre.Axes.Right.Labels.Visible = False
        pointSeries.Pointer.Visible = False
        pointSeries.Marks.Visible = True
        pointSeries.Marks.Transparent = True
        pointSeries.Marks.Font.Size = 6


        Dim Np As Double
        lineSeries = New Steema.TeeChart.Styles.Line(Me.tcResNoPre.Chart)
        With lineSeries
            .ColorEachPoint = True
            .LinePen.Style = Drawing2D.DashStyle.Dot
            Np = Val(txtResNoPreNp.Text)
            depth = Val(txtResNoPreDepth.Text)
            cbr = Val(txtResNoPreCBR.Text)
            ' Draws the past-traffic path: down at Np from 1000 to the entered depth, across to
            ' the allowable ESA at that depth, then up to 2500.
            If Np > 0 Then
                If Np < austroadsESA(cbr, depth) Then

                    .Add(Np, 1000, "Past Traffic", getColour(vbEOrange))
                    .Add(Np, depth, "Past Traffic", getColour(vbEOrange))
                    .Add(austroadsESA(cbr, depth), depth, "Past Traffic", getColour(vbEOrange))
                    .Add(austroadsESA(cbr, depth), 2500, "Past Traffic", getColour(vbEOrange))
                Else
                    .Add(austroadsESA(cbr, depth), 2500, "Past Traffic", getColour(vbEOrange))
                    .Add(austroadsESA(cbr, depth), depth, "Past Traffic", getColour(vbEOrange))
                    .Add(Np, depth, "Past Traffic", getColour(vbEOrange))
                    .Add(Np, 1000, "Past Traffic", getColour(vbEOrange))
                End If
            End If
        End With

        pointSeries = New Steema.TeeChart.Styles.Points(Me.tcResNoPre.Chart)
        With pointSeries
            .ColorEachPoint = True
            .Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Diamond

            If Np > 0 Then
                .Add(Np, depth, "Np", getColour(vbEOrange))
                .Add(austroadsESA(cbr, depth), depth, "Na", getColour(vbEOrange))
            End If
        End With


        lineSeries = New Steema.TeeChart.Styles.Line(Me.tcResNoPre.Chart)
        With lineSeries
            .ColorEachPoint = True
            .VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            .CustomVertAxis = tcResNoPre.Axes.Custom(0)
            For p As Integer = 3 To 8
                ' Blue strain curve on custom vertical axis 0. Labels are in millions, e.g. p = 3
                ' gives "0.001 MESA" and p = 8 gives "100 MESA".
                .Add(10 ^ p, Elmod2009Strain(10 ^ p, True, , ), Math.Round(10 ^ (p - 6), 3) & " MESA", getColour(vbEBlue))
            Next
        End With

        lblTitle1.Top = 200
        lblTitle2.Top = 2620

        Dim Na As Double
        lineSeries = New Steema.TeeChart.Styles.Line(Me.tcResNoPre.Chart)
        With lineSeries
            .ColorEachPoint = True
            .HorizAxis = Steema.TeeChart.Styles.HorizontalAxis.Custom
            .CustomHorizAxis = tcResNoPre.Axes.Custom(2)
            .VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            .CustomVertAxis = tcResNoPre.Axes.Custom(3)
            Na = Val(txtResNoPreNa.Text)
            ' Na draws an L from the vertical axis across to the curve and down to zero. A blank
            ' or zero Na ends the redraw here, leaving the ratio boxes as they were.
            If Na > 0 Then
                .Add(0, Elmod2009Strain(Na, True), "Na", getColour(vbEDBlue))
                .Add(Na, Elmod2009Strain(Na, True), "Na", getColour(vbEDBlue))
                .Add(Na, 0, "Na", getColour(vbEDBlue))
            Else
                Exit Sub
            End If
        End With
        '
        lineSeries = New Steema.TeeChart.Styles.Line(Me.tcResNoPre.Chart)
        With lineSeries
            .ColorEachPoint = True
            .LinePen.Style = Drawing2D.DashStyle.Dot
            .VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            .CustomVertAxis = tcResNoPre.Axes.Custom(0)
        End With
        '
        pointSeries = New Steema.TeeChart.Styles.Points(Me.tcResNoPre.Chart)
        With pointSeries
            .ColorEachPoint = True
            .Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Triangle
            .VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            .CustomVertAxis = tcResNoPre.Axes.Custom(0)
        End With

        Np = Val(txtResNoPreNp.Text)
        ' These series are created before this test, so when Np is 0 they stay on the chart empty.
        If Np > 0 Then
            lineSeries.Add(Na, Elmod2009Strain(Na, True), "Np", getColour(vbERed))
            lineSeries.Add(Np, Elmod2009Strain(Na, True), "Np", getColour(vbERed))
            pointSeries.Add(Np, Elmod2009Strain(Na, True), "Np", getColour(vbEDRed))
            ' Ratio of the rounded strain at Na to the strain at Np. Below 1 the warning label is
            ' shown, and both ratio displays get it to three places.
            Dim Nf_Np As Double = Math.Round(Elmod2009Strain(Na, True), 0) / Elmod2009Strain(Np, True)
            If Nf_Np < 1 Then lblResWarning.Visible = True Else lblResWarning.Visible = False
            txtResNoPreNpRatio.Text = Math.Round(Nf_Np, 3)
            lblResPostNpRatio.Text = Math.Round(Nf_Np, 3)
        Else
            Exit Sub
        End If
        '
        lineSeries = New Steema.TeeChart.Styles.Line(Me.tcResNoPre.Chart)
        With lineSeries
            .ColorEachPoint = True
            .LinePen.Style = Drawing2D.DashStyle.Dot
            .VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            .CustomVertAxis = tcResNoPre.Axes.Custom(0)
        End With
        '
        pointSeries = New Steema.TeeChart.Styles.Points(Me.tcResNoPre.Chart)
        With pointSeries
            .ColorEachPoint = True
            .Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
            .VertAxis = Steema.TeeChart.Styles.VerticalAxis.Custom
            .CustomVertAxis = tcResNoPre.Axes.Custom(0)
        End With

        Dim NfStrain As Double
        Dim Nf As Double = Val(txtResNoPreNf.Text)
        If Nf > 0 Then
            ' Scales the strain at Na by tnzPremStrain(Nf) / tnzPremStrain(Np) and rounds to whole
            ' microstrain.
            NfStrain = Math.Round(Elmod2009Strain(Na, True) * tnzPremStrain(Nf) / tnzPremStrain(Np), 0)
            Dim Nf_Na As Double = Math.Round(NfStrain, 0) / Elmod2009Strain(Nf, True)
            ' The ratio is floored at 1. NfStrain is then reset to the Elmod2009 strain at Nf, so
            ' the Nf point sits on the blue curve.
            If Nf_Na < 1 Then
                Nf_Na = 1
                NfStrain = Elmod2009Strain(Nf, True)
            End If
            lineSeries.Add(Np, Elmod2009Strain(Na, True), "Nf", getColour(vbERed))
            lineSeries.Add(Nf, NfStrain, "Nf", getColour(vbERed))
            pointSeries.Add(Nf, NfStrain, "Nf", getColour(vbELRed))
            txtResNoPreNfRatio.Text = Math.Round(Nf_Na, 3)
            lblResPostNfRatio.Text = Math.Round(Nf_Na, 3)
        Else
            Exit Sub
        End If
        ' Reached only when Na, Np and Nf are all positive.
        lblResNoPre.Text = "Implied critical subgrade strain is " & Math.Round(NfStrain, 0) & " microstrain"
        txtResPreStr.Text = Math.Round(Elmod2009Strain(Na, True), 0)
    End Sub


    ''' <summary>
    ''' Cover depth for a CBR and traffic: depth = (219 − 211·log10 R + 58·(log10
    ''' R)²)·log10(ESA/120). For CBR 10 the factor is 66, and 1,000,000 ESA gives 66 × log10(8333.3)
    ''' ≈ 258.8. Traffic below 120 gives a negative depth.
    ''' </summary>
    Function austroadsDepth(ByRef CBR As Double, ByRef ESA As Double) As Double

        Dim Minesa_local As Double
        Dim ThicknessState As Double
        Dim R As Double

        R = CBR

        Minesa_local = Val(CStr(ESA))
        ' CBR values above 30 are treated as 30, so higher CBRs give the same depth.
        R = Math.Min(R, 30)

        ThicknessState = (219 - (211 * Math.Log10(R)) + (58 * Math.Log10(R) ^ 2)) * Math.Log10(Minesa_local / 120)
        austroadsDepth = ThicknessState
    End Function

    ''' <summary>
    ''' Inverse of austroadsDepth: ESA = 120·10^(depth/factor), with the same CBR factor. CBR 10 and
    ''' depth 258.8 give 258.8 / 66 ≈ 3.921 and 120 × 10^3.921 ≈ 1,000,000.
    ''' </summary>
    Function austroadsESA(ByRef CBR As Double, ByRef Depth As Double) As Double

        Dim Minesa_local As Double
        Dim ThicknessState As Double
        Dim R As Double

        R = CBR

        Minesa_local = Val(CStr(Depth))

        R = Math.Min(R, 30)
        ThicknessState = Minesa_local / (219 - (211 * Math.Log10(R)) + (58 * Math.Log10(R) ^ 2))
        ' The result is rounded to a whole number of ESA.
        austroadsESA = Math.Round((10 ^ ThicknessState) * 120, 0)

    End Function

    ''' <summary>
    ''' Fills txtResNoPreCBR and txtResNoPreNa from the post-rehab detail data. updateAustroads84
    ''' later reads these values back.
    ''' </summary>
    Public Sub updateAllowESA()
        ' The CBR is the post-rehab road's at the slider's percentage.
        txtResNoPreCBR.Text = getParam(fileResPost, detailLUV.CBR, sldResNoPreTerm.Value)
        ' A zero CBR would put log10(0) into the CBR factor, and a zero depth gives no useful
        ' traffic. Either one blanks Na, and a blank Na makes updateAustroads84 stop after the
        ' design curves.
        If Val(txtResNoPreCBR.Text) = 0 Then
            txtResNoPreNa.Text = ""
        Else
            If Val(txtResNoPreDepth.Text) = 0 Then
                txtResNoPreNa.Text = ""
            Else
                txtResNoPreNa.Text = austroadsESA(Val(txtResNoPreCBR.Text), Val(txtResNoPreDepth.Text))
            End If
        End If
    End Sub

End Class
