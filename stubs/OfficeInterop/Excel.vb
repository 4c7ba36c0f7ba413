' Stand-in for the Office Excel interop, written from WinPEGrapher's calls only (frmGraphs.ExportData).
' No Excel runs: cells written through Range.Value are saved by SaveAs under the sheet names set
' (EPPlus for .xlsx/.xlsm, NPOI for .xls). Chart, VBA and formatting calls only store their values;
' chart sheets are not written.
Option Strict Off
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq

Namespace Microsoft.Office.Core
    Public Enum MsoTriState
        msoFalse = 0
        msoTrue = -1
    End Enum
    Public Enum MsoChartElementType
        msoElementLegendRight = 101
        msoElementLegendBottom = 104
    End Enum
End Namespace

Namespace Microsoft.Vbe.Interop
    Public Class VBProject
        Public ReadOnly Property VBComponents As New VBComponents
    End Class
    Public Class VBComponents
        Friend ReadOnly List As New List(Of VBComponent)
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        ''' <summary>1-based position.</summary>
        Default Public ReadOnly Property Item(Index As Object) As VBComponent
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class
    Public Class VBComponent
        Public Property Name As String
        Public ReadOnly Property CodeModule As New CodeModule
    End Class
    Public Class CodeModule
        Public Property Code As String = ""
        Public Sub AddFromString(Text As String)
            Code &= Text
        End Sub
    End Class
End Namespace

Namespace Microsoft.Office.Interop.Excel
    Public Enum XlFileFormat
        xlOpenXMLWorkbook = 51
        xlOpenXMLWorkbookMacroEnabled = 52
        xlExcel8 = 56
    End Enum
    Public Enum XlChartType
        xlXYScatterLinesNoMarkers = 75
        xlXYScatter = -4169
    End Enum
    Public Enum Constants
        xlNone = -4142
    End Enum
    Public Enum XlAxisType
        xlCategory = 1
        xlValue = 2
    End Enum
    Public Enum XlAxisGroup
        xlPrimary = 1
    End Enum
    Public Enum XlTrendlineType
        xlLogarithmic = -4133
        xlLinear = -4132
    End Enum
    Public Enum XlAxisCrosses
        xlAxisCrossesCustom = -4114
    End Enum
    Public Enum XlChartLocation
        xlLocationAsNewSheet = 1
    End Enum
    Public Enum XlLineStyle
        xlDot = -4118
    End Enum
    Public Enum XlBorderWeight
        xlThick = 4
    End Enum

    Public Class Application
        Friend Sel As Object
        Public Property ScreenUpdating As Boolean = True
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property ActiveWindow As New Window
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        ''' <summary>What the last Select call selected (a Range or a Legend).</summary>
        Public ReadOnly Property Selection As Object
            Get
                Return Sel
            End Get
        End Property
        ''' <summary>
        ''' Quit has an empty body here; in Excel it closes the application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Window
        Public Property Zoom As Object = 100
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application
        Friend Sub New(app As Application)
            Me.app = app
        End Sub
        ''' <summary>A new book with one worksheet, "Sheet1".</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored and the book always gets exactly one worksheet; Excel builds the
            ' book from the given template or takes the sheet count from SheetsInNewWorkbook.
            Dim b As New Workbook With {.App = app}
            b.Insert(New Worksheet With {.Name = "Sheet1"}, 0)
            Return b
        End Function
    End Class

    Public Class Workbook
        Friend App As Application
        Friend ReadOnly List As New List(Of Sheet)
        Friend Active As Sheet
        Public ReadOnly Property VBProject As New Microsoft.Vbe.Interop.VBProject
        Public ReadOnly Property Charts As Charts
        Friend Sub New()
            Charts = New Charts(Me)
        End Sub
        Public ReadOnly Property ActiveChart As Chart
            Get
                Return TryCast(Active, Chart)
            End Get
        End Property
        ''' <summary>A worksheet or chart sheet by 1-based position or name.</summary>
        Public ReadOnly Property Sheets(Index As Object) As Object
            Get
                Return Find(List, Index)
            End Get
        End Property

        Friend Shared Function Find(Of T As Sheet)(items As IEnumerable(Of T), Index As Object) As T
            If TypeOf Index Is String Then
                Dim s = items.FirstOrDefault(Function(x) String.Equals(x.Name, Index, StringComparison.OrdinalIgnoreCase))
                ' A name that matches no sheet raises ArgumentException here, whereas Excel's
                ' interop raises a COMException.
                If s Is Nothing Then Throw New ArgumentException("No sheet named " & Index)
                Return s
            End If
            Return items.ElementAt(CInt(Index) - 1)
        End Function

        Friend Sub Insert(s As Sheet, at As Integer)
            s.Book = Me
            s.CodeName = If(TypeOf s Is Chart, "Chart", "Sheet") & (List.Where(Function(x) x.GetType() Is s.GetType()).Count() + 1)
            List.Insert(at, s)
            ' Only sheet and chart modules are added, so Count is lower than in Excel, where the
            ' project also holds a ThisWorkbook component.
            VBProject.VBComponents.List.Add(New Microsoft.Vbe.Interop.VBComponent With {.Name = s.CodeName})
            Active = s
        End Sub

        ''' <summary>Writes the worksheets' cells: xlExcel8 through NPOI, otherwise EPPlus. Without a
        ''' FileFormat the extension decides.</summary>
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            Dim name As String = Path.GetFullPath(CStr(Filename))
            If FileFormat Is Nothing Then
                Dim ext = Path.GetExtension(name).ToLowerInvariant()
                FileFormat = If(ext = ".xls", XlFileFormat.xlExcel8, If(ext = ".xlsm", XlFileFormat.xlOpenXMLWorkbookMacroEnabled, XlFileFormat.xlOpenXMLWorkbook))
            End If
            ' Only worksheet cell values are written, so fonts, borders, chart sheets and module
            ' code never reach the file, unlike Excel's SaveAs.
            Dim sheets = List.OfType(Of Worksheet)()
            If CInt(FileFormat) = XlFileFormat.xlExcel8 Then
                Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook
                For Each s In sheets
                    Dim sh = wb.CreateSheet(s.Name)
                    s.ForEachCell(65536, 256,
                        Sub(r, c, v)
                            Dim cell = If(sh.GetRow(r - 1), sh.CreateRow(r - 1)).CreateCell(c - 1)
                            If TypeOf v Is String Then
                                cell.SetCellValue(CStr(v))
                            ElseIf TypeOf v Is Boolean Then
                                cell.SetCellValue(CBool(v))
                            ElseIf TypeOf v Is Date Then
                                cell.SetCellValue(CDate(v))
                            Else
                                cell.SetCellValue(CDbl(v))
                            End If
                        End Sub)
                Next
                Using f = File.Create(name)
                    wb.Write(f)
                End Using
            Else
                Using p As New OfficeOpenXml.ExcelPackage
                    For Each s In sheets
                        Dim ws = p.Workbook.Worksheets.Add(s.Name)
                        s.ForEachCell(1048576, 16384, Sub(r, c, v) ws.Cells(r, c).Value = v)
                    Next
                    ' A macro-enabled file needs a VBA project part; the stored module code is not written.
                    If CInt(FileFormat) = XlFileFormat.xlOpenXMLWorkbookMacroEnabled Then p.Workbook.CreateVBAProject()
                    ' An existing file is replaced without a prompt even when DisplayAlerts is
                    ' True, where Excel would ask first.
                    If File.Exists(name) Then File.Delete(name)
                    p.SaveAs(New FileInfo(name))
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Close has an empty body and ignores SaveChanges; Excel closes the book and saves,
        ''' discards or prompts as SaveChanges and DisplayAlerts direct.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Charts
        Private ReadOnly book As Workbook
        Friend Sub New(book As Workbook)
            Me.book = book
        End Sub
        ''' <summary>A new chart sheet "ChartN", placed before the active sheet and made active.</summary>
        Public Function Add() As Chart
            Dim c As New Chart
            book.Insert(c, Math.Max(0, book.List.IndexOf(book.Active)))
            c.Name = c.CodeName
            Return c
        End Function
        Default Public ReadOnly Property Item(Index As Object) As Chart
            Get
                Return Workbook.Find(book.List.OfType(Of Chart)(), Index)
            End Get
        End Property
    End Class

    Public MustInherit Class Sheet
        Friend Book As Workbook
        Friend CodeName As String
        Public Property Name As String
        Public Sub [Select](Optional Replace As Object = Nothing)
            Book.Active = Me
        End Sub
    End Class

    Public Class Worksheet
        Inherits Sheet
        ' Blocks written through Range.Value, in order: top row, left column, values.
        Private ReadOnly blocks As New List(Of Tuple(Of Integer, Integer, Object(,)))

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>An A1-style address such as "A1" or "A1:C10".</summary>
        Public ReadOnly Property Range(Cell1 As Object) As Range
            Get
                Dim parts = CStr(Cell1).Replace("$", "").Split(":"c)
                Dim a = ParseCell(parts(0)), b = ParseCell(parts(parts.Length - 1))
                Return New Range(Me, a(0), a(1), b(0) - a(0) + 1, b(1) - a(1) + 1)
            End Get
        End Property

        Private Shared Function ParseCell(s As String) As Integer()
            Dim col = 0, i = 0
            s = s.Trim().ToUpperInvariant()
            While i < s.Length AndAlso Char.IsLetter(s(i))
                col = col * 26 + AscW(s(i)) - 64
                i += 1
            End While
            Return {Integer.Parse(s.Substring(i)), col}
        End Function

        Friend Sub Write(row As Integer, col As Integer, values As Object(,))
            blocks.Add(Tuple.Create(row, col, values))
        End Sub

        ''' <summary>Each non-blank cell within the limits, as Excel would store it: numeric text
        ''' becomes a number, as when typed.</summary>
        Friend Sub ForEachCell(maxRow As Integer, maxCol As Integer, action As Action(Of Integer, Integer, Object))
            For Each b In blocks
                For r = 0 To b.Item3.GetLength(0) - 1
                    If b.Item1 + r > maxRow Then Exit For
                    For c = 0 To Math.Min(b.Item3.GetLength(1), maxCol - b.Item2 + 1) - 1
                        Dim v = b.Item3(r, c), d As Double
                        If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then Continue For
                        If TypeOf v Is String AndAlso Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.CurrentCulture, d) AndAlso Not (Double.IsNaN(d) OrElse Double.IsInfinity(d)) Then
                            v = d
                        ElseIf TypeOf v Is IConvertible AndAlso Not (TypeOf v Is String OrElse TypeOf v Is Boolean OrElse TypeOf v Is Date) Then
                            v = CDbl(v)
                        End If
                        action(b.Item1 + r, b.Item2 + c, v)
                    Next
                Next
            Next
        End Sub
    End Class

    Public Class Range
        Private ReadOnly sheet As Worksheet
        Private ReadOnly row, col, rows, cols As Integer
        Private val As Object
        Friend Sub New(sheet As Worksheet, row As Integer, col As Integer, rows As Integer, cols As Integer)
            Me.sheet = sheet : Me.row = row : Me.col = col : Me.rows = rows : Me.cols = cols
        End Sub
        Public ReadOnly Property Font As New Font
        Public Function Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Return New Range(sheet, row, col, If(RowSize Is Nothing, rows, CInt(RowSize)), If(ColumnSize Is Nothing, cols, CInt(ColumnSize)))
        End Function
        Public Sub [Select]()
            sheet.Book.App.Sel = Me
        End Sub

        ''' <summary>A 2-D array fills the range from its first element (cells past the array stay
        ''' blank, array parts past the range are dropped); any other value fills every cell.</summary>
        Public Property Value As Object
            Get
                ' Returns the last value assigned through this Range object rather than the cells'
                ' contents, so a fresh Range over written cells reads Nothing, unlike Excel.
                Return val
            End Get
            Set(v As Object)
                val = v
                Dim a = TryCast(v, Array)
                If a IsNot Nothing AndAlso a.Rank <> 2 Then a = Nothing
                ' For an array smaller than the range, Excel fills the leftover cells with #N/A,
                ' while here they stay blank.
                Dim n = If(a Is Nothing, rows, Math.Min(rows, a.GetLength(0)))
                Dim m = If(a Is Nothing, cols, Math.Min(cols, a.GetLength(1)))
                Dim data(n - 1, m - 1) As Object
                For r = 0 To n - 1
                    For c = 0 To m - 1
                        data(r, c) = If(a Is Nothing, v, a.GetValue(a.GetLowerBound(0) + r, a.GetLowerBound(1) + c))
                    Next
                Next
                sheet.Write(row, col, data)
            End Set
        End Property
    End Class

    Public Class Font
        Public Property Name As Object
        Public Property Size As Object
    End Class

    Public Class Chart
        Inherits Sheet
        Private ReadOnly axisMap As New Dictionary(Of Integer, Axis)
        Private ReadOnly series As New SeriesCollection
        Public Property ChartType As Object
        Public Property HasTitle As Object
        Public ReadOnly Property ChartArea As New ChartArea
        Public ReadOnly Property PlotArea As New PlotArea
        Public ReadOnly Property ChartTitle As New Title
        Public ReadOnly Property Legend As New Legend(Me)
        Public Function Axes(Optional Type As Object = Nothing, Optional AxisGroup As Object = Nothing) As Axis
            ' Without Type, Excel returns the whole Axes collection; here Nothing converts to 0,
            ' so every such call shares one Axis under key 1.
            Dim key = CInt(Type) * 10 + If(AxisGroup Is Nothing, 1, CInt(AxisGroup))
            If Not axisMap.ContainsKey(key) Then axisMap(key) = New Axis
            Return axisMap(key)
        End Function
        ''' <summary>The collection, or with Index one series (1-based).</summary>
        Public Function SeriesCollection(Optional Index As Object = Nothing) As Object
            If Index Is Nothing Then Return series
            Return series(Index)
        End Function
        ''' <summary>
        ''' SetElement has an empty body; in Excel it places or removes the chart element given.
        ''' </summary>
        Public Sub SetElement(Element As Object)
        End Sub
        Public Function Location(Where As Object, Optional Name As Object = Nothing) As Chart
            ' Nothing is moved and this same chart comes back; Excel relocates the chart to a new
            ' sheet or into another sheet as an object.
            Return Me
        End Function
        ''' <summary>
        ''' Paste has an empty body; Excel pastes the clipboard data into the chart.
        ''' </summary>
        Public Sub Paste(Optional Type As Object = Nothing)
        End Sub
    End Class

    Public Class SeriesCollection
        Friend ReadOnly List As New List(Of Series)
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Series
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
        Public Function NewSeries() As Series
            Dim s As New Series With {.Owner = Me}
            List.Add(s)
            Return s
        End Function
    End Class

    Public Class Series
        Friend Owner As SeriesCollection
        Public Property Name As Object
        Public Property ChartType As Object
        Public Property XValues As Object
        Public Property Values As Object
        Public Property MarkerForegroundColor As Object
        Public Property MarkerStyle As Object
        Public Property MarkerSize As Object
        Public ReadOnly Property Format As New ChartFormat
        Public ReadOnly Property Border As New Border
        ''' <summary>1-based position; setting it moves the series within the collection.</summary>
        Public Property PlotOrder As Object
            Get
                Return Owner.List.IndexOf(Me) + 1
            End Get
            Set(v As Object)
                Owner.List.Remove(Me)
                Owner.List.Insert(Math.Max(0, Math.Min(Owner.List.Count, CInt(v) - 1)), Me)
            End Set
        End Property
        Public Sub Delete()
            Owner.List.Remove(Me)
        End Sub
    End Class

    Public Class Border
        Public Property Color As Object
        Public Property LineStyle As Object
        Public Property Weight As Object
    End Class

    Public Class ChartFormat
        Public ReadOnly Property Line As New FormatPart
        Public ReadOnly Property Fill As New FormatPart
    End Class

    Public Class FormatPart
        Public Property Visible As Object
        Public ReadOnly Property ForeColor As New ColorFormat
    End Class

    Public Class ColorFormat
        Public Property RGB As Object
    End Class

    Public Class ChartArea
        Public Property AutoScaleFont As Object
        Public ReadOnly Property Font As New Font
    End Class

    Public Class PlotArea
        Public ReadOnly Property Interior As New Interior
        Public ReadOnly Property Format As New ChartFormat
    End Class

    Public Class Interior
        Public Property ColorIndex As Object
    End Class

    Public Class Title
        Public ReadOnly Property Characters As New Characters
        Public ReadOnly Property Font As New Font
    End Class

    Public Class Characters
        Public Property Text As Object
    End Class

    Public Class Legend
        Private ReadOnly chart As Chart
        Friend Sub New(chart As Chart)
            Me.chart = chart
        End Sub
        Public ReadOnly Property Font As New Font
        Public Sub [Select]()
            chart.Book.App.Sel = Me
        End Sub
        ''' <summary>
        ''' Delete has an empty body and the legend stays; in Excel it removes the legend from the
        ''' chart.
        ''' </summary>
        Public Sub Delete()
        End Sub
    End Class

    Public Class Axis
        ''' <summary>
        ''' MinimumScale starts at 0.0 here, whereas Excel scales the axis automatically from the
        ''' data until a minimum is set.
        ''' </summary>
        Public Property MinimumScale As Object = 0.0
        Public Property MaximumScale As Object
        Public Property ScaleType As Object
        Public Property HasTitle As Object
        Public ReadOnly Property AxisTitle As New Title
        Public Property HasMajorGridlines As Object
        Public Property HasMinorGridlines As Object
        Public Property Crosses As Object
        Public Property CrossesAt As Object
        Public Property MinorUnit As Object
        Public Property MajorUnit As Object
        Public Property ReversePlotOrder As Object
        Public Property DisplayUnit As Object
    End Class
End Namespace
