' Shared declarations for the grapher: chart point, line and mouseover structures, program-wide
' flags, folders and selections that forms read and write directly, menu, chart and label lists,
' and fixed-size work arrays. getFFactors fills per-layer factors. Fields get only the defaults
' shown, so arrays and lists declared without New stay Nothing until other code creates them.
' Array bounds set the limits callers must keep: graph indices up to 37, data rows up to 10000 and
' layer indices up to 15.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports System.Drawing.Drawing2D.DashStyle

Module modDecl

    '**************************************************************************
    '***  WinPEGrapher.modDecl
    '***    Variable and function declarations
    '***
    '***  Module Functions:
    '***      ELPRO
    '**************************************************************************

    Public Structure teePoint
        Dim X As Double
        Dim Y As Double
        ''' <summary>
        ''' Z is a reference field and stays Nothing until a list is created for each point;
        ''' lineCoords in customLines behaves the same way.
        ''' </summary>
        Dim Z As List(Of Double)
        Dim YSC As Double
        Dim Colour As Long
        Dim Label As String
    End Structure
    Public Structure customLines
        Dim lineTitle As String
        Dim lineCoords As List(Of PointF)
    End Structure
    Public Structure mouseoverVariable
        Dim ID As Integer
        Dim varname As String
        Dim title As String
        Dim minimum As Decimal
        Dim maximum As Decimal
        Dim hide As Boolean
        Dim enabled As Boolean
        ''' <summary>
        ''' add reads the name, title and range for the given ID from the variables sheet,
        ''' converting xmin and xmax to Decimal under Option Strict Off, and clears both flags.
        ''' Because this is a structure, calling add on an item read from a List changes only a
        ''' copy, so fill a local value and then store it.
        ''' </summary>
        Sub add(ByVal newID As Integer)
            ID = newID
            varname = Common.lanneRio.Excel.getVarParam(newID, "varname")
            title = Common.lanneRio.Excel.getVarParam(newID, "title")
            minimum = Common.lanneRio.Excel.getVarParam(newID, "xmin")
            maximum = Common.lanneRio.Excel.getVarParam(newID, "xmax")
            hide = False
            enabled = False
        End Sub
    End Structure
    Public Structure SECURITY_ATTRIBUTES
        ''' <summary>
        ''' Three 32-bit fields in the order of the Win32 SECURITY_ATTRIBUTES layout, with the
        ''' descriptor pointer held as an Integer.
        ''' </summary>
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure
    '********************************************************************
    '******************* Public Variable Declarations ******************* 
    '********************************************************************
    Public Const maxGraphs = 37              '=== Maximum number of graphs
    '***  Variable Declarations ***
    Public Const DefPenThick As Integer = 2
    'Variables used by the zoom grid routine
    Public graphType As Integer               '=== Contour Graph = 1 in modZoom
    ''' <summary>
    ''' Only Charting (0) is defined.
    ''' </summary>
    Public Enum graphTypes
        Charting = 0
    End Enum
    Public waOption As Integer
    Public abortNetwork As Boolean
    Public tPerc As Double
    Public tChMin, tChMax, fileResPre, fileResPost As Object
    Public Const formCaption As String = "ElvoVio Ltd - Pavement Evaluation Grapher"
    Public Const nodeDiameter As Integer = 120
    Public Relocation As Boolean
    Public ClickFound As Boolean
    Public SetupLocation As Boolean
    Public currNode As String
    Public overRoad As String
    Public scalePic As Double
    Public FWDTempFile As String
    Public specLane As String
    Public OnNode As Boolean
    Public nodeKey As String
    Public nodeName As String
    Public nodeSel As Integer
    Public graphTotal As Integer
    Public doingEvents As Boolean


    '=== Variables used by the Deflection Grapher
    Public currFile As Integer
    Public factorRRE As Double
    'READIN1 variables
    Public totalData As Integer
    'Overlay routine variables
    Public numGraphs As Integer
    Public currStep As Integer
    ''' <summary>
    ''' Declared without bounds, so it must be sized with ReDim before use.
    ''' </summary>
    Public graphData(,) As Object
    Public C0 As Double
    Public n As Double

    ''' <summary>
    ''' The main form's load handler uses this as a short-lived switch and resets it to False there.
    ''' </summary>
    Public quitApplication As Boolean
    Public clickedPrevNext As Boolean
    Public clickedSchedule As Boolean
    Public changedConfig As Boolean
    Public runELXD As Boolean
    Public configName As String
    ''' <summary>
    ''' A value of 999 marks a custom configuration, which saveDisplayOptions writes out graph by
    ''' graph and also copies to the temp folder.
    ''' </summary>
    Public configMode As Integer
    Public currChart As Integer
    Public zoomClick As Boolean
    Public editMode As Boolean
    Public displaySwitch As Boolean
    Public batchMode As Boolean
    Public abortBatch As Boolean
    ''' <summary>
    ''' Matches displayOpt, whose indices 1 to 7 hold the options.
    ''' </summary>
    Public Const numDispOpt = 7
    Public crossHair As Boolean
    ''' <summary>
    ''' Copied back into displayOpt(5) after each save of display options.
    ''' </summary>
    Public negativeDisplay As Boolean

    Public roadName As String
    ''' <summary>
    ''' Both come from the start-up ini and end with a backslash when they are set there.
    ''' </summary>
    Public currentDir, reportDir As String
    Public currFileBase, helpFile, roadFile As String
    Public axisMin As Double
    Public axisMax As Double
    ''' <summary>
    ''' Saved on the third display-option line of program.cfg.
    ''' </summary>
    Public perc1, perc2 As String
    Public viewFilename As String
    Public sectionsMod As Boolean
    Public currInFile, numInFiles As Integer

    Public sectEdit As Boolean
    Public noUpdate As Boolean
    Public currentFile As Integer
    Public prevMode As Short
    Public newMode As Integer

    Public autoSec As Boolean
    Public inputSource As Integer

    Public ELPlotView As Boolean
    Public editThickness As Boolean
    Public pointCountShown As Long = 0
    Public pointCountFiltered As Long = 0
    Public moduliPlot As Boolean
    Public openAsReadOnly As Boolean
    Public autoRunEval As Boolean
    Public nextELPLOT As String
    Public mouseMoveProc As Boolean
    Public mouseX As Integer
    Public mouseY As Integer
    Public chartX As Double
    Public chartY As Double
    Public tZoom As Double
    Public widthZ As Double
    Public minZ As Double
    Public maxZ As Double
    Public minZt As Double
    Public gridMode As Boolean

    ''' <summary>
    ''' Not created here; it is Nothing until other code assigns a list.
    ''' </summary>
    Public mouseoverVariables As List(Of mouseoverVariable)
    Public prevVariable As Integer
    Public functionX, functionY As String
    Public graphsUpdating As Boolean


    Public expandedColourScale As Boolean = True

    Public Sub ELPRO()
    End Sub

