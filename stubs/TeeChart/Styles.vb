' Stand-in for Steema TeeChart, written from WinPEGrapher's calls: the series styles and their values.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart.Drawing

Namespace Steema.TeeChart.Styles
    Public Enum VerticalAxis
        Left
        Right
        Custom
    End Enum

    Public Enum HorizontalAxis
        Bottom
        Custom
    End Enum

    Public Enum PointerStyles
        Rectangle
        Circle
        Triangle
        Diamond
    End Enum

    Public Enum MultiBars
        None
        Stacked
    End Enum

    Public Enum ValueListOrder
        Ascending
        None
    End Enum

    ''' <summary>One point; reading past the end of a series gives a detached one.</summary>
    Public Class SeriesPoint
        Public X, Y As Double, Label As String = "", Color As Color
        Friend IsNull As Boolean
    End Class

    ''' <summary>The live X or Y values of a series.</summary>
    Public Class ValueList
        Public Order As ValueListOrder, Name As String
        Private ReadOnly _s As Series, _x As Boolean

        Friend Sub New(s As Series, x As Boolean)
            _s = s : _x = x
        End Sub

        Default Public Property Value(index As Integer) As Double
            Get
                If index < 0 OrElse index >= _s.Pts.Count Then Return 0
                Return If(_x, _s.Pts(index).X, _s.Pts(index).Y)
            End Get
            Set(v As Double)
                If index < 0 OrElse index >= _s.Pts.Count Then Return
                If _x Then _s.Pts(index).X = v Else _s.Pts(index).Y = v
                _s.Changed()
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _s.Pts.Count
            End Get
        End Property

        Public ReadOnly Property Minimum As Double
            Get
                Return If(Count = 0, 0, _s.Pts.Min(Function(p) If(_x, p.X, p.Y)))
            End Get
        End Property

        Public ReadOnly Property Maximum As Double
            Get
                Return If(Count = 0, 0, _s.Pts.Max(Function(p) If(_x, p.X, p.Y)))
            End Get
        End Property
    End Class

    Public Class SeriesMarks
        Public Visible, Transparent As Boolean
        Public ReadOnly Font As New ChartFont(8)
    End Class

    Public Class SeriesPointer
        Public Style As PointerStyles, HorizSize As Integer = 4, VertSize As Integer = 4, Transparency As Integer, Visible As Boolean = True
        Public ReadOnly Pen As New ChartPen(Color.Black)
    End Class

    ''' <summary>Common base of the sibling styles Line, Points, Bar and Area.</summary>
    Public MustInherit Class Series
        Implements IDisposable
        Private Shared ReadOnly Palette As Color() = {Color.Red, Color.Green, Color.Blue, Color.Orange, Color.Purple, Color.Teal, Color.Brown, Color.Gray}
        Public Title As String = "", ColorEachPoint As Boolean, Transparency As Integer
        Public VertAxis As VerticalAxis, HorizAxis As HorizontalAxis
        Public ReadOnly XValues, YValues As ValueList, Marks As New SeriesMarks
        Friend ReadOnly Pts As New List(Of SeriesPoint)
        Friend Chart As TChart, BaseColor As Color
        Private _active As Boolean = True, _cv, _ch As Axis

        ''' <summary>Adds the new series to the chart.</summary>
        Protected Sub New(c As TChart)
            XValues = New ValueList(Me, True) : YValues = New ValueList(Me, False)
            Chart = c
            BaseColor = Palette(c.Series.Count Mod Palette.Length)
            c.Series.Add(Me)
            c.Changed()
        End Sub

        Friend Sub Changed()
            If Chart IsNot Nothing Then Chart.Changed()
        End Sub

        Public Property Active As Boolean
            Get
                Return _active
            End Get
            Set(value As Boolean)
                _active = value : Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Active
            End Get
            Set(value As Boolean)
                Active = value
            End Set
        End Property

        Public Property CustomVertAxis As Axis
            Get
                Return _cv
            End Get
            Set(value As Axis)
                _cv = Adopt(value, False)
            End Set
        End Property

        Public Property CustomHorizAxis As Axis
            Get
                Return _ch
            End Get
            Set(value As Axis)
                _ch = Adopt(value, True)
            End Set
        End Property

        Private Function Adopt(a As Axis, horiz As Boolean) As Axis
            If a IsNot Nothing Then
                a.Horizontal = horiz
                If a.Chart Is Nothing Then a.Chart = Chart
            End If
            Return a
        End Function

        Friend ReadOnly Property VAx As Axis
            Get
                If VertAxis = VerticalAxis.Custom AndAlso _cv IsNot Nothing Then Return _cv
                Return If(VertAxis = VerticalAxis.Right, Chart.Axes.Right, Chart.Axes.Left)
            End Get
        End Property

        Friend ReadOnly Property HAx As Axis
            Get
                Return If(HorizAxis = HorizontalAxis.Custom AndAlso _ch IsNot Nothing, _ch, Chart.Axes.Bottom)
            End Get
        End Property

        ''' <summary>Inserts at the ascending X position (after equal X) unless XValues.Order is None; returns the index.</summary>
        Public Function Add(x As Double, y As Double, text As String, color As Color) As Integer
            Dim i = Pts.Count
            If XValues.Order <> ValueListOrder.None AndAlso i > 0 AndAlso Pts(i - 1).X > x Then
                Dim lo = 0, hi = i - 1
                Do While lo < hi
                    Dim m = (lo + hi) \ 2
                    If Pts(m).X > x Then hi = m Else lo = m + 1
                Loop
                i = lo
            End If
            Pts.Insert(i, New SeriesPoint With {.X = x, .Y = y, .Label = If(text, ""), .Color = color})
            Changed()
            Return i
        End Function

        Public Sub Clear()
            Pts.Clear() : Changed()
        End Sub

        Public Sub Delete(index As Integer)
            If index >= 0 AndAlso index < Pts.Count Then Pts.RemoveAt(index) : Changed()
        End Sub

        Public Sub SetNull(index As Integer)
            If index >= 0 AndAlso index < Pts.Count Then Pts(index).IsNull = True : Changed()
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As SeriesPoint
            Get
                Return If(index >= 0 AndAlso index < Pts.Count, Pts(index), New SeriesPoint)
            End Get
        End Property

        Public ReadOnly Property Labels(index As Integer) As String
            Get
                Return Item(index).Label
            End Get
        End Property

        ''' <summary>Takes the series off its chart.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If Chart Is Nothing Then Return
            Chart.Series.Remove(Me)
            Chart.Changed()
            Chart = Nothing
        End Sub

        ''' <summary>Value the point stands on (stacked bars); NaN when the style has none.</summary>
        Friend Overridable Function Bottom(i As Integer) As Double
            Return Double.NaN
        End Function

        Friend Function PColor(i As Integer, dflt As Color) As Color
            Return If(ColorEachPoint AndAlso Not Pts(i).Color.IsEmpty, Pts(i).Color, dflt)
        End Function

        Friend Function Pix(i As Integer, ByRef q As PointF) As Boolean
            If Pts(i).IsNull Then Return False
            Dim b = Bottom(i), x = HAx.Pos(Pts(i).X), y = VAx.Pos(If(Double.IsNaN(b), 0, b) + Pts(i).Y)
            If Double.IsNaN(x) OrElse Double.IsNaN(y) Then Return False
            q = New PointF(Cl(x), Cl(y))
            Return True
        End Function

        Friend Function MarkText(i As Integer) As String
            Return If(Pts(i).Label <> "", Pts(i).Label, Pts(i).Y.ToString("0.###"))
        End Function

        ''' <summary>Index of the point within 4 pixels of (x, y), or -1.</summary>
        Friend Function Near(x As Integer, y As Integer) As Integer
            Chart.Arrange()
            Dim q As PointF
            For i = 0 To Pts.Count - 1
                If Pix(i, q) AndAlso Math.Abs(q.X - x) <= 4 AndAlso Math.Abs(q.Y - y) <= 4 Then Return i
            Next
            Return -1
        End Function

        Friend MustOverride Sub Draw(g As Graphics)

        ''' <summary>Polyline through the points, one run per colour; filled down to baseY when fill.</summary>
        Protected Sub Path(g As Graphics, stairs As Boolean, pen As ChartPen, fill As Boolean, baseY As Single)
            Dim run As New List(Of PointF), col As Color, prev, q As PointF, has As Boolean
            For i = 0 To Pts.Count
                Dim ok = i < Pts.Count AndAlso Pix(i, q)
                Dim c = If(ok, PColor(i, pen.Color), col)
                If Not ok OrElse (has AndAlso c <> col) Then
                    If run.Count > 1 Then
                        If fill Then
                            Using b As New SolidBrush(Fade(col, Transparency))
                                g.FillPolygon(b, run.Concat({New PointF(run.Last.X, baseY), New PointF(run(0).X, baseY)}).ToArray())
                            End Using
                        End If
                        If pen.Visible Then
                            Using p = pen.Make(col, Transparency)
                                g.DrawLines(p, run.ToArray())
                            End Using
                        End If
                    End If
                    run.Clear()
                    If ok AndAlso has Then run.Add(prev)
                End If
                If Not ok Then has = False : Continue For
                If has AndAlso stairs Then run.Add(New PointF(q.X, prev.Y))
                run.Add(q) : prev = q : col = c : has = True
            Next
        End Sub

        Protected Sub DrawMarks(g As Graphics)
            If Not Marks.Visible Then Return
            Dim f = Marks.Font.Make(), q As PointF
            Using b As New SolidBrush(Marks.Font.Color)
                For i = 0 To Pts.Count - 1
                    If Not Pix(i, q) Then Continue For
                    Dim t = MarkText(i), sz = g.MeasureString(t, f)
                    Dim rc As New RectangleF(q.X - sz.Width / 2, q.Y - sz.Height - 6, sz.Width, sz.Height)
                    If Not Marks.Transparent Then
                        g.FillRectangle(Brushes.White, rc)
                        g.DrawRectangle(Pens.Gray, rc.X, rc.Y, rc.Width, rc.Height)
                    End If
                    g.DrawString(t, f, b, rc.Location)
                Next
            End Using
        End Sub
    End Class

    Public Class Line
        Inherits Series
        Public Stairs As Boolean
        Public ReadOnly LinePen As ChartPen

        Public Sub New(chart As TChart)
            MyBase.New(chart)
            LinePen = New ChartPen(BaseColor)
        End Sub

        Public Property ColorEach As Boolean
            Get
                Return ColorEachPoint
            End Get
            Set(value As Boolean)
                ColorEachPoint = value
            End Set
        End Property

        ''' <summary>
        ''' Lines never draw marks in this stub, and neither do areas; only Points and Bar call
        ''' DrawMarks. TeeChart draws marks for any series whose Marks are visible.
        ''' </summary>
        Friend Overrides Sub Draw(g As Graphics)
            Path(g, Stairs, LinePen, False, 0)
        End Sub
    End Class

    Public Class Area
        Inherits Series
        Public Stairs, UseOrigin As Boolean
        ''' <summary>
        ''' Only AreaBrush.Visible is read here. The fill takes the series' base colour or its point
        ''' colours, so setting AreaBrush.Color changes nothing. TeeChart fills the area with that
        ''' colour.
        ''' </summary>
        Public ReadOnly AreaBrush As ChartBrush

        Public Sub New(chart As TChart)
            MyBase.New(chart)
            AreaBrush = New ChartBrush(BaseColor)
        End Sub

        ''' <summary>Filled down to y = 0 with UseOrigin, else to the bottom of its axis.</summary>
        Friend Overrides Sub Draw(g As Graphics)
            Dim a = VAx
            Path(g, Stairs, New ChartPen(BaseColor), AreaBrush.Visible, Cl(If(UseOrigin AndAlso Not a.Logarithmic, a.Pos(0), a.Pos(a.Lo))))
        End Sub
    End Class

    Public Class Points
        Inherits Series
        Public ReadOnly Pointer As New SeriesPointer

        Public Sub New(chart As TChart)
            MyBase.New(chart)
        End Sub

        Friend Overrides Sub Draw(g As Graphics)
            Dim q As PointF, w = Pointer.HorizSize, h = Pointer.VertSize
            For i = 0 To Pts.Count - 1
                If Not Pointer.Visible OrElse Not Pix(i, q) Then Continue For
                Using gp As New GraphicsPath, b As New SolidBrush(Fade(PColor(i, BaseColor), Transparency, Pointer.Transparency))
                    Select Case Pointer.Style
                        Case PointerStyles.Circle : gp.AddEllipse(q.X - w, q.Y - h, 2 * w, 2 * h)
                        Case PointerStyles.Triangle : gp.AddPolygon({New PointF(q.X, q.Y - h), New PointF(q.X + w, q.Y + h), New PointF(q.X - w, q.Y + h)})
                        Case PointerStyles.Diamond : gp.AddPolygon({New PointF(q.X, q.Y - h), New PointF(q.X + w, q.Y), New PointF(q.X, q.Y + h), New PointF(q.X - w, q.Y)})
                        Case Else : gp.AddRectangle(New RectangleF(q.X - w, q.Y - h, 2 * w, 2 * h))
                    End Select
                    g.FillPath(b, gp)
                    If Pointer.Pen.Visible Then
                        Using p = Pointer.Pen.Make(Pointer.Pen.Color, Transparency, Pointer.Transparency)
                            g.DrawPath(p, gp)
                        End Using
                    End If
                End Using
            Next
            DrawMarks(g)
        End Sub
    End Class

    Public Class Bar
        Inherits Series
        Public BarWidthPercent As Integer = 70, MultiBar As MultiBars

        Public Sub New(chart As TChart)
            MyBase.New(chart)
        End Sub

        Friend Overrides Function Bottom(i As Integer) As Double
            Dim b = 0.0
            If MultiBar <> MultiBars.Stacked Then Return b
            For Each s In Chart.Series
                If s Is Me Then Exit For
                Dim o = TryCast(s, Bar)
                If o IsNot Nothing AndAlso o.Active AndAlso o.MultiBar = MultiBars.Stacked AndAlso i < o.Pts.Count Then b += o.Pts(i).Y
            Next
            Return b
        End Function

        ''' <summary>Bars centred on X; the width is a percentage of the closest spacing of the X values.</summary>
        Friend Overrides Sub Draw(g As Graphics)
            Dim gap = Double.MaxValue, a = VAx
            For i = 1 To Pts.Count - 1
                Dim d = Math.Abs(HAx.Pos(Pts(i).X) - HAx.Pos(Pts(i - 1).X))
                If d > 0 Then gap = Math.Min(gap, d)
            Next
            If gap = Double.MaxValue Then gap = Chart.Plot.Width / 4
            Dim w = gap * BarWidthPercent / 100
            For i = 0 To Pts.Count - 1
                If Pts(i).IsNull Then Continue For
                Dim b = Bottom(i)
                Dim x = HAx.Pos(Pts(i).X), y0 = a.Pos(If(a.Logarithmic AndAlso b <= 0, a.Lo, b)), y1 = a.Pos(b + Pts(i).Y)
                If Double.IsNaN(x) OrElse Double.IsNaN(y0) OrElse Double.IsNaN(y1) Then Continue For
                Dim rc As New RectangleF(Cl(x - w / 2), Cl(Math.Min(y0, y1)), CSng(w), Cl(Math.Abs(y1 - y0)))
                Using br As New SolidBrush(Fade(PColor(i, BaseColor), Transparency))
                    g.FillRectangle(br, rc)
                End Using
                ' Bars are always outlined in black here. TeeChart takes the outline from the
                ' bar's own Pen settings.
                g.DrawRectangle(Pens.Black, rc.X, rc.Y, rc.Width, rc.Height)
            Next
            DrawMarks(g)
        End Sub
    End Class
End Namespace
