' Builds a fixed-width text summary of pavement analysis results and picks which overlay design
' column and matching remaining life column it reports. getOverlayGraph chooses the overlay column
' from the title in program.cfg, or from the section surface types when that file is absent, then
' sets the remaining life column through getRemainingLifeGraph. GenerateReport calls it first and
' writes the header. It then walks the point records through the shared Excel.currRec field, adds
' one line per point from getSummary, and writes the text beside the input file.
Imports TeeChart
Imports System.IO
Imports Common
Imports Common.lanneRio
Module modReports
    ''' <summary>
    ''' Returns the surface type for an overlay graph: "CS" for a granular overlay, "AC" for an asphalt overlay.
    ''' </summary>
    Public Function checkOverlay(ByVal overlayGraph As Integer) As String
        ' The Case ranges rely on the granular overlay members of detailLUV forming one contiguous
        ' run and the AC members another; a value in neither range leaves the result Nothing.
        Select Case overlayGraph
            Case Excel_LUV.detailLUV.overlayGranularRPP To Excel_LUV.detailLUV.overlayGranularN15
                checkOverlay = "CS"
            Case Excel_LUV.detailLUV.overlayACGMP To Excel_LUV.detailLUV.overlayACN15
                checkOverlay = "AC"
        End Select
    End Function

    ''' <summary>
    ''' Sets the overlay graph from program.cfg, or from the surface types when there is no config file, and the matching remaining life graph.
    ''' </summary>
    Public Sub getOverlayGraph()
        Dim i, pos As Integer
        Dim title As String
        Dim cfgFile As String
        Dim cfgLine As String

        ' A value of zero or more means the overlay was already chosen, so only the remaining life
        ' column is set below.
        If ELXD.overlayGraph < 0 Then
            cfgFile = DirSearch.backNDirs(Excel.inFileBase, 1) & "program.cfg"
            If Not File.Exists(cfgFile) Then
                ELXD.overlayGraph = Excel.defaultGranularOverlay
                ' With no config the granular default holds unless some section is AC or OG; one
                ' such section switches to the AC default, and no later section switches it back.
                For i = 1 To Excel.numSects
                    If Excel.dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceType) = "AC" Then
                        ELXD.overlayGraph = Excel.defaultACOverlay
                    ElseIf Excel.dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceType) = "OG" Then
                        ELXD.overlayGraph = Excel.defaultACOverlay
                    End If
                Next
            Else
                FileOpen(1, cfgFile, OpenMode.Input)
                ' If the first line cannot be read, cfgLine stays unset, InStr finds no comma and
                ' no title is matched.
                On Error Resume Next
                cfgLine = LineInput(1)
                On Error GoTo 0
                FileClose(1)
                ' The first line holds a key, a comma, then a Detail column title, and the
                ' matching row index in dataCols Detail becomes the overlay column. Example: a
                ' title matching row 12 sets overlayGraph to 12.
                pos = InStr(cfgLine, ",")
                If pos > 0 Then
                    title = Mid(cfgLine, pos + 1)
                    For i = 0 To Excel.dataCols.Tables("Detail").Rows.Count - 1
                        If title = Excel.dataCols.Tables("Detail").Rows(i)("Title") Then
                            ELXD.overlayGraph = i
                            Exit For
                        End If
                    Next
                End If
                ' This branch runs only when the title matched the first Detail row, because an
                ' unmatched title keeps the negative value. It rewrites the first line of the file
                ' with a default title.
                If ELXD.overlayGraph = 0 Then
                    On Error GoTo CfgError
                    ' The original is copied to a file ending in 2 so it can be read while the
                    ' original is reopened for output; any error from here jumps to CfgError.
                    File.Copy(cfgFile, cfgFile & "2", True)
                    FileOpen(1, cfgFile & "2", OpenMode.Input)
                    FileOpen(2, cfgFile, OpenMode.Output)
                    cfgLine = LineInput(1)
                    ' A key starting with ACOverlayMod is replaced by that key plus the AC default
                    ' title. Any other line keeps its text up to and including the comma and takes
                    ' the granular default title.
                    If Left(cfgLine, 12) = "ACOverlayMod" Then
                        ELXD.overlayGraph = Excel.defaultACOverlay
                        PrintLine(2, "ACOverlayMod," & Excel.dataCols.Tables("Detail").Rows(ELXD.overlayGraph)("Title"))
                    Else
                        ELXD.overlayGraph = Excel.defaultGranularOverlay
                        PrintLine(2, Left(cfgLine, InStr(cfgLine, ",")) & Excel.dataCols.Tables("Detail").Rows(ELXD.overlayGraph)("Title"))
                    End If
                    ' The remaining lines are copied unchanged, so only the first line differs.
                    While Not EOF(1)
                        cfgLine = LineInput(1)
                        PrintLine(2, cfgLine)
                    End While
                    FileClose(1, 2)
                    File.Delete(cfgFile & "2")
                End If
            End If
        End If
        ' Every path out of the config handling reaches this line, including an overlay chosen
        ' before entry.
        ELXD.remainingLifeGraph = getRemainingLifeGraph(ELXD.overlayGraph)
        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub

