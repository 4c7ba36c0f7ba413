' Builds the list of graph IDs the grapher offers for the chosen configuration and picks which of
' them is the overlay graph. RunChoice switches on configMode to one builder; each builder refills
' graphSel from slot 1 and leaves its length in graphTotal. Detail IDs are stored as-is and Dev
' IDs are stored plus 300, so one array holds both tables. CustomGraph must run first when a
' config file exists: it reads that file to set configName and configMode, loading the graph list
' itself in custom mode. Any bad line in that file falls back to defaultConfig and deletes
' program.cfg.
Imports System.IO
Imports Common
Imports Common.lanneRio
Imports Common.lanneRio.Excel
Imports Common.lanneRio.Excel_LUV
Imports Common.lanneRio.StringFunctions
Imports Common.lanneRio.TypeFunctions

Module modPaveEval
    Public Sub RunChoice()
        ' These two defaults are set on every call, whatever the mode, before any graph list is
        ' built.
        lanneRio.Excel.defaultGranularOverlay = lanneRio.Excel_LUV.detailLUV.overlayGranularGMP
        lanneRio.Excel.defaultACOverlay = lanneRio.Excel_LUV.detailLUV.overlayACAustroads2011Mod
        ' Modes with no case here, such as 999 from CustomGraph, leave graphSel and graphTotal
        ' exactly as they were.
        Select Case configMode
            Case 0 'Moduli
                moduli()
            Case 1 'Overlay Design - Granular
                overlayGranular()
            Case 2 'Overlay Design - AC
                overlayAC()
            ' Mode 3 builds the same list as mode 2, so both default the overlay graph to
            ' overlayACAustroads2011.
            Case 3 'Overlay Design - Both
                overlayAC()
            Case 4 'NZ Precedent
                NZPrecedent()
            Case 5 'New Construction
                newConstruction()
            Case 6 'Reconstruction
                reconstruction()
            Case 7 To 10 'Pavement Life Prediction - Total MESA, Remaining MESA, Total Life, Remaining Life
                ' Options 1 to 4 add the total-MESA, remaining-MESA, total-life or remaining-life graphs.
                Dim tOption As Object = configMode - 6
                ' For example, configMode 9 gives tOption 3, the total-life set. This relies on
                ' configMode staying within 7 to 10 here.
                lifePrediction(tOption)
        End Select

        ' For the custom mode this copies back the graphTotal that CustomGraph set from numGraphs,
        ' so the two counts agree.
        numGraphs = graphTotal
    End Sub

    ''' <summary>
    ''' Reads the file on channel 2. The first line holds a config name and an overlay graph name,
    ''' separated by a comma. A name found in configTypes sets configMode to its index. "Custom"
    ''' sets mode 999 and reads a graph count, then a title line and a six-field settings line for
    ''' each graph.
    ''' </summary>
    Public Sub CustomGraph(ByVal tFile As String)
        ' Starting at -1 means a first line with fewer than two fields leaves the overlay graph
        ' unset.
        ELXD.overlayGraph = -1
        FileOpen(2, tFile, OpenMode.Input)
        ' The handler is only armed after FileOpen, so a failed open goes straight to the caller.
        ' Format problems below jump to endWriteError by hand instead.
        On Error GoTo readError
        If Not EOF(2) Then
            Dim tLine As String
            tLine = LineInput(2)
            ' The split fields are read back from arrayStr, starting at index 1, and counted by
            ' numEls.
            rtComma(tLine, True)
            If numEls >= 2 Then   'configName, overlayGraph
                Dim overlayGraphS As String
                overlayGraphS = arrayStr(2)
                ELXD.overlayGraph = lanneRio.Excel.LUV_id(overlayGraphS, "Detail")
                ' An overlay name the Detail lookup does not know gives -1. That rejects the whole
                ' file in favour of the default configuration.
                If ELXD.overlayGraph = -1 Then GoTo endWriteError
                configName = arrayStr(1)
            End If
            ' When the first line had fewer than two fields, configName still holds whatever value
            ' it had before this call.
            If configName = "Custom" Then
                configMode = 999
            Else
                Dim intLUV As Integer
                ' The index in configTypes becomes the mode, so configTypes must list names in the
                ' same order as the cases in RunChoice. If no name matches, configMode keeps its
                ' earlier value.
                For intLUV = 0 To (configTypes.GetUpperBound(0))
                    If configTypes(intLUV) = configName Then
                        configMode = intLUV
                        Exit For
                    End If
                Next intLUV
            End If
            ' Only a configMode that is still -1 at this point falls back to the default chosen
            ' from the first model row's surface type.
            If configMode = -1 Then
                With dataModel.Rows(0)
                    defaultConfig(.Item(modelLUV.SurfaceType))
                End With
            Else
                If configMode = 999 Then
                    If EOF(2) Then GoTo endWriteError
                    tLine = LineInput(2)
                    ' The count comes from the first two characters only. For example, " 7" gives
                    ' 7 and "12 graphs" gives 12. A value that is not numeric raises an error,
                    ' which goes to readError.
                    numGraphs = Trim(Left(tLine, 2))
                    Dim intLUV As Integer
                    For intLUV = 1 To numGraphs
                        Dim tTitle As String
                        tTitle = LineInput(2)
                        If IsNumeric(tTitle) Then GoTo endWriteError 'Since version 2.3, support for PM4W_LUV structures has been ended
                        ' The Detail table is searched first and Dev only when Detail returns 0. A
                        ' title found in neither rejects the file.
                        graphSel(intLUV) = lanneRio.Excel.LUV_id(tTitle, "Detail")
                        If graphSel(intLUV) = 0 Then
                            graphSel(intLUV) = lanneRio.Excel.LUV_id(tTitle, "Dev")
                        End If
                        If graphSel(intLUV) = 0 Then GoTo endWriteError
                        tLine = LineInput(2)
                        rtComma(tLine, True)
                        ' A settings line without exactly six fields leaves that graph's columns
                        ' untouched. Field 2 is never read.
                        If numEls = 6 Then
                            ' IDs below 300 address Detail rows directly. IDs of 300 and above
                            ' address Dev row ID minus 300, so 305 selects Dev row 5. This matches
                            ' the +300 offset the builders apply.
                            If graphSel(intLUV) < 300 Then
                                dataCols.Tables("Detail").Rows(graphSel(intLUV)).Item("yAxis") = arrayStr(1)
                                ' A limit that will not convert to Double raises an error, which
                                ' goes to readError, not to endWriteError.
                                dataCols.Tables("Detail").Rows(graphSel(intLUV)).Item("xMin") = CDbl(convert2StringValue(arrayStr(3), ""))
                                dataCols.Tables("Detail").Rows(graphSel(intLUV)).Item("xMax") = CDbl(convert2StringValue(arrayStr(4), ""))
                                dataCols.Tables("Detail").Rows(graphSel(intLUV)).Item("Colour") = arrayStr(5)
                                dataCols.Tables("Detail").Rows(graphSel(intLUV)).Item("GraphType") = arrayStr(6)
                            Else
                                dataCols.Tables("Dev").Rows(graphSel(intLUV) - 300).Item("yAxis") = arrayStr(1)
                                dataCols.Tables("Dev").Rows(graphSel(intLUV) - 300).Item("xMin") = CDbl(convert2StringValue(arrayStr(3), ""))
                                dataCols.Tables("Dev").Rows(graphSel(intLUV) - 300).Item("xMax") = CDbl(convert2StringValue(arrayStr(4), ""))
                                dataCols.Tables("Dev").Rows(graphSel(intLUV) - 300).Item("Colour") = arrayStr(5)
                                dataCols.Tables("Dev").Rows(graphSel(intLUV) - 300).Item("GraphType") = arrayStr(6)
                            End If
                        End If
                    Next intLUV
                End If
            End If
            ' The channel is closed here on success because each error label closes it on its own
            ' path.
            FileClose(2)
        Else
            GoTo endWriteError
        End If
        ' For a named configuration numGraphs was never read, so graphTotal takes its previous
        ' value. RunChoice then rebuilds the list for that mode.
        graphTotal = numGraphs
        On Error GoTo 0
        Exit Sub
