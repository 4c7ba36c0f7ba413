' Stand-in for Steema TeeChart, written from WinPEGrapher's calls: the rectangle, colour line and marks tip tools.
Imports System.Drawing
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles

Namespace Steema.TeeChart.Tools
    Public MustInherit Class Tool
        Implements IDisposable
        Public Active As Boolean = True
        Friend Chart As TChart

        ''' <summary>Adds the new tool to the chart.</summary>
        Protected Sub New(c As TChart)
            Chart = c
            c.Tools.Add(Me)
            c.Changed()
        End Sub

        Friend Sub Changed()
            If Chart IsNot Nothing Then Chart.Changed()
        End Sub

        ''' <summary>Takes the tool off its chart.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If Chart Is Nothing Then Return
            Chart.Tools.Remove(Me)
            Changed()
            Chart = Nothing
        End Sub

        Friend MustOverride Sub Draw(g As Graphics)
    End Class

    ''' <summary>A translucent box in client pixels.</summary>
    Public Class RectangleTool
        Inherits Tool
        Private _l, _t, _w, _h As Integer

        Public Sub New(chart As TChart)
            MyBase.New(chart)
        End Sub

        Public Property Left As Integer
            Get
                Return _l
            End Get
            Set(value As Integer)
                _l = value : Changed()
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return _t
            End Get
            Set(value As Integer)
                _t = value : Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _w
            End Get
            Set(value As Integer)
                _w = value : Changed()
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return _h
            End Get
            Set(value As Integer)
                _h = value : Changed()
            End Set
        End Property

        Friend Overrides Sub Draw(g As Graphics)
            Using b As New SolidBrush(Color.FromArgb(80, Color.Gray))
                g.FillRectangle(b, _l, _t, _w, _h)
            End Using
            g.DrawRectangle(Pens.Gray, _l, _t, _w, _h)
        End Sub
    End Class

    ''' <summary>A line across the plot at Value of Axis.</summary>
    Public Class ColorLine
        Inherits Tool
        ''' <summary>
        ''' Draw3D and AllowDrag are never read here, so this line cannot be dragged, unlike
        ''' TeeChart's ColorLine with AllowDrag set.
        ''' </summary>
        Public Axis As Axis, Value As Double, Draw3D, AllowDrag As Boolean
        Public ReadOnly Pen As New ChartPen(Color.Red)

        Public Sub New(chart As TChart)
            MyBase.New(chart)
        End Sub

        Friend Overrides Sub Draw(g As Graphics)
            If Axis Is Nothing OrElse Not Pen.Visible Then Return
            Dim r = Chart.Plot, p = Cl(Axis.Pos(Value))
            Using pn = Pen.Make(Pen.Color)
                If Axis.Horizontal Then g.DrawLine(pn, p, r.Top, p, r.Bottom) Else g.DrawLine(pn, r.Left, p, r.Right, p)
            End Using
        End Sub
    End Class

    ''' <summary>Shows the label of the point under the mouse as a tooltip on the series' chart.</summary>
    Public Class MarksTip
        Private _s As Series

        ''' <summary>
        ''' The chart is ignored, and unlike TeeChart's MarksTip this is no Tool, so it never joins
        ''' a chart's Tools; tips come only from the Series setter.
        ''' </summary>
        Public Sub New(Optional c As TChart = Nothing)
        End Sub

        Public Property Series As Series
            Get
                Return _s
            End Get
            Set(value As Series)
                _s = value
                If value IsNot Nothing AndAlso value.Chart IsNot Nothing AndAlso Not value.Chart.TipSeries.Contains(value) Then value.Chart.TipSeries.Add(value)
            End Set
        End Property
    End Class
End Namespace
