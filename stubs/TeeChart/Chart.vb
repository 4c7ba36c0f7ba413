' Stand-in for Steema TeeChart, written from WinPEGrapher's calls: the chart control, its axes and panel.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Namespace Steema.TeeChart
    Public Enum AxisLabelStyle
        Value
    End Enum

    ''' <summary>Aspect, Legend, Walls and Zoom: settings that are stored only.</summary>
    Public Class ChartOption
        ''' <summary>
        ''' Only stored: this stub draws no legend, no walls and no 3D view, and it does no mouse
        ''' zooming. TeeChart draws the legend, walls and 3D view and lets the user zoom according
        ''' to these settings.
        ''' </summary>
        Public Visible, View3D, Allow, Active As Boolean
    End Class

    Public Class Bevel
        Public Inner As BevelStyles
    End Class

    Public Class ChartPanel
        Public MarginLeft As Double = 3, MarginRight As Double = 3, MarginTop As Double = 4, MarginBottom As Double = 4
        Public ReadOnly Brush As New ChartBrush(Color.White), Pen As New ChartPen(Color.Black) With {.Visible = False}, Bevel As New Bevel
        Public Property Color As Color
            Get
                Return Brush.Color
            End Get
            Set(value As Color)
                Brush.Color = value
            End Set
        End Property
    End Class

    Friend Module Util
        ''' <summary>Shared measuring surface, so that painting and coordinate calls lay out alike.</summary>
        Friend ReadOnly MG As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Friend Function Fade(c As Color, ParamArray t() As Integer) As Color
            Dim a As Double = c.A
            For Each p In t
                a *= Math.Max(0, Math.Min(100, 100 - p)) / 100
            Next
            Return Color.FromArgb(CInt(a), c)
        End Function
        Friend Function Cl(v As Double) As Single
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, v)))
        End Function
    End Module

    Public Class TChart
        Inherits Control
        Public ReadOnly Aspect As New ChartOption, Legend As New ChartOption, Walls As New ChartOption, Zoom As New ChartOption
        Public ReadOnly Header As New TextShape(12), Panel As New ChartPanel, Axes As Axes, Series As SeriesCollection
        Public ReadOnly Tools As New List(Of Tool)
        Friend Plot As RectangleF, TipSeries As New List(Of Styles.Series)
        Private _auto As Boolean = True, _tip As ToolTip

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            Axes = New Axes(Me)
            Series = New SeriesCollection(Me)
        End Sub

        Public ReadOnly Property Chart As TChart
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property SeriesCount As Integer
            Get
                Return Series.Count
            End Get
        End Property

        ''' <summary>While False, data changes do not repaint; setting True repaints.</summary>
        Public Property AutoRepaint As Boolean
            Get
                Return _auto
            End Get
            Set(value As Boolean)
                _auto = value
                Changed()
            End Set
        End Property

        Public Sub RemoveAllSeries()
            Series.RemoveAllSeries()
        End Sub

        Friend Sub Changed()
            If _auto Then Invalidate()
        End Sub

        ''' <summary>Computes each axis range and the plot rectangle Plot; returns the axes in use.</summary>
        Friend Function Arrange() As List(Of Axis)
            Dim used As New List(Of Axis) From {Axes.Left, Axes.Bottom}
            For Each s As Styles.Series In Series
                If s.Active Then
                    If Not used.Contains(s.VAx) Then used.Add(s.VAx)
                    If Not used.Contains(s.HAx) Then used.Add(s.HAx)
                End If
            Next
            Dim w = ClientSize.Width, h = ClientSize.Height
            Dim l = w * Panel.MarginLeft / 100, r = w - w * Panel.MarginRight / 100
            Dim t = h * Panel.MarginTop / 100, b = h - h * Panel.MarginBottom / 100
            If Header.Visible AndAlso Not Header.CustomPosition AndAlso Header.Text <> "" Then t += MG.MeasureString(Header.Text, Header.Font.Make()).Height
            For Each a In Axes.All
                a.Prepare()
                If Axes.Visible AndAlso a.Visible AndAlso Not a.IsCustom AndAlso used.Contains(a) Then
                    Dim d = a.Depth(If(a.Horizontal, w, h))
                    If a Is Axes.Left Then l += d
                    If a Is Axes.Right Then r -= d
                    If a Is Axes.Top Then t += d
                    If a Is Axes.Bottom Then b -= d
                End If
            Next
            Plot = New RectangleF(CSng(l), CSng(t), CSng(Math.Max(1, r - l)), CSng(Math.Max(1, b - t)))
            For Each a In Axes.All
                a.Place(Plot)
            Next
            Return used
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics, used = Arrange()
            g.Clear(Panel.Brush.Color)
            If Panel.Bevel.Inner <> BevelStyles.None Then ControlPaint.DrawBorder3D(g, ClientRectangle, If(Panel.Bevel.Inner = BevelStyles.Raised, Border3DStyle.RaisedInner, Border3DStyle.SunkenInner))
            If Panel.Pen.Visible Then
                Using p = Panel.Pen.Make(Panel.Pen.Color)
                    Dim k = Panel.Pen.Width / 2.0F
                    g.DrawRectangle(p, k, k, ClientSize.Width - 2 * k, ClientSize.Height - 2 * k)
                End Using
            End If
            used.RemoveAll(Function(a) Not (Axes.Visible AndAlso a.Visible))
            For Each a In used
                a.DrawGrid(g)
            Next
            g.SetClip(Plot)
            For Each s As Styles.Series In Series
                If s.Active Then s.Draw(g)
            Next
            g.ResetClip()
            For Each a In used
                a.Draw(g)
            Next
            For Each tl In Tools
                If tl.Active Then tl.Draw(g)
            Next
            If Header.Visible AndAlso Header.Text <> "" Then
                Dim f = Header.Font.Make(), sz = MG.MeasureString(Header.Text, f)
                Dim rc = If(Header.CustomPosition, New RectangleF(Header.Left, Header.Top, Math.Max(sz.Width + 1, Header.Right - Header.Left), sz.Height),
                            New RectangleF(0, CSng(ClientSize.Height * Panel.MarginTop / 100), ClientSize.Width, sz.Height))
                Using b As New SolidBrush(Header.Font.Color), sf As New StringFormat With {.Alignment = Header.Alignment}
                    g.DrawString(Header.Text, f, b, rc, sf)
                End Using
            End If
        End Sub

        ''' <summary>Point labels of the series given to a MarksTip, shown as a tooltip on hover.</summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            TipSeries.RemoveAll(Function(s) s.Chart IsNot Me)
            If TipSeries.Count = 0 Then Return
            Dim txt = ""
            For Each s In TipSeries
                Dim i = If(s.Active, s.Near(e.X, e.Y), -1)
                If i >= 0 Then txt = s.MarkText(i) : Exit For
            Next
            If _tip Is Nothing Then _tip = New ToolTip
            If _tip.GetToolTip(Me) <> txt Then _tip.SetToolTip(Me, txt)
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits List(Of Styles.Series)
        Private ReadOnly _c As TChart
        Friend Sub New(c As TChart)
            _c = c
        End Sub
        Public Sub RemoveAllSeries()
            For Each s In Me
                s.Chart = Nothing
            Next
            Clear()
            _c.Changed()
        End Sub
    End Class

    Public Class Axes
        Public Visible As Boolean = True
        Public ReadOnly Left, Right, Top, Bottom As Axis
        Private ReadOnly _c As TChart, _custom As New List(Of Axis)

        Friend Sub New(c As TChart)
            _c = c
            Left = New Axis(c, False, False)
            Right = New Axis(c, False, True)
            Top = New Axis(c, True, True)
            Bottom = New Axis(c, True, False)
        End Sub

        ''' <summary>Custom axes are created when first asked for; their orientation follows their use.</summary>
        Public ReadOnly Property Custom(index As Integer) As Axis
            Get
                Do While _custom.Count <= index
                    _custom.Add(New Axis(_c, False, False) With {.IsCustom = True})
                Loop
                Return _custom(index)
            End Get
        End Property

        Friend Function All() As List(Of Axis)
            Dim l As New List(Of Axis) From {Left, Right, Top, Bottom}
            l.AddRange(_custom)
            Return l
        End Function
    End Class

    Public Class AxisLabels
        ''' <summary>
        ''' Angle is stored but never read, so this stub always draws labels level. TeeChart rotates
        ''' axis labels by it.
        ''' </summary>
        Public Style As AxisLabelStyle, ValueFormat As String = "#,##0.###", Angle As Integer, Visible As Boolean = True
        Public ReadOnly Font As New ChartFont(8)
    End Class

    Public Class Axis
        Public Horizontal, OtherSide, Logarithmic, Inverted As Boolean, Visible As Boolean = True
        Public Increment, StartPosition, RelativePosition, ZPosition As Double, EndPosition As Double = 100
        Public MinorTickCount As Integer = 3
        Public ReadOnly Labels As New AxisLabels, Title As New TextShape(8)
        Public ReadOnly Grid As New ChartPen(Color.Silver), MinorGrid As New ChartPen(Color.Gainsboro) With {.Visible = False}
        Public ReadOnly Ticks As New ChartPen(Color.Gray), TicksInner As New ChartPen(Color.Gray) With {.Visible = False}, MinorTicks As New ChartPen(Color.Gray)
        Friend Chart As TChart, IsCustom As Boolean, Lo, Hi, P0, P1, At As Double
        Private _min, _max As Double, _autoMin As Boolean = True, _autoMax As Boolean = True

        Public Sub New(container As System.ComponentModel.IContainer)
        End Sub

        Friend Sub New(c As TChart, horiz As Boolean, other As Boolean)
            Chart = c : Horizontal = horiz : OtherSide = other
        End Sub

        ''' <summary>Turning automatic scaling off keeps the range in effect.</summary>
        Public Property AutomaticMinimum As Boolean
            Get
                Return _autoMin
            End Get
            Set(value As Boolean)
                If _autoMin AndAlso Not value Then _min = Minimum
                _autoMin = value
            End Set
        End Property

        Public Property AutomaticMaximum As Boolean
            Get
                Return _autoMax
            End Get
            Set(value As Boolean)
                If _autoMax AndAlso Not value Then _max = Maximum
                _autoMax = value
            End Set
        End Property

        Public Property Automatic As Boolean
            Get
                Return _autoMin AndAlso _autoMax
            End Get
            Set(value As Boolean)
                AutomaticMinimum = value
                AutomaticMaximum = value
            End Set
        End Property

        ''' <summary>The range in effect: from the data on this axis while automatic, else as set (setting it turns automatic off).</summary>
        Public Property Minimum As Double
            Get
                Dim lo, hi As Double
                Return If(_autoMin AndAlso Extent(Horizontal, Logarithmic, lo, hi), lo, _min)
            End Get
            Set(value As Double)
                _min = value : _autoMin = False
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Dim lo, hi As Double
                Return If(_autoMax AndAlso Extent(Horizontal, Logarithmic, lo, hi), hi, _max)
            End Get
            Set(value As Double)
                _max = value : _autoMax = False
            End Set
        End Property

        Public ReadOnly Property MinXValue As Double
            Get
                Dim lo, hi As Double
                Return If(Extent(True, False, lo, hi), lo, 0)
            End Get
        End Property

        Public ReadOnly Property MinYValue As Double
            Get
                Dim lo, hi As Double
                Return If(Extent(False, False, lo, hi), lo, 0)
            End Get
        End Property

        ''' <summary>Pixel to axis value: the exact inverse of the drawing.</summary>
        Public Function CalcPosPoint(pixel As Integer) As Double
            If Chart IsNot Nothing Then Chart.Arrange()
            Dim f = (pixel - P0) / (P1 - P0)
            If Logarithmic Then Return 10 ^ (Math.Log10(Lo) + f * (Math.Log10(Hi) - Math.Log10(Lo)))
            Return Lo + f * (Hi - Lo)
        End Function

        Friend Function Pos(v As Double) As Double
            Dim f = If(Logarithmic, (Math.Log10(v) - Math.Log10(Lo)) / (Math.Log10(Hi) - Math.Log10(Lo)), (v - Lo) / (Hi - Lo))
            Return P0 + f * (P1 - P0)
        End Function

        ''' <summary>Smallest and largest X (isX) or Y of the active series on this axis.</summary>
        Private Function Extent(isX As Boolean, positive As Boolean, ByRef lo As Double, ByRef hi As Double) As Boolean
            lo = Double.MaxValue : hi = Double.MinValue
            If Chart Is Nothing Then Return False
            For Each s As Styles.Series In Chart.Series
                If Not s.Active OrElse If(isX, s.HAx, s.VAx) IsNot Me Then Continue For
                For i = 0 To s.Pts.Count - 1
                    If s.Pts(i).IsNull Then Continue For
                    Dim b = If(isX, Double.NaN, s.Bottom(i))
                    For Each v In {If(isX, s.Pts(i).X, If(Double.IsNaN(b), 0, b) + s.Pts(i).Y), b}
                        If Double.IsNaN(v) OrElse (positive AndAlso v <= 0) Then Continue For
                        lo = Math.Min(lo, v) : hi = Math.Max(hi, v)
                    Next
                Next
            Next
            Return lo <= hi
        End Function

        Friend Sub Prepare()
            Lo = Minimum : Hi = Maximum
            If Logarithmic Then
                If Not Hi > 0 Then Hi = 1
                If Not Lo > 0 Then Lo = Hi / 1000
            End If
            If Not Hi > Lo Then Hi = If(Logarithmic, Lo * 10, Lo + 1)
        End Sub

        Friend Sub Place(r As RectangleF)
            If Horizontal Then
                P0 = r.Left + r.Width * StartPosition / 100 : P1 = r.Left + r.Width * EndPosition / 100
                At = If(OtherSide, r.Top + r.Height * RelativePosition / 100, r.Bottom - r.Height * RelativePosition / 100)
            Else
                P0 = r.Top + r.Height * EndPosition / 100 : P1 = r.Top + r.Height * StartPosition / 100
                At = If(OtherSide, r.Right - r.Width * RelativePosition / 100, r.Left + r.Width * RelativePosition / 100)
            End If
            If Inverted Then
                Dim t = P0 : P0 = P1 : P1 = t
            End If
        End Sub

        ''' <summary>Label values (or minor tick values), thinned to fit len pixels.</summary>
        Friend Function Values(minor As Boolean, len As Double) As List(Of Double)
            Dim res As New List(Of Double)
            Dim f = Labels.Font.Make(), sp As Double = 20
            If Labels.Visible Then sp = If(Horizontal, Math.Max(MG.MeasureString(Fmt(Lo), f).Width, MG.MeasureString(Fmt(Hi), f).Width) + 12, f.GetHeight(MG) * 1.5)
            Dim n = Math.Max(1, len / sp)
            If Logarithmic Then
                Dim k0 = Math.Floor(Math.Log10(Lo) - 0.000000001), k1 = Math.Floor(Math.Log10(Hi) + 0.000000001)
                If k1 - k0 >= 2 Then
                    Dim st = Math.Max(1, Math.Ceiling((k1 - k0) / n))
                    For k = k0 To k1
                        For j = If(minor, 1, 0) To If(minor, MinorTickCount, 0)
                            Dim v = 10 ^ k * (1 + j * 9 / (MinorTickCount + 1))
                            If v >= Lo * 0.999999999 AndAlso v <= Hi * 1.000000001 AndAlso (minor OrElse (k - k0) Mod st = 0) Then res.Add(v)
                        Next
                    Next
                    Return res
                End If
            End If
            Dim span = Hi - Lo, s = Increment
            If Not (span > 0) OrElse Double.IsInfinity(span) Then res.Add(Lo) : Return res
            If Not (s > 0) OrElse span / s > n Then
                Dim raw = span / n, m = 10 ^ Math.Floor(Math.Log10(raw))
                s = If(raw <= m, m, If(raw <= 2 * m, 2 * m, If(raw <= 5 * m, 5 * m, 10 * m)))
                If Increment > 0 Then s = Increment * Math.Ceiling(s / Increment - 0.000000001)
            End If
            If minor Then s /= MinorTickCount + 1
            Dim first = Math.Ceiling(Lo / s - 0.000000001)
            For k = 0 To 5000
                Dim v = (first + k) * s
                If v > Hi + s * 0.000000001 Then Exit For
                res.Add(If(Math.Abs(v) < s * 0.000000001, 0, v))
            Next
            Return res
        End Function

        Private Function Fmt(v As Double) As String
            Return v.ToString(Labels.ValueFormat)
        End Function

        Private Function LabelDepth(len As Double) As Single
            If Not Labels.Visible Then Return 0
            Dim f = Labels.Font.Make()
            If Horizontal Then Return f.GetHeight(MG)
            Dim w As Single = 0
            For Each v In Values(False, len)
                w = Math.Max(w, MG.MeasureString(Fmt(v), f).Width)
            Next
            Return w
        End Function

        ''' <summary>Room taken outside the plot by ticks, labels and title.</summary>
        Friend Function Depth(len As Double) As Single
            Dim d = 6 + LabelDepth(len)
            If Title.Visible AndAlso Title.Text <> "" Then d += 2 + Title.Font.Make().GetHeight(MG)
            Return d
        End Function

        Private Sub Seg(g As Graphics, p As Pen, a1 As Double, c1 As Double, a2 As Double, c2 As Double)
            If Horizontal Then g.DrawLine(p, Cl(a1), Cl(c1), Cl(a2), Cl(c2)) Else g.DrawLine(p, Cl(c1), Cl(a1), Cl(c2), Cl(a2))
        End Sub

        Friend Sub DrawGrid(g As Graphics)
            Dim r = Chart.Plot
            For Each gp In {MinorGrid, Grid}
                If Not gp.Visible Then Continue For
                Using p = gp.Make(gp.Color)
                    For Each v In Values(gp Is MinorGrid, Math.Abs(P1 - P0))
                        If Horizontal Then Seg(g, p, Pos(v), r.Top, Pos(v), r.Bottom) Else Seg(g, p, Pos(v), r.Left, Pos(v), r.Right)
                    Next
                End Using
            Next
        End Sub

        Friend Sub Draw(g As Graphics)
            Dim len = Math.Abs(P1 - P0), d = If(Horizontal Xor OtherSide, 1, -1), vs = Values(False, len)
            ' The axis line here is always drawn with a fixed gray pen. TeeChart draws it with the
            ' axis's own AxisPen settings.
            Using p As New Pen(Color.Gray)
                Seg(g, p, P0, At, P1, At)
            End Using
            For Each tp In {MinorTicks, Ticks, TicksInner}
                If Not tp.Visible Then Continue For
                Dim k = If(tp Is MinorTicks, 2, If(tp Is Ticks, 4, -4)) * d
                Using p = tp.Make(tp.Color)
                    For Each v In If(tp Is MinorTicks, Values(True, len), vs)
                        Seg(g, p, Pos(v), At, Pos(v), At + k)
                    Next
                End Using
            Next
            Dim ld = LabelDepth(len)
            If Labels.Visible Then
                Dim f = Labels.Font.Make()
                Using b As New SolidBrush(Labels.Font.Color)
                    For Each v In vs
                        Dim s = Fmt(v), sz = MG.MeasureString(s, f), q = Pos(v)
                        If Horizontal Then
                            g.DrawString(s, f, b, Cl(q - sz.Width / 2), Cl(If(d > 0, At + 6, At - 6 - sz.Height)))
                        Else
                            g.DrawString(s, f, b, Cl(If(d > 0, At + 6, At - 6 - sz.Width)), Cl(q - sz.Height / 2))
                        End If
                    Next
                End Using
            End If
            If Title.Visible AndAlso Title.Text <> "" Then
                Dim f = Title.Font.Make(), sz = MG.MeasureString(Title.Text, f), off = 8 + ld
                Using b As New SolidBrush(Title.Font.Color)
                    Dim mid = CSng((P0 + P1) / 2)
                    If Horizontal Then
                        g.DrawString(Title.Text, f, b, mid - sz.Width / 2, Cl(If(d > 0, At + off, At - off - sz.Height)))
                    Else
                        g.TranslateTransform(Cl(If(d > 0, At + off, At - off - sz.Height)), mid)
                        g.RotateTransform(-90)
                        g.DrawString(Title.Text, f, b, -sz.Width / 2, 0)
                        g.ResetTransform()
                    End If
                End Using
            End If
        End Sub
    End Class
End Namespace
