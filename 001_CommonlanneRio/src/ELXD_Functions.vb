' Shared routines that pick the overlay design method held in the shared overlayGraph, and keep
' the shared remainingLifeGraph column matched to it. getOverlayGraph fills overlayGraph from an
' earlier value, from the first line of program.cfg, or from section surface types, and rewrites a
' config line it cannot resolve. checkOverlay classifies the chosen method as granular ("CS") or
' asphalt ("AC"). Every path that changes overlayGraph here, except the -1 reset, then calls
' getRemainingLifeGraph so the two stay in step. The remaining functions are numeric helpers:
' local variation between same-lane neighbour rows, a uniformity curve built on it, and functions
' that round or compress MESA, life and overlay values into bounded ranges.
Imports Common.DirSearch
Imports System.IO

Partial Public Class ELXD

    ''' <summary>
    ''' Returns "CS" for the granular overlay methods and "AC" for the asphalt ones; for any other
    ''' value, including an unset -1, it either resets the shared state or clears it.
    ''' </summary>
    Public Shared Function checkOverlay(Optional ByRef resetToDefault As Boolean = True) As String

        Select Case overlayGraph

            Case detailLUV.overlayGranularRPP, detailLUV.overlayGranularGMP, detailLUV.overlayGranularGMPSubgrade, detailLUV.overlayGranularGMPFrictionCourse, detailLUV.overlayGranularAustroads2011, detailLUV.overlayGranularTNZPrecedent, detailLUV.overlayGranularExtendedPrecedent, detailLUV.overlayGranularPSMC5, detailLUV.overlayGranularN15
                checkOverlay = "CS"

            Case detailLUV.overlayACGMP, detailLUV.overlayACAustroads2011, detailLUV.overlayACAustroads2011Mod, detailLUV.overlayACTRRL, detailLUV.overlayACAASHTO, detailLUV.overlayACN15
                checkOverlay = "AC"

            ' When resetToDefault is True, falls back to granular GMP and re-derives
            ' remainingLifeGraph so callers always receive a valid method; otherwise overlayGraph
            ' becomes -1 so that getOverlayGraph will resolve it again.
            Case Else
                If resetToDefault Then
                    overlayGraph = detailLUV.overlayGranularGMP
                    remainingLifeGraph = getRemainingLifeGraph(overlayGraph)
                    checkOverlay = "CS"
                Else
                    overlayGraph = -1
                    checkOverlay = ""
                End If
        End Select


    End Function


    ''' <summary>
    ''' Resolves overlayGraph as a row index into dataCols "Detail" and always finishes by setting
    ''' remainingLifeGraph.
    ''' </summary>
    Public Shared Sub getOverlayGraph()

        Dim T As Integer, tPos As Integer, tTitle As String
        Dim tFileName As String, tOverlay As String

        ' A value already chosen is kept, and only its remaining-life column is refreshed.
        If overlayGraph >= 0 Then
            remainingLifeGraph = getRemainingLifeGraph(overlayGraph)
            Exit Sub
        End If

        ' The config file is looked for in the path that backNDirs builds from inFileBase with 1,
        ' not beside the input file.
        tFileName = backNDirs(inFileBase, 1) & "program.cfg"



        ' With no config file, any section whose SurfaceType is "AC" or "OG" switches to the AC
        ' default; nothing switches back, so a single such section is enough.
        If Not File.Exists(tFileName) Then
            overlayGraph = defaultGranularOverlay
            For T = 1 To numSects
                Select Case dataModel.Rows(T - 1)(modelLUV.SurfaceType)
                    Case "AC"
                        overlayGraph = defaultACOverlay
                    Case "OG"
                        overlayGraph = defaultACOverlay
                End Select
            Next
            remainingLifeGraph = getRemainingLifeGraph(overlayGraph)
        Else
            FileOpen(1, tFileName, OpenMode.Input)

            ' A missing or unreadable first line leaves tTitle empty, so the comma test below
            ' fails and the repair branch runs.
            On Error Resume Next

            tTitle = LineInput(1)

            On Error GoTo 0

            FileClose(1)


            ' The first line has the form prefix,Title; e.g. "x,Foo" with Foo as the Title of
            ' Detail row 3 gives overlayGraph = 3.
            tPos = InStr(tTitle, ",")
            If tPos > 0 Then
                tOverlay = Mid(tTitle, tPos + 1)
                For T = 0 To dataCols.Tables("Detail").Rows.Count - 1
                    If tOverlay = dataCols.Tables("Detail").Rows(T).Item("Title") Then
                        overlayGraph = T
                        Exit For
                    End If
                Next
            End If

            ' A match at row 0 is handled the same as no match.
            If overlayGraph <= 0 Then
                On Error GoTo Repair
                ' The file is copied to a "2" file, then rewritten from that copy, so every line
                ' after the first is kept.
                File.Copy(tFileName, tFileName & "2", True)
                FileOpen(1, tFileName & "2", OpenMode.Input)
                FileOpen(2, tFileName, OpenMode.Output)
                tTitle = LineInput(1)
                ' An "ACOverlayMod" prefix keeps the AC default; any other prefix gets the
                ' granular default, and the text up to and including its first comma is kept.
                If Left(tTitle, 12) = "ACOverlayMod" Then
                    overlayGraph = defaultACOverlay
                    PrintLine(2, "ACOverlayMod," & dataCols.Tables("Detail").Rows(overlayGraph).Item("Title"))
                Else
                    overlayGraph = defaultGranularOverlay
                    PrintLine(2, Left(tTitle, InStr(tTitle, ",")) & dataCols.Tables("Detail").Rows(overlayGraph).Item("Title"))
                End If
                Do Until EOF(1)
                    tTitle = LineInput(1)
                    PrintLine(2, tTitle)
                Loop

                FileClose(1, 2)

                File.Delete(tFileName & "2")
            End If
            remainingLifeGraph = getRemainingLifeGraph(overlayGraph)
        End If

        Exit Sub