' Handles a file that opened but could not be used. It warns the user unless in batch mode,
' removes program.cfg so the next start does not load it again, and applies the surface-based
' default.
endWriteError:
        FileClose(2)
        If Not batchMode Then
            MsgBox("There has been a problem importing the program.cfg file. The default configuration will be loaded instead.")
        End If
        ' A failed delete is ignored so the default configuration is still applied.
        On Error Resume Next
        ' The file is looked for one directory above inFileBase, which is not necessarily the same
        ' path as tFile.
        File.Delete(lanneRio.DirSearch.backNDirs(lanneRio.Excel.inFileBase, 1) & "program.cfg")
        On Error GoTo 0
        With dataModel.Rows(0)
            defaultConfig(.Item(modelLUV.SurfaceType))
        End With
        Exit Sub
' The exception is taken from Err before FileClose runs, so the original error is the one rethrown
' to the caller after the channel is released.
readError:
        Dim readEx As Exception = Err.GetException()
        FileClose(2)
        Throw readEx
    End Sub

    ''' <summary>
    ''' Chooses a mode from the surface code. "AC" and "OG" give mode 3; "CS" and any other value,
    ''' including an empty one, give mode 1. configName is taken from configTypes at that same
    ''' index.
    ''' </summary>
    Public Sub defaultConfig(ByRef tSurface As String)
        If tSurface = "AC" Then   'Asphalt Concrete Surfacing
            configName = configTypes(3)
            configMode = 3 'Overlay Design - Both
        ElseIf tSurface = "OG" Then  'Open-graded Surfacing
            configName = configTypes(3)
            configMode = 3 'Overlay Design - Both
        ElseIf tSurface = "CS" Then  'Chip Seals
            configName = configTypes(1)
            configMode = 1 'Overlay Design - Granular
        Else
            configName = configTypes(1)
            configMode = 1 'Overlay Design - Granular
        End If
    End Sub

    ''' <summary>
    ''' Must be called after a builder has filled slots 1 to graphTotal. Empty slots in that range
    ''' are first given detailLUV.note + 1. The requested overlay graph is then kept only if one of
    ''' those slots holds that ID.
    ''' </summary>
    Public Sub resetGraph(ByVal newOverlayGraph As Integer)
        Dim i As Integer, mValid As Boolean
        For i = 1 To graphTotal
            If graphSel(i) = 0 Then
                graphSel(i) = detailLUV.note + 1
            End If
        Next i
        mValid = False
        For i = 1 To graphTotal
            ' The match is on graph IDs, not slot numbers. For example, overlayAC asks for
            ' overlayACAustroads2011, which it placed in slot 26 of 29.
            If newOverlayGraph = graphSel(i) Then
                mValid = True
                Exit For
            End If
        Next i

        If mValid Then
            ELXD.overlayGraph = newOverlayGraph
        ElseIf Not mValid Then
            Debug.Print("*** Default graph not in the list")
            ' With no match, the overlay graph becomes 0 instead of the requested ID, and the
            ' message only reaches the debug output.
            ELXD.overlayGraph = 0
        End If
    End Sub

    ''' <summary>
    ''' Each builder first resets graphTotal to 0, so the list is replaced, not appended to. Slots
    ''' past the new total keep stale IDs but are outside the counted range. This one gives 13
    ''' graphs, with overlayGranularGMP in slot 6 as the default.
    ''' </summary>
    Public Sub moduli()
        graphTotal = 0
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E1
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E2
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E5
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.CBR
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularGMPSubgrade
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.n
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.d0s
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.criticalLayerGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.SNP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.curvature
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.depthReconstruction

        resetGraph(detailLUV.overlayGranularGMP)
    End Sub

    ''' <summary>
    ''' Gives 29 graphs, with the default overlayGranularGMP in slot 25. Slots 1 to 24 and 27 and 29
    ''' match overlayAC. Slots 25, 26 and 28 hold the granular overlay and life graphs instead of
    ''' the AC ones.
    ''' </summary>
    Public Sub overlayGranular()
        graphTotal = 0
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E1
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.CBR
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.n
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.d0s
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.curvature
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.criticalLayerRPP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularRPP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeRPP
        graphTotal = graphTotal + 1
        ' Dev IDs get +300 so CustomGraph and the graph code can tell which table a slot belongs
        ' to.
        graphSel(graphTotal) = devLUV.remainingLifeRPPSurfacing + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPAggregateRutting + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPShallowShear + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPSubgradeRutting + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPSubgradeShear + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPSealDeformation + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeFlexure
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeBoundBaseCracking
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.rppBasecourseLDE + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.rppSubgradeLDE + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeRPPStructuralEconomic
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeRPPSurfacingEconomic
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifePotholing
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeN15Rutting
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeN15Roughness
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.drainagePriority + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularAustroads2011
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeGranularAustroads2011
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeACCracking

        resetGraph(detailLUV.overlayGranularGMP)
    End Sub

    ''' <summary>
    ''' Gives 29 graphs. The default, overlayACAustroads2011, sits in slot 26, so resetGraph finds
    ''' it.
    ''' </summary>
    Public Sub overlayAC()
        graphTotal = 0
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E1
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.CBR
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.n
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.d0s
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.curvature
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.criticalLayerRPP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularRPP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeRPP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPSurfacing + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPAggregateRutting + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPShallowShear + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPSubgradeRutting + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPSubgradeShear + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.remainingLifeRPPSealDeformation + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeFlexure
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeBoundBaseCracking
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.rppBasecourseLDE + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.rppSubgradeLDE + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeRPPStructuralEconomic
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeRPPSurfacingEconomic
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifePotholing
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeN15Rutting
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeN15Roughness
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = devLUV.drainagePriority + 300
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayACGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayACAustroads2011
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeAustroads2011
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeACCracking

        resetGraph(detailLUV.overlayACAustroads2011)
    End Sub

    ''' <summary>
    ''' Gives 12 graphs. The default, overlayGranularExtendedPrecedent, is in slot 8.
    ''' </summary>
    Public Sub NZPrecedent()
        graphTotal = 0
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E1

        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E2
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.CBR
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.n
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.SNP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.curvature
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularTNZPrecedent
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularExtendedPrecedent
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeTNZPrecedent
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeExtendedPrecedent
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.criticalLayerGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.strainRatioFutureTraffic

        resetGraph(detailLUV.overlayGranularExtendedPrecedent)
    End Sub

    ''' <summary>
    ''' Gives 9 graphs. The default, overlayGranularGMP, is in slot 6.
    ''' </summary>
    Public Sub newConstruction()
        graphTotal = 0
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E1
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E2
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E3
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E5
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.n
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.depthReconstruction
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.normalisedModularRatio
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.strainRatioFutureTraffic

        resetGraph(detailLUV.overlayGranularGMP)
    End Sub

    ''' <summary>
    ''' Gives 16 graphs. The default, overlayGranularGMP, is in slot 6, right before its subgrade
    ''' variant.
    ''' </summary>
    Public Sub reconstruction()
        graphTotal = 0
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E1
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E2
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.CBR
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.n
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.d0s
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularGMPSubgrade
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularAustroads2011
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularN15
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.depthGMPDigOut
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.depthStabilisationDigOut
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.depthReconstruction
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.depthSubgrade
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.remainingLifeRutting
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.criticalLayerGMP

        resetGraph(detailLUV.overlayGranularGMP)
    End Sub


    ''' <summary>
    ''' RunChoice passes configMode minus 6. Because the parameter is an Object, the Select Case
    ''' below compares its value numerically.
    ''' </summary>
    Public Sub lifePrediction(ByRef lifeOption As Object)

        ' Seven graphs are shared. lifeOption then adds four totals or ten remaining graphs, giving 11 or 17.
        graphTotal = 0
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E1

        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.E2
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.SNP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularGMP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.overlayGranularN15
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.rutDepthLWP
        graphTotal = graphTotal + 1
        graphSel(graphTotal) = detailLUV.IRI
        ' A lifeOption other than 1 to 4 leaves only the seven shared graphs. The default,
        ' overlayGranularGMP (slot 4), is still found.
        Select Case lifeOption
            ' Options 1 and 3 add parallel total sets: four graphs each, in the same method order,
            ' for MESA and for life in years.
            Case 1
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalMESABoundBaseCracking
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalMESAAustroads2011
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalMESAAustroads2011Mod
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalMESACBAustroads
            Case 2
                ' Options 2 and 4 add parallel remaining sets: ten graphs each, in the same method
                ' order, for MESA and for life in years.
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESAGMP
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESAGranularAustroads2011
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESAAustroads2011
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESAAustroads2011Mod
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESADeflectionCurvature
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESAN15Rutting
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESARutting
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESARoughness
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESAFlexure
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingMESAPotholing
            Case 3
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalLifeBoundBaseCracking
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalLifeAustroads2011
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalLifeAustroads2011Mod
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.totalLifeCBAustroads
            Case 4
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeGMP
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeGranularAustroads2011
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeAustroads2011
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeAustroads2011Mod
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeDeflectionCurvature
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeN15Rutting
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeRutting
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeRoughness
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifeFlexure
                graphTotal = graphTotal + 1
                graphSel(graphTotal) = detailLUV.remainingLifePotholing

        End Select

        ' All four options keep overlayGranularGMP in slot 4, so this default is always found in
        ' the list.
        resetGraph(detailLUV.overlayGranularGMP)
    End Sub

End Module
