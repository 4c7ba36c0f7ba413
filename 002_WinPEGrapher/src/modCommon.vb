' Helpers for chart axes and for saving and resetting display options. getInc and GetValForm turn
' an axis span into a round tick step and a matching number format. saveDisplayOptions writes the
' configuration name, any custom graph list, the edit-mode flag and seven display options to
' program.cfg, one folder above Excel.inFileBase. loadDefaultDisplayOptions resets those seven
' options, and the font helpers toggle bold or italic on a font passed by reference.
Imports System.IO
Imports Common.lanneRio
Imports VB = Microsoft.VisualBasic

Module modCommon

    '******************************************************************
    '***  WinPEGrapher.modCommon
    '***    Common modules for PEGRAPH
    '******************************************************************

    Public Function getInc(ByVal a1 As Double, ByVal a2 As Double) As String

        Dim range As Double
        Dim factor As Double

        ' Equal ends give a step of 1; a zero span would otherwise never leave the scaling loop
        ' below.
        If a2 = a1 Then
            getInc = 1
            Exit Function
        End If

        range = Math.Abs(a2 - a1)
        factor = 1

        ' The two loops scale the span into 1 to 10 while factor keeps the power of ten. For
        ' example, 0 to 250 goes from 250 to 25 to 2.5 with factor 100, which falls under 5 and
        ' gives a step of 50.
        Do While range < 1
            factor = factor / 10
            range = range * 10
        Loop

        Do While range > 10
            factor = factor * 10
            range = range / 10
        Loop
        Select Case range
            Case Is < 1
                getInc = CStr(0.1 * factor)
            Case Is < 2
                getInc = CStr(0.2 * factor)
            Case Is < 5
                getInc = CStr(0.5 * factor)
            Case Is <= 10
                getInc = CStr(factor)
        End Select

        ' A descending axis gets a negative step; the result is returned as text built with CStr.
        If a2 < a1 Then
            getInc = CStr(-1 * CDbl(getInc))
        End If

    End Function
    Public Function GetValForm(ByVal a1 As Double, ByVal a2 As Double) As String

        Dim range As Double
        Dim factor As Double

        ' The signed span picks the decimals: 0 to 3 gives "#,##0.0", while any span below 0.05,
        ' including a reversed one, gives three decimals.
        range = a2 - a1

        If range < 0.05 Then
            GetValForm = "#,##0.000"
            Exit Function
        ElseIf range < 1 Then
            GetValForm = "#,##0.00"
            Exit Function
        ElseIf range < 5 Then
            GetValForm = "#,##0.0"
            Exit Function
        Else
            GetValForm = "#,##0"
        End If

    End Function
    Public Sub saveDisplayOptions()
        Dim dumInt, optNum As Integer
        Dim optBuff As String
        Dim graphOpt As DataRow
        Dim dumArr() As Object
        Dim dumArr2() As Integer

        If moduliPlot Or openAsReadOnly Then
            Exit Sub
        End If

        Call getOverlayGraph()
        ' File number 2 is opened for output, so program.cfg is rewritten each time; its first
        ' line holds the configuration name (or Custom) and the overlay graph's title.
        FileOpen(2, DirSearch.backNDirs(Excel.inFileBase, 1) & "program.cfg", OpenMode.Output)

        If configMode = 999 Then
            PrintLine(2, "Custom," & Excel.dataCols.Tables("Detail").Rows(ELXD.overlayGraph)("Title"))
            dumArr = {Trim(Str(numGraphs)) & " "}
            PrintLine(2, dumArr)
            ' For a custom setup (configMode 999), each graph writes its title, then yAxis,
            ' graphSel, xMin, xMax, Colour and GraphType. graphSel values of 300 or more address
            ' the Dev table, so 305 reads Dev row 5.
            For dumInt = 1 To numGraphs
                If graphSel(dumInt) < 300 Then
                    graphOpt = Excel.dataCols.Tables("Detail").Rows(graphSel(dumInt))
                Else
                    graphOpt = Excel.dataCols.Tables("Dev").Rows(graphSel(dumInt) - 300)
                End If
                PrintLine(2, graphOpt("Title"))
                optBuff = CStr(graphOpt("yAxis")) & ","
                optBuff = optBuff & graphSel(dumInt) & ","
                optBuff = optBuff & CStr(graphOpt("xMin")) & ","
                optBuff = optBuff & CStr(graphOpt("xMax")) & ","
                optBuff = optBuff & CStr(graphOpt("Colour")) & ","
                optBuff = optBuff & CStr(graphOpt("GraphType"))
                PrintLine(2, optBuff)
            Next dumInt
        Else
            PrintLine(2, configName & "," & Excel.dataCols.Tables("Detail").Rows(ELXD.overlayGraph)("Title"))
        End If
        ' Flag for regular updates
        dumArr = {Trim(Str(frmMain.menEditMode.Checked))}
        PrintLine(2, dumArr(0))

        ' Display options variable should be initialised as 0 all round
        ' -ve value used as flag for overlay graph
        displayOpt(5) = 0

        ' Options 1 to 7 go one per line, and the third line also carries perc1 and perc2 after
        ' spaces.
        For dumInt = 1 To 7
            dumArr = {CStr(displayOpt(dumInt))}
            Print(2, dumArr(0))
            If dumInt = 3 Then
                dumArr = {" " & perc1 & " " & perc2}
                Print(2, dumArr(0))
            End If
            PrintLine(2)
        Next dumInt

        dumArr2 = {2}
        FileClose(dumArr2)

        If configMode = 999 Then
            If Not Directory.Exists("c:/Temp/") Then
                Directory.CreateDirectory("c:/Temp")
            End If
            ' The copy overwrites any earlier PEGrapher.cfg in the temp folder.
            File.Copy(DirSearch.backNDirs(Excel.inFileBase, 1) & "program.cfg", "c:\Temp\PEGrapher.cfg", True)
        End If

        displayOpt(5) = negativeDisplay

    End Sub
    Public Sub loadDefaultDisplayOptions()

        displayOpt(1) = 1
        displayOpt(2) = 1
        displayOpt(3) = 0
        displayOpt(4) = 1
        displayOpt(5) = 0
        displayOpt(6) = 1
        displayOpt(7) = 0

    End Sub
    ''' <summary>
    ''' A font that is Nothing first takes the inherited font. The new style replaces the whole
    ''' style, so toggling bold on a bold italic font leaves it regular.
    ''' </summary>
    Public Sub changeBoldFont(ByRef tFont As Drawing.Font, ByVal inheritedFont As System.Drawing.Font)
        If tFont Is Nothing Then
            tFont = inheritedFont
        End If
        If tFont.Bold Then
            tFont = New Drawing.Font(tFont, FontStyle.Regular)
        Else
            tFont = New Drawing.Font(tFont, FontStyle.Bold)
        End If
    End Sub
    ''' <summary>
    ''' Works like changeBoldFont for italic, with the same whole-style replacement.
    ''' </summary>
    Public Sub changeItalicFont(ByRef tFont As Drawing.Font, ByVal inheritedFont As System.Drawing.Font)
        If tFont Is Nothing Then
            tFont = inheritedFont
        End If
        If tFont.Italic Then
            tFont = New Drawing.Font(tFont, FontStyle.Regular)
        Else
            tFont = New Drawing.Font(tFont, FontStyle.Italic)
        End If
    End Sub
End Module
