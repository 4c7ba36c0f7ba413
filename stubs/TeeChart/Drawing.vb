' Stand-in for Steema TeeChart, written from WinPEGrapher's calls: text shapes, pens, brushes and fonts.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace Steema.TeeChart.Drawing
    Public Enum BevelStyles
        None
        Raised
        Lowered
    End Enum

    Public Class Gradient
        ''' <summary>
        ''' Stored only: this stub never paints gradients. TeeChart fills with a gradient when
        ''' Visible is set.
        ''' </summary>
        Public Visible As Boolean, Transparency As Integer
    End Class

    Public Class ChartBrush
        Public Color As Color, Visible As Boolean = True
        Public ReadOnly Gradient As New Gradient
        Friend Sub New(c As Color)
            Color = c
        End Sub
    End Class

    Public Class Shadow
        ''' <summary>
        ''' Never drawn in this stub. TeeChart paints shadows from these settings.
        ''' </summary>
        Public ReadOnly Brush As New ChartBrush(Color.DarkGray)
    End Class

    Public Class ChartPen
        Public Color As Color, Style As DashStyle, Width As Integer = 1, Transparency As Integer, Visible As Boolean = True
        Friend Sub New(c As Color)
            Color = c
        End Sub
        Friend Function Make(c As Color, ParamArray t() As Integer) As Pen
            Dim a As New List(Of Integer)(t) From {Transparency}
            Return New Pen(Fade(c, a.ToArray()), Width) With {.DashStyle = Style}
        End Function
    End Class

    Public Class ChartFont
        Public Name As String = "Tahoma", SizeFloat As Single, Bold As Boolean
        Public ReadOnly Brush As New ChartBrush(Color.Black), Shadow As New Shadow
        Private _f As Font, _k As String
        Friend Sub New(size As Single)
            SizeFloat = size
        End Sub
        Public Property Size As Integer
            Get
                Return CInt(SizeFloat)
            End Get
            Set(value As Integer)
                SizeFloat = value
            End Set
        End Property
        Public Property Color As Color
            Get
                Return Brush.Color
            End Get
            Set(value As Color)
                Brush.Color = value
            End Set
        End Property
        Friend Function Make() As Font
            Dim k = Name & "|" & SizeFloat & "|" & Bold
            If k <> _k Then _f = New Font(Name, Math.Max(1, SizeFloat), If(Bold, FontStyle.Bold, FontStyle.Regular)) : _k = k
            Return _f
        End Function
    End Class

    ''' <summary>Chart header and axis titles. Text, Caption and Lines are one value.</summary>
    Public Class TextShape
        Public Text As String = "", Visible As Boolean = True, CustomPosition, AdjustFrame As Boolean
        Public Left, Top, Right, Bottom, Angle As Integer, Alignment As StringAlignment = StringAlignment.Center
        Public ReadOnly Font As ChartFont, Brush As New ChartBrush(Color.White), Pen As New ChartPen(Color.Black), Shadow As New Shadow
        Friend Sub New(size As Single)
            Font = New ChartFont(size)
        End Sub
        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
        Public Property Lines As String()
            Get
                Return If(Text, "").Split({vbCrLf}, StringSplitOptions.None)
            End Get
            Set(value As String())
                Text = If(value Is Nothing, "", String.Join(vbCrLf, value))
            End Set
        End Property
    End Class
End Namespace