#Region "Tee Chart Global variables"

    Public selectedRange As New List(Of System.Drawing.PointF)
    Public zoomMin As Double
    Public zoomMax As Double
    Public zoomWidth As Double

    ''' <summary>
    ''' Not created here; it holds a chart tool only after assignment.
    ''' </summary>
    Public rectTool As Steema.TeeChart.Tools.RectangleTool
    Public rectBack As Boolean
    Public crossHairs As New List(Of Steema.TeeChart.Tools.RectangleTool)

    Public areaSeries As Area
    Public barSeries As Bar
    Public lineSeries As Line
    Public pointSeries As Points


#End Region

    Public updateGraphs As Boolean

    Public menDisplay As New List(Of ToolStripMenuItem)
    Public menLane As New List(Of ToolStripMenuItem)
    Public menLaneGraphs As New List(Of ToolStripMenuItem)
    Public menCUSUM As New List(Of ToolStripMenuItem)
    Public menModify As New List(Of ToolStripMenuItem)
    Public menZoom As New List(Of ToolStripMenuItem)
    Public menRMB_opt As New List(Of ToolStripMenuItem)

    Public tcChart As New List(Of TChart)
    Public lblMin As New List(Of System.Windows.Forms.Label)
    Public lblMax As New List(Of System.Windows.Forms.Label)

    Public Sects(0 To 100, 0 To 100) As Object
    Public Coring(0 To 100, 0 To 12) As Object
    Public layerColours(0 To 4) As Long
    Public prevSettings(0 To 100, 0 To 2) As String
    ''' <summary>
    ''' Rows 0 to 10000 hold up to 10000 points when counting from 1, the same as dataMax.
    ''' </summary>
    Public graphScales(0 To 10000, 0 To 2) As Object
    Public suppArray(0 To 10000, 0 To 3) As Object
    Public sortArray(0 To 10000, 0 To 2) As Object
    Public binData(0 To 10000, 0 To 2) As Object
    Public normalPlots(0 To 10000) As Object
    ''' <summary>
    ''' Six slots, each list Nothing until it is created.
    ''' </summary>
    Public selectedVariables(0 To 5) As List(Of Integer)
    Public selectedVariableNames(0 To 5) As List(Of String)
    Public statVariables As New List(Of Double)
    Public statPercentages As New List(Of Double)
    Public oldAxes As New List(Of Double)
    Public scaleMap(0 To 100, 0 To 2) As Double
    ''' <summary>
    ''' Values below 300 name Detail rows of the variables sheet; 300 and above name Dev rows offset
    ''' by 300.
    ''' </summary>
    Public graphSel(0 To maxGraphs) As Integer
    Public graphLimits(0 To maxGraphs, 0 To 2) As Double
    Public currFileColours As New List(Of Long)
    Public corTP(0 To 100, 0 To 3) As Object
    Public cumCurrDisp As New List(Of Double)
    Public cumCurrData As New List(Of Double)
    Public cumCompData As New List(Of Double)
    Public tcDiagData As New List(Of teePoint)
    Public tcTotalData As New List(Of teePoint)

    
    ''' <summary>
    ''' Layer arrays hold indices 0 to 15; getFFactors writes through index nLayers, so nLayers must
    ''' not exceed 15.
    ''' </summary>
    Public FFactor(0 To 15) As Double
    Public H(0 To 15) As Integer
    Public e(0 To 15) As Double
    Public vStress(0 To 15) As Double
    Public hStress(0 To 15) As Double
    Public sStress(0 To 15) As Double
    Public vStrain(0 To 15) As Double
    Public hbStrain(0 To 15) As Double
    Public hmStrain(0 To 15) As Double
    ''' <summary>
    ''' Index 5 also carries the negative-display flag while the program runs, but saved files hold
    ''' 0 there.
    ''' </summary>
    Public displayOpt(0 To 7) As Integer
    Public programOptions(0 To 10) As Object

    ''' <summary>
    ''' The first two factors are 1 when there are more than two layers and 0.9 otherwise, and
    ''' entries 2 to nLayers are 0.8. For example, nLayers 3 gives 1, 1, 0.8, 0.8, while nLayers 1
    ''' leaves only the two 0.9 values.
    ''' </summary>
    Sub getFFactors(ByRef FFactor() As Double, ByRef nLayers As Integer)
        If nLayers > 2 Then
            FFactor(0) = 1
            FFactor(1) = 1
        Else
            FFactor(0) = 0.9
            FFactor(1) = 0.9
        End If
        For i As Integer = 2 To nLayers
            FFactor(i) = 0.8
        Next i
    End Sub

End Module
