Option Strict On
Option Explicit On

Namespace My.Resources
    ' The colour-scale legend strips of frmGraphs, embedded as WinPEGrapher.Resources.<name>.png.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private Function GetBitmap(name As String) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("WinPEGrapher.Resources." & name & ".png"))
        End Function
        Friend ReadOnly Property ColorScaleGR() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ColorScaleGR")
            End Get
        End Property
        Friend ReadOnly Property ColorScaleGRB() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ColorScaleGRB")
            End Get
        End Property
        Friend ReadOnly Property ColorScaleRGR() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ColorScaleRGR")
            End Get
        End Property
        Friend ReadOnly Property ColorScaleBRGRB() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ColorScaleBRGRB")
            End Get
        End Property
        Friend ReadOnly Property ColorScaleRG() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ColorScaleRG")
            End Get
        End Property
        Friend ReadOnly Property ColorScaleBRG() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ColorScaleBRG")
            End Get
        End Property
    End Module
End Namespace