' Any error while rewriting closes both handles and deletes the config file and its copy.
Repair:
        On Error GoTo 0

        FileClose(1, 2)
        If File.Exists(tFileName) Then File.Delete(tFileName)
        If File.Exists(tFileName & "2") Then File.Delete(tFileName & "2")
        ' The recursive call now finds no config file, so it takes the surface-type default branch
        ' and does not come back here.
        getOverlayGraph()
    End Sub
    ''' <summary>
    ''' Chooses the method for a single detail row: checkSurface runs on the section at that row's
    ''' Location, then isThickAC selects AC Austroads 2011 or granular RPP.
    ''' </summary>
    Public Shared Sub getOverlayGraphAtPoint(tRec)
        checkSurface(getCurrSect(dataDetail.Rows(tRec)(detailLUV.Location), Nothing, False, False))
        If isThickAC Then
            overlayGraph = detailLUV.overlayACAustroads2011
        Else
            overlayGraph = detailLUV.overlayGranularRPP
        End If
        remainingLifeGraph = getRemainingLifeGraph(overlayGraph)
    End Sub
    ''' <summary>
    ''' Several methods share a remaining-life column: GMP serves granular GMP, friction course, AC
    ''' GMP, TRRL and AASHTO; PSMC5 uses RPP, and both N15 methods use N15 rutting.
    ''' </summary>
    Public Shared Function getRemainingLifeGraph(overlayGraph) As String
        Select Case overlayGraph
            Case detailLUV.overlayGranularRPP
                Return detailLUV.remainingLifeRPP
            Case detailLUV.overlayGranularGMP
                Return detailLUV.remainingLifeGMP
            Case detailLUV.overlayGranularGMPSubgrade
                Return detailLUV.remainingLifeGMPSubgrade
            Case detailLUV.overlayGranularGMPFrictionCourse
                Return detailLUV.remainingLifeGMP
            Case detailLUV.overlayGranularAustroads2011
                Return detailLUV.remainingLifeGranularAustroads2011
            Case detailLUV.overlayGranularTNZPrecedent
                Return detailLUV.remainingLifeTNZPrecedent
            Case detailLUV.overlayGranularExtendedPrecedent
                Return detailLUV.remainingLifeExtendedPrecedent
            Case detailLUV.overlayGranularPSMC5
                Return detailLUV.remainingLifeRPP
            Case detailLUV.overlayGranularN15
                Return detailLUV.remainingLifeN15Rutting
            Case detailLUV.overlayACGMP
                Return detailLUV.remainingLifeGMP
            Case detailLUV.overlayACAustroads2011
                Return detailLUV.remainingLifeAustroads2011
            Case detailLUV.overlayACAustroads2011Mod
                Return detailLUV.remainingLifeAustroads2011Mod
            Case detailLUV.overlayACTRRL
                Return detailLUV.remainingLifeGMP
            Case detailLUV.overlayACAASHTO
                Return detailLUV.remainingLifeGMP
            Case detailLUV.overlayACN15
                Return detailLUV.remainingLifeN15Rutting
            ' The return type is String, so an unknown method gives "-1".
            Case Else
                Return -1
        End Select
    End Function


    ''' <summary>
    ''' Relative difference of a parameter between the row currRec and the average of its nearest
    ''' earlier and later rows in the same lane, after each value becomes tShift + tFactor*value.
    ''' </summary>
    Public Shared Function calcLV(ByRef tParam As Integer, Optional ByRef tShift As Double = 0, Optional ByRef tFactor As Double = 1) As Double
        Dim tMinus As Double, tPlus As Double, P2PChar As Double
        Dim P2P As Integer, n As Integer

        'get current lane
        Dim tLane As String
        tLane = dataDetail.Rows(currRec)(detailLUV.Lane)
        ' get points at the corresponding stations each side.
        P2P = 0
        ' Step back to the nearest earlier row in the same lane. If none is found P2P is 0, so
        ' the point stands in for its own neighbour.
        Do
            P2P = P2P + 1
            If currRec - P2P < 0 Then
                P2P = 0
                Exit Do
            End If
        Loop While dataDetail.Rows(currRec - P2P)(detailLUV.Lane) <> tLane

        ' The same search forward, bounded by numPoints; if no later row in the lane exists, n
        ' stays 0.
        n = 0
        Do
            n = n + 1
            If currRec + n > numPoints - 1 Then
                n = 0
                Exit Do
            End If
        Loop While dataDetail.Rows(currRec + n)(detailLUV.Lane) <> tLane

        ' tPlus takes the earlier neighbour and tMinus the later one; at either end of a lane the
        ' missing side repeats the current point.
        tPlus = tShift + tFactor * dataDetail.Rows(currRec - P2P)(tParam)
        P2PChar = tShift + tFactor * dataDetail.Rows(currRec)(tParam)
        tMinus = tShift + tFactor * dataDetail.Rows(currRec + n)(tParam)

        'Calculate CLV for current point
        If (P2PChar + (tPlus + tMinus) / 2 = 0) Then
            Return 0.0
        Else
            ' The difference from the neighbour mean is divided by the average of point and mean;
            ' e.g. point 12 with neighbours 8 and 8 gives 4 / 10 = 0.4, and a point with no
            ' neighbours gives 0.
            Return Math.Abs((P2PChar - ((tPlus + tMinus) / 2))) / Math.Abs((P2PChar + ((tPlus + tMinus) / 2)) / 2)
        End If

    End Function

    ''' <summary>
    ''' Falls from 1 at CLV 0 to 0.5 at CLV 0.256; CLV 0.4 gives about 0.19.
    ''' </summary>
    Public Shared Function getSRUniformity(ByRef CLV As Double) As Double
        getSRUniformity = 1 / (1 + (CLV / (0.256)) ^ (3.255))
    End Function

    ''' <summary>
    ''' Values outside 0.001 to 999 are mapped near those ends rather than cut off; in-range values
    ''' are rounded to 6 decimals.
    ''' </summary>
    Public Shared Function fixNegativeMESA(ByRef tMESA As Double) As Double
        Dim k As Double
        If tMESA < 0 Then
            ' Negatives fall just below 0.00099; e.g. -1 gives k = 6/100 = 0.06 and a result of
            ' 0.0009894.
            k = Math.Log10(-tMESA * 1000000) / 100
            fixNegativeMESA = 0.00099 - k / 100000
        ElseIf tMESA < 0.001 Then
            ' e.g. 0.0001 gives log10(100)/10 = 0.2 and a result of 0.000992.
            k = Math.Log10(tMESA * 1000000) / 10
            fixNegativeMESA = 0.00099 + k / 100000
        ElseIf tMESA > 999 Then
            k = Math.Log10(tMESA) / 100
            If k >= 1 Then
                fixNegativeMESA = 999.999999
            Else
                fixNegativeMESA = 999 + k
            End If
        Else
            fixNegativeMESA = Math.Round(tMESA, 6)
        End If
    End Function

    ''' <summary>
    ''' Values up to 70 are only rounded; above 70 a curve starting at 70 compresses them toward
    ''' 100, or toward 1000 for a bound layer.
    ''' </summary>
    Public Shared Function fixMESA(tMESA As Double, Optional ByVal boundLayer As Boolean = False) As Double
        If tMESA > 70 Then
            If boundLayer Then
                ' e.g. 140 gives 1000 - 465 = 535 here, and 100 - 15 = 85 in the unbound case.
                fixMESA = Math.Round(1000 - 65100 / tMESA, 6)
            Else
                fixMESA = Math.Round(100 - 2100 / tMESA, 6)
            End If
        Else
            fixMESA = Math.Round(tMESA, 6)
        End If
    End Function

    ''' <summary>
    ''' The life is rounded to 1 decimal and floored at tMin before the two ends are reshaped.
    ''' </summary>
    Public Shared Function fixLife(ByRef tLife As Double, Optional ByRef tMin As Double = 0.001, Optional ByRef tMax As Double = 99) As Double
        fixLife = Math.Max(Math.Round(tLife, 1), tMin)
        ' exp(0.3465*x) is 2 at x = 2, so lives under 2 map smoothly into the range 1 to 2.
        If fixLife < 2 Then
            fixLife = Math.Round(Math.Exp(0.3465 * fixLife), 3)
        ElseIf fixLife > 100 Then
            fixLife = Math.Round(220 - 12000 / fixLife, 1)
        End If
    End Function
    ''' <summary>
    ''' Under 15 gives 0, 15 to 49 gives 50, over 999 gives 999; otherwise the value is rounded to
    ''' the nearest 10.
    ''' </summary>
    Public Shared Function M4adj(ByRef Overlay As Integer) As Integer
        If Overlay < 15 Then
            M4adj = 0
        ElseIf Overlay < 50 Then
            M4adj = 50
        ElseIf Overlay > 999 Then
            M4adj = 999
        Else
            ' This overwrites the caller's ByRef argument with the rounded value; e.g. 64 becomes
            ' 60 here and the function returns 70.
            Overlay = Int((Overlay + 5) / 10) * 10
            If Overlay = 60 Then
                M4adj = 70
            Else
                M4adj = Overlay
            End If
        End If
    End Function

    ''' <summary>
    ''' Up to 10 gives 0, 11 to 40 gives 40, over 999 gives 999; otherwise the value is rounded
    ''' half-up to a multiple of 5, without changing the argument.
    ''' </summary>
    Public Shared Function ACadj(ByRef Overlay As Integer) As Integer
        If Overlay <= 10 Then
            ACadj = 0
        ElseIf Overlay <= 40 Then
            ACadj = 40
        ElseIf Overlay > 999 Then
            ACadj = 999
        Else
            ' e.g. 43 gives Int(9.1)*5 = 45, and 42 gives Int(8.9)*5 = 40.
            ACadj = Int((Overlay + 2.5) / 5) * 5
        End If
    End Function

    ''' <summary>
    ''' Scales Eunder by 2 for every 125 of the mean of Hover and Hunder, and by 1.026 for layer 1;
    ''' tLayer must lie between 1 and 4.
    ''' </summary>
    Public Shared Function modularRatio(ByRef Eunder As Double, ByRef Hover As Integer, ByRef Hunder As Integer, ByRef tLayer As Integer) As Double
        Dim Ures(4) As Double, u As Double
        Ures(1) = 1.026
        Ures(2) = 1
        Ures(3) = 1
        Ures(4) = 1
        u = Hover / 2 + Hunder / 2

        ' e.g. Eunder 50 with Hover 150, Hunder 100 and tLayer 2 gives u = 125 and a result of
        ' 100; tLayer 0 reads the unset Ures(0) and gives 0.
        modularRatio = Eunder * 2 ^ (u / 125) * Ures(tLayer)
    End Function

End Class
