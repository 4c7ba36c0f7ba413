' Classifies a road section's surface from its model row, rewriting layer types and thicknesses in
' that row and setting shared flags, then offers per-point helpers over the detail table of
' chainages. getRec and getMidPoint move between chainages and point records, and calcLength gives
' each point a span reaching halfway to its neighbours, which calcTotalOverlay uses to weight
' overlay depths. testDigout decides whether a point range within a construction section gets an
' overlay, digouts or nothing, or is obsolete; as it runs it rewrites the section's stored length
' and leaves a sorted copy of the range in sOverlays. calcOverlay calls testDigout first because
' its percentile is read from that sorted copy.
Partial Public Class ELXD
    Public Shared overlayGraph, remainingLifeGraph As Integer
    ''' <summary>
    ''' Set by checkSurface on every call, so these flags describe only the last section checked.
    ''' </summary>
    Public Shared isCS, isOGPA As Boolean
    Public Shared isAC, isThinAC, isThickAC, isACorOGPA As Boolean
    ''' <summary>
    ''' Like the flags, surfThick and surfType hold the values of the last section checked.
    ''' </summary>
    Public Shared surfThick As Long
    Public Shared surfType As String
    Public Shared variableOverlayOptions As Boolean
    ''' <summary>
    ''' tSect is a 1-based section number (row tSect - 1), and zero means Excel.currSect. Every flag
    ''' is cleared first so no value from an earlier section carries over.
    ''' </summary>
    Public Shared Sub checkSurface(Optional ByVal tSect As Long = 0)
        If tSect = 0 Then tSect = Excel.currSect
        isCS = False
        isOGPA = False
        isAC = False
        isThinAC = False
        isThickAC = False
        surfType = Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.SurfaceType)

        Dim surfL1Type As String = Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Type)
        ' A null thickness reads as 0, which the branches below treat as not given and may replace
        ' with a default.
        If IsDBNull(Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.SurfaceThickness)) Then
            surfThick = 0
        Else
            surfThick = Val(Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.SurfaceThickness))
        End If
        Select Case surfType
            Case "OG"
                If surfL1Type = "AC" Then
                    isThickAC = True
                Else
                    isOGPA = True
                    ' An open-graded surface with a missing thickness or one over 50 is taken as
                    ' 40, and the layer beneath is made at least 100 thicker, so 40 gives an L1
                    ' thickness of at least 140.
                    If (surfThick = 0) Or (surfThick > 50) Then surfThick = 40
                    Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Thickness) = Math.Max(Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Thickness), surfThick + 100)
                End If
            Case "AC"
                If surfL1Type = "AC" Then
                    isThickAC = True
                Else

                    ' The old first layer moves down to L2 and L1 becomes AC as thick as the
                    ' surface, so an 80 surface over granular becomes L1 AC 80 with the granular
                    ' layer as L2.
                    If surfThick >= 70 Then
                        'assume two courses of AC
                        isThickAC = True
                        Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L2Type) = Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Type)
                        Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L2Thickness) = Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Thickness)
                        Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Type) = "AC"
                        Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Thickness) = surfThick
                    Else
                        isThinAC = True
                    End If
                End If
                ' Thick AC is carried as a layer, so the surface thickness written back is zero.
                If isThickAC Then surfThick = 0
            Case Else
                isCS = surfType = "CS"
                ' For chip seal and other surfaces an AC first layer becomes UB, an unknown chip
                ' seal thickness defaults to 12, and L1 is made at least 100 and no thinner than
                ' the surface.
                If surfL1Type = "AC" Then Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Type) = "UB"
                If isCS And surfThick = 0 Then surfThick = 12
                Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Thickness) = Math.Max(Math.Max(surfThick, Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.L1Thickness)), 100)
        End Select
        ' The defaulted thickness is written back so later reads of the row see the same value.
        Excel.dataModel.Rows(tSect - 1).Item(Excel_LUV.modelLUV.SurfaceThickness) = surfThick

        isAC = isThinAC Or isThickAC
        isACorOGPA = isOGPA Or isAC
    End Sub
    ''' <summary>
    ''' Counts the points whose location, rounded to 4 places, lies before tCh, and returns that
    ''' count plus one. This is the 1-based record of the first point at or past tCh. With locations
    ''' 0, 0.1, 0.2 and tCh 0.15 it returns 3, and past the last point it returns numPoints + 1.
    ''' </summary>
    Public Shared Function getRec(ByVal tCh As Double) As Long
        Dim recNum As Long = 0
        For i = 0 To Excel.numPoints - 1
            If Math.Round(Excel.dataDetail.Rows(CInt(i)).Item(Excel_LUV.detailLUV.location), 4) >= Math.Round(tCh, 4) Then
                Exit For
            End If
            recNum = recNum + 1
        Next
        Return recNum + 1
    End Function
    ''' <summary>
    ''' tRec is 0-based. Returns the point halfway to the next point when midPointAfter is set, or
    ''' to the previous point otherwise, rounded to 4 places; at a table end with no such neighbour
    ''' it returns the point's own location.
    ''' </summary>
    Public Shared Function getMidPoint(ByVal tRec As Integer, Optional ByVal midPointAfter As Boolean = False)

        Dim midPoint As Double = CDbl(Excel.dataDetail.Rows(tRec).Item(Excel_LUV.detailLUV.location))
        If midPointAfter And tRec < Excel.numPoints - 1 Then
            midPoint = Math.Round((midPoint + Excel.dataDetail.Rows(tRec + 1).Item(Excel_LUV.detailLUV.location)) / 2, 4)
        ElseIf (midPointAfter = False) And tRec > 0 Then
            midPoint = Math.Round((midPoint + Excel.dataDetail.Rows(tRec - 1).Item(Excel_LUV.detailLUV.location)) / 2, 4)
        End If
        Return midPoint

    End Function
    ''' <summary>
    ''' Sums each overlay depth times the span that calcLength gives that single point, a
    ''' length-weighted total over a..b.
    ''' </summary>
    Public Shared Function calcTotalOverlay(tOverlays() As Double, ByVal a As Integer, ByVal b As Integer) As Double
        Dim tOverlay As Double
        For i = a To b
            tOverlay = tOverlay + tOverlays(i) * calcLength(i, i)
        Next
        Return tOverlay
    End Function
    ''' <summary>
    ''' Each inner boundary sits halfway between neighbours, and the table's ends stop at the point
    ''' itself. With locations 0, 0.1, 0.3, calcLength(1,1) is 0.2 - 0.05 = 0.15, and an empty range
    ''' gives 0.
    ''' </summary>
    Public Shared Function calcLength(ByVal a As Integer, ByVal b As Integer) As Double
        Dim aChainage, bChainage As Double
        If b < a Then Return 0
        aChainage = CDbl(Excel.dataDetail.Rows(a).Item(Excel_LUV.detailLUV.location))
        bChainage = CDbl(Excel.dataDetail.Rows(b).Item(Excel_LUV.detailLUV.location))
        If a > 0 Then aChainage = (aChainage + Excel.dataDetail.Rows(a - 1).Item(Excel_LUV.detailLUV.location)) / 2
        If b < Excel.numPoints - 1 Then bChainage = (bChainage + Excel.dataDetail.Rows(b + 1).Item(Excel_LUV.detailLUV.location)) / 2
        Return (bChainage - aChainage)

    End Function
    Public Shared Function calcOverlay(ByVal sOverlays() As Double, ByVal tOverlays() As Double, ByVal a As Integer, ByVal b As Integer) As Double
        Dim aChainage, bChainage As Double
        If b < a Then Return 0
        aChainage = CDbl(Excel.dataDetail.Rows(a).Item(Excel_LUV.detailLUV.location))
        bChainage = CDbl(Excel.dataDetail.Rows(b).Item(Excel_LUV.detailLUV.location))
        ' The range's middle chainage picks the construction section, which is read back from
        ' Excel.constSect.
        getConstSect((aChainage + bChainage) / 2)
        If testDigout(sOverlays, tOverlays, Excel.constSect, a, b) = "Overlay" Then
            ' testDigout has copied and sorted a..b into sOverlays, so the 90th percentile comes
            ' from that sorted copy.
            Return MathFunctions.percentile(sOverlays, 90 / 100, a, b)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Needs at least 5 points and a nonzero first point. No three consecutive values among the
    ''' first six may sum to zero, and at least three of them must be positive. For 3, 0, 2, 0, 4, 0
    ''' the triple sums are 5, 2, 6 and 4 and three values are positive, giving True.
    ''' </summary>
    Public Shared Function scan3from6(ByVal tOverlays() As Double, ByVal a As Integer, ByVal b As Integer) As Boolean
        Dim count As Long

        If b - a + 1 < 5 Then Return False
        If tOverlays(a) = 0# Then Return False
        For i = a + 2 To Math.Min(a + 5, b)
            If tOverlays(i - 2) + tOverlays(i - 1) + tOverlays(i) = 0 Then Return False
        Next
        For i = a To Math.Min(a + 5, b)
            If tOverlays(i) > 0 Then count += 1
        Next
        Return count >= 3
    End Function
    ''' <summary>
    ''' getConstExtents supplies the section's point range a..b.
    ''' </summary>
    Public Shared Function testDigout(ByVal sOverlays() As Double, ByVal tOverlays() As Double, ByVal tSect As Integer) As String
        Dim a, b As Integer
        getConstExtents(tSect, a, b)
        Return testDigout(sOverlays, tOverlays, tSect, a, b)
    End Function
    ''' <summary>
    ''' The section is the one holding the first point's chainage.
    ''' </summary>
    Public Shared Function testDigout(ByVal sOverlays() As Double, ByVal tOverlays() As Double, ByVal a As Integer, ByVal b As Integer) As String
        Dim aChainage As Double
        aChainage = CDbl(Excel.dataDetail.Rows(a).Item(Excel_LUV.detailLUV.location))
        getConstSect(aChainage)
        Return testDigout(sOverlays, tOverlays, Excel.constSect, a, b)
    End Function
    Public Shared Function testDigout(ByVal sOverlays() As Double, ByVal tOverlays() As Double, ByVal tSect As Integer, ByVal a As Integer, ByVal b As Integer) As String

        Dim numPts As Integer
        numPts = b - a + 1

        ' An obsolete section returns before its length is updated or sOverlays is touched.
        If Excel.dataConstruction.Rows(tSect - 1).Item(Excel_LUV.constLUV.sectionLockReason) = "Obsolete Points" Then
            Return "Obsolete"
        Else
            ' The length is refreshed from start and end so the short-section test below uses the
            ' current extents.
            Excel.dataConstruction.Rows(tSect - 1).Item(Excel_LUV.constLUV.sectionLength) = Math.Round(Excel.dataConstruction.Rows(tSect - 1).Item(Excel_LUV.constLUV.sectionEnd) - Excel.dataConstruction.Rows(tSect - 1).Item(Excel_LUV.constLUV.sectionStart), 4)
            If b < a Then Return "Zero"
            ' Only a..b of sOverlays is overwritten and sorted. tOverlays keeps point order for
            ' the neighbour checks below.
            For i = a To b
                sOverlays(i) = tOverlays(i)
            Next
            ArrayFunctions.arraySort1D(sOverlays, a, b - a + 1, False)
            If MathFunctions.percentile(sOverlays, 1, a, b) = 0 Then
                Return "Zero"
            Else
                ' A single point, or a section of 0.05 or less, always counts as digouts.
                If (numPts = 1) Or (Excel.dataConstruction.Rows(tSect - 1).Item(Excel_LUV.constLUV.sectionLength) <= 0.05) Then
                    Return "Digouts"

                ElseIf (numPts <= 3) Then
                    ' With two or three points, overlay needs at least two nonzero points: 4, 0, 2
                    ' gives Overlay and 0, 5, 0 gives Digouts.
                    Dim notZero As Integer = 0
                    For i = a To b
                        notZero += If(tOverlays(i) <> 0, 1, 0)
                    Next
                    If notZero <= 1 Then
                        Return "Digouts"
                    Else
                        Return "Overlay"
                    End If
                Else
                    ' With four or more points, overlay is chosen when the 65th percentile is
                    ' positive, or when the 79th is positive and some two neighbouring points are
                    ' both positive; otherwise the result is digouts.
                    Dim result As String = "Digouts"
                    If MathFunctions.percentile(sOverlays, 0.65, a, b) > 0 Then
                        result = "Overlay"
                    ElseIf MathFunctions.percentile(sOverlays, 0.79, a, b) > 0 Then
                        For i = a To b - 1
                            If (tOverlays(i) > 0 And tOverlays(i + 1) > 0) Then
                                result = "Overlay"
                                Exit For
                            End If
                        Next
                    End If
                    Return result
                End If
            End If
        End If
    End Function

End Class