' On a failed rewrite both files are closed and deleted before the sub calls itself. overlayGraph
' is no longer negative by then, so that call only sets the remaining life column from the value
' already held.
CfgError:
        On Error GoTo 0
        FileClose(1, 2)
        If File.Exists(cfgFile) Then
            File.Delete(cfgFile)
        End If
        If File.Exists(cfgFile & "2") Then
            File.Delete(cfgFile & "2")
        End If
        getOverlayGraph()
    End Sub

    ''' <summary>
    ''' Returns the remaining life column that belongs to an overlay graph.
    ''' </summary>
    Public Function getRemainingLifeGraph(ByVal overlayGraph As Integer) As Integer
        ' Several overlay methods share remainingLifeGMP, and both N15 options share the N15
        ' rutting column; an overlay not listed returns 0.
        Select Case overlayGraph
            Case Excel_LUV.detailLUV.overlayGranularRPP
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeRPP
            Case Excel_LUV.detailLUV.overlayGranularGMP
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeGMP
            Case Excel_LUV.detailLUV.overlayGranularGMPSubgrade
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeGMPSubgrade
            Case Excel_LUV.detailLUV.overlayGranularGMPFrictionCourse
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeGMP
            Case Excel_LUV.detailLUV.overlayGranularAustroads2011
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeGranularAustroads2011
            Case Excel_LUV.detailLUV.overlayGranularTNZPrecedent
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeTNZPrecedent
            Case Excel_LUV.detailLUV.overlayGranularExtendedPrecedent
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeExtendedPrecedent
            Case Excel_LUV.detailLUV.overlayGranularN15
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeN15Rutting
            Case Excel_LUV.detailLUV.overlayACGMP
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeGMP
            Case Excel_LUV.detailLUV.overlayACAustroads2011
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeAustroads2011
            Case Excel_LUV.detailLUV.overlayACAustroads2011Mod
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeAustroads2011Mod
            Case Excel_LUV.detailLUV.overlayACTRRL
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeGMP
            Case Excel_LUV.detailLUV.overlayACAASHTO
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeGMP
            Case Excel_LUV.detailLUV.overlayACN15
                getRemainingLifeGraph = Excel_LUV.detailLUV.remainingLifeN15Rutting
        End Select
    End Function

    ''' <summary>
    ''' Creates a TXT file containing a summary of the pavement on a granular overlay.
    ''' </summary>
    ''' <param name="tempDir">Not used; the summary file is written next to the input file.</param>
    ''' <remarks></remarks>
    Public Sub GenerateReport(ByVal tempDir As String)

        Dim outString As String
        If tempDir = "" Then
        End If
        ' The overlay and remaining life columns must be set before any report line is built.
        getOverlayGraph()
        ' An overlay left unset (no title matched in program.cfg) takes the granular default, so
        ' no line reads a negative column.
        If ELXD.overlayGraph < 0 Then ELXD.checkOverlay()

        Dim roadName, surfaceType, RPP As String

        roadName = Excel.dataGeneral.Rows(0)("Road Name")
        ' A value outside both checkOverlay ranges returns Nothing and so prints the Gran. label;
        ' " AC" is padded to the same five characters.
        surfaceType = checkOverlay(ELXD.overlayGraph)
        ' The chosen overlay graph sets the overlay column label.
        If surfaceType = "AC" Then
            surfaceType = " AC"
        Else
            surfaceType = "Gran."
        End If
        ' The header lines are spaced to sit above the fixed-width fields that getSummary writes.
        outString &= "   PROJECT: " & roadName & ControlChars.NewLine
        outString &= "            " & Excel.dataGeneral.Rows(0)("Subtitle") & ControlChars.NewLine & ControlChars.NewLine
        outString &= " Chainage     Resilient Moduli     CBR Life   Layer Depths   Crit Defl  Curv  SI  Depth Ovly" & ControlChars.NewLine
        outString &= "           E1   E2   E3   E4  Esg             1   2   3   4   Lyr       Func Rut.  RCN  " & surfaceType & ControlChars.NewLine
        outString &= "  (km)              (MPa)              (yr)       (mm)             mm    mm         mm   mm" & ControlChars.NewLine & ControlChars.NewLine

        Excel.checkData(True, True, False)
        ' The loop runs on Excel.currRec itself because getSummary reads the current record from
        ' that shared field rather than from a parameter.
        For Excel.currRec = 0 To Excel.numPoints - 1

            Excel.currSect = Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.sectionModel)

            outString &= getSummary(Excel.currSect)

            ' Progress fills the second half of the bar. Example: with numPoints 100, record 0
            ' reports 49.5 and record 99 reports 99.
            If batchMode = False Then _
               frmLoading.UpdateLoad(50 + (((Excel.currRec - 1) / Excel.numPoints) * 50), "Please Wait - Generating TXT File", Nothing)

        Next
        ' The whole report is built in memory and then written over inFileBase.txt in one step.
        FileOpen(1, Excel.inFileBase & ".txt", OpenMode.Output)
        PrintLine(1, outString)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Finds thickness layer for a point record and compiles the data into a report line.
    ''' </summary>
    ''' <param name="j">Layer.  (No longer works.)</param>
    ''' <returns>One line of the report.</returns>
    ''' <remarks></remarks>
    Public Function getSummary(ByVal j As Integer) As String
        Dim thick(4) As Short

        ' A location equal to the first section's start is given section 1 directly, because the
        ' search below treats each start as exclusive. Otherwise j ends at the first section where
        ' start < location <= end. Example: with sections 0–1 and 1–2, location 1 picks section 1
        ' and location 1.2 picks section 2.
        If Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.location) = Excel.dataModel.Rows(0)(Excel_LUV.modelLUV.ModelStart) Then
            j = 1
        Else
            For j = 1 To Excel.numSects
                If (Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.location) > Excel.dataModel.Rows(j - 1)(Excel_LUV.modelLUV.ModelStart)) And (Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.location) <= Excel.dataModel.Rows(j - 1)(Excel_LUV.modelLUV.ModelEnd)) Then Exit For
            Next j
        End If

        ' Each field is padded on the left and then cut to its rightmost width characters, so
        ' values are right-aligned and a longer value loses its leading characters. Example: a
        ' formatted location of 12.345 in width 7 becomes one space plus 12.345.
        getSummary &= Space(7) & Microsoft.VisualBasic.Right(Space(7) & numdp(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.location), 3), 7)
        thick(1) = Excel.dataModel.Rows(j - 1)(Excel_LUV.modelLUV.L1Thickness)
        thick(2) = Excel.dataModel.Rows(j - 1)(Excel_LUV.modelLUV.L2Thickness)
        thick(3) = Excel.dataModel.Rows(j - 1)(Excel_LUV.modelLUV.L3Thickness)
        thick(4) = Excel.dataModel.Rows(j - 1)(Excel_LUV.modelLUV.L4Thickness)

        ' Moduli are rounded and capped at 99999 so they fit their widths.
        getSummary &= Space(6) & Microsoft.VisualBasic.Right(Space(6) & Math.Min(Math.Round(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.E1), 0), 99999), 6)
        ' A layer with zero thickness prints blanks for its modulus, which keeps the later columns
        ' aligned.
        If thick(2) > 0 Then
            getSummary &= Space(5) & Microsoft.VisualBasic.Right(Space(5) & Math.Min(Math.Round(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.E2), 0), 99999), 5)
        Else
            getSummary &= Space(5)
        End If
        If thick(3) > 0 Then
            getSummary &= Space(5) & Microsoft.VisualBasic.Right(Space(5) & Math.Min(Math.Round(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.E3), 0), 99999), 5)
        Else
            getSummary &= Space(5)
        End If
        If thick(4) > 0 Then
            getSummary &= Space(5) & Microsoft.VisualBasic.Right(Space(5) & Math.Min(Math.Round(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.E4), 0), 99999), 5)
        Else
            getSummary &= Space(5)
        End If
        getSummary &= Space(5) & Microsoft.VisualBasic.Right(Space(5) & Math.Round(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.E5), 0), 5)
        getSummary &= Microsoft.VisualBasic.Right(Space(5) & Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.CBR), 5)
        ' The column read here comes from the value of remainingLifeGraph, not a fixed detailLUV
        ' member, so it follows the earlier overlay choice.
        getSummary &= Space(5) & Microsoft.VisualBasic.Right(Space(5) & numdp(Excel.dataDetail.Rows(Excel.currRec)(remainingLifeGraph), 1), 5)
        ' Thicknesses print as stored in the model row, including zeros for absent layers.
        getSummary &= Microsoft.VisualBasic.Right(Space(5) & thick(1), 5)
        getSummary &= Microsoft.VisualBasic.Right(Space(4) & thick(2), 4)
        getSummary &= Microsoft.VisualBasic.Right(Space(4) & thick(3), 4)
        getSummary &= Microsoft.VisualBasic.Right(Space(4) & thick(4), 4)
        getSummary &= Microsoft.VisualBasic.Right(Space(4) & Math.Round(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.criticalLayerGMP), 0), 4)
        getSummary &= Microsoft.VisualBasic.Right(Space(6) & numdp(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.d0s), 2), 6)
        getSummary &= Microsoft.VisualBasic.Right(Space(6) & numdp(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.curvature), 2), 6)
        getSummary &= Microsoft.VisualBasic.Right(Space(5) & numdp(Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.SNP), 1), 5)
        getSummary &= Microsoft.VisualBasic.Right(Space(6) & Excel.dataDetail.Rows(Excel.currRec)(Excel_LUV.detailLUV.depthReconstruction), 6)
        ' The last column comes from the value of overlayGraph, and the newline ends the record.
        getSummary &= Microsoft.VisualBasic.Right(Space(6) & Excel.dataDetail.Rows(Excel.currRec)(overlayGraph), 6) & ControlChars.NewLine
    End Function
End Module
