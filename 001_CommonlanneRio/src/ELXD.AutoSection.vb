' Splits a road's detail points into construction sections held in dataConstruction, then sets
' each section's lifeFWP1 and lifeFWP2 values. autoSection reads per-point overlay values. It
' starts from one whole-length section or prunes the existing breaks. It then adds breaks in a
' fixed order: surfacing changes, points read on either side of the construction year, an optional
' break file, overlay/no-overlay transitions, and the best two- or three-part overlay splits.
' Section loops test numConstruct on every pass, so they use the count as it stands after
' insertSect calls. getConstExtents maps a 1-based section number to the first and last detail
' point indices inside it.
Imports Common.Shared
Imports Common.ImportExport
Imports Common.Controls
Imports Common.DBFunctions
Imports Common.TypeFunctions
Imports Common.StringFunctions
Imports Common.FileFunctions
Imports Common.DateTimeFunctions
Imports Common.XMLFunctions
Imports Common.MathFunctions
Imports Common.Database
Imports Common.DataTableFunctions
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Imports System.Type
Imports Common.Excel
Imports System.Windows
Imports Common.Excel_LUV
Partial Public Class ELXD
    ''' <summary>
    ''' minOV is the smallest overlay difference allowed between neighbouring parts of a split.
    ''' forceUnlock lets locked surfacing and obsolete-point breaks be removed. breakFile names an
    ''' optional comma-separated break list. startSumDet holds each point's overlay value, and
    ''' startSum is a copy of it passed to the insert and overlay helpers.
    ''' </summary>
    Public Shared Sub autoSection(Optional ByVal minTL As Double = 0.1, Optional ByVal maxTL As Double = 1.0, Optional ByVal minTP As Integer = 3, Optional ByVal minOV As Integer = 30, Optional ByVal forceUnlock As Boolean = True, Optional ByVal breakFile As String = "")
        Dim startSum() As Double
        Dim breakArray(,) As String
        Dim i, j As Integer
        Dim newNum, nextStart As Double
        Dim currYear, prevYear, ct() As Integer
        Dim newRow As DataRow
        Dim startPoint, tPt, tPt2 As Integer
        Dim section As Integer
        Dim tryNext, tryNext2 As Boolean
        Dim startSumDet() As Double
        Dim startDiffDet() As Double


        'load initial overlay. (and remaining life) for question
        'these will always be from the continuous summation section
        ReDim startSumDet(0 To numPoints - 1)
        ReDim startSum(0 To numPoints - 1)
        ReDim startDiffDet(0 To numPoints - 1)

        breakArray = Nothing
        ' With fixed overlay options the overlay column is chosen once. Otherwise
        ' getOverlayGraphAtPoint is called for each point before that point's row is read.
        If Not variableOverlayOptions Then
            getOverlayGraph()
            For i = 0 To numPoints - 1
                startSumDet(i) = CDbl(dataDetail.Rows(i).Item(overlayGraph))
                startDiffDet(i) = CDbl(dataDetail.Rows(i).Item(remainingLifeGraph))
            Next
        Else
            For i = 0 To numPoints - 1
                getOverlayGraphAtPoint(i)
                startSumDet(i) = CDbl(dataDetail.Rows(i).Item(overlayGraph))
                startDiffDet(i) = CDbl(dataDetail.Rows(i).Item(remainingLifeGraph))
            Next
        End If

        If Not variableOverlayOptions Then getOverlayGraph()
        'Use entire section by default 
        If numConstruct = 0 Then
            newRow = dataConstruction.NewRow
            newRow.Item(sectionStart) = dataDetail.Rows(0)(detailLUV.location)
            newRow.Item(sectionEnd) = dataDetail.Rows(numPoints - 1)(detailLUV.location)
            newRow.Item(sectionLength) = RoundDown(CDbl(newRow.Item(sectionEnd) - newRow.Item(sectionStart)), 4)
            newRow.Item(sectionLock) = False
            dataConstruction.Rows.InsertAt(newRow, 0)
            numConstruct = 1
        Else
            'delete truncation breaksect and
            For i = numConstruct - 1 To 1 Step -1
                If dataConstruction.Rows(i - 1).Item(sectionLock) = True Then
                    If forceUnlock Then
                        Select Case dataConstruction.Rows(i - 1).Item(sectionLockReason)

                            Case "Change in Surfacing", "Obsolete Points"
                                deleteSect(i)

                            Case "Supplied Section Break File"

                        End Select
                    End If
                Else
                    deleteSect(i)
                End If

            Next
            'round lengths to 4 decimal digits
            For i = 0 To numConstruct - 1
                dataConstruction.Rows(i).Item(sectionLength) = Math.Round(dataConstruction.Rows(i).Item(sectionEnd) - dataConstruction.Rows(i).Item(sectionStart), 4)
            Next
        End If


        'Place changes in surfacing breaks.
        For i = 0 To numSects - 2

            ' A boundary also counts as a surfacing change when both model sections are AC but
            ' exactly one has an AC first layer. tryNext is reset here so the previous pair's
            ' result cannot carry over.
            tryNext = False
            If (dataModel.Rows(i).Item(modelLUV.SurfaceType) = "AC") And (dataModel.Rows(i + 1).Item(modelLUV.SurfaceType) = "AC") Then
                If (dataModel.Rows(i).Item(modelLUV.L1Type) = "AC") And (dataModel.Rows(i + 1).Item(modelLUV.L1Type) <> "AC") Then
                    tryNext = True
                ElseIf (dataModel.Rows(i).Item(modelLUV.L1Type) <> "AC") And (dataModel.Rows(i + 1).Item(modelLUV.L1Type) = "AC") Then
                    tryNext = True
                Else
                    tryNext = False
                End If
            End If

            If (dataModel.Rows(i).Item(modelLUV.SurfaceType) <> dataModel.Rows(i + 1).Item(modelLUV.SurfaceType)) Or tryNext = True Then

                ' Looks for a construction section already ending exactly at this model end. A
                ' completed loop leaves j at numConstruct - 1, which triggers the insert. With one
                ' section the loop body never runs, j is 0, and the break is always inserted.
                For j = 0 To numConstruct - 2
                    If dataModel.Rows(i).Item(modelLUV.ModelEnd) = dataConstruction.Rows(j).Item(sectionEnd) Then
                        Exit For
                    End If
                Next

                If j > numConstruct - 2 Then

                    newNum = CDbl(dataModel.Rows(i).Item(modelLUV.ModelEnd))
                    insertSect(newNum, True, "Change in Surfacing", Nothing, Nothing)

                End If

            End If
        Next

        'prepare for simple3
        ReDim ct(0 To numSects)
        ' ct(k) records a state for 1-based model section k: 0 means no points, -1 only readings
        ' after the construction year, 1 only readings in or before it, 2 both. Index 0 is not
        ' used.
        For i = 0 To numPoints - 1
            currSect = getCurrSect(CDbl(dataDetail.Rows(i).Item(detailLUV.location)), Nothing, False, False)
            currYear = date2Year(dataDetail.Rows(i).Item(detailLUV.reading_date))
            If dataModel.Rows(currSect - 1).Item(modelLUV.ConstructionYear) < currYear Then
                If ct(currSect) = 0 Then
                    ct(currSect) = -1
                ElseIf ct(currSect) = 1 Then
                    ct(currSect) = 2
                End If
            Else
                If ct(currSect) = 0 Then
                    ct(currSect) = 1
                ElseIf ct(currSect) = -1 Then
                    ct(currSect) = 2
                End If
            End If
        Next

        ' A section in state 1 gets a locked break at its model start and end wherever the
        ' neighbouring section's state is 0 or -1, so its points form their own section.
        For i = 1 To numSects
            If ct(i) = 1 Then
                If i > 1 Then
                    If ct(i - 1) < 1 Then
                        nextStart = CDbl(dataModel.Rows(i - 1).Item(modelLUV.ModelStart))
                        insertSect(nextStart, True, "Obsolete Points", Nothing, Nothing)
                    End If
                End If

                If i < numSects Then
                    If ct(i + 1) < 1 Then
                        nextStart = CDbl(dataModel.Rows(i - 1).Item(modelLUV.ModelEnd))
                        insertSect(nextStart, True, "Obsolete Points", Nothing, Nothing)
                    End If
                End If
            ElseIf ct(i) = 2 Then

                ' For mixed sections, walks consecutive points and breaks at getMidPoint(tPt2)
                ' whenever the construction year lies strictly between the two reading years, in
                ' either direction. A reading taken in the construction year itself never triggers
                ' a break.
                Call getStartEnd(dataModel, i, startPoint, tPt)
                j = 0
                prevYear = date2Year(dataDetail.Rows(startPoint).Item(detailLUV.reading_date))
                For tPt2 = startPoint + 1 To tPt
                    currYear = date2Year(dataDetail.Rows(tPt2).Item(detailLUV.reading_date))
                    If dataModel.Rows(i - 1).Item(modelLUV.ConstructionYear) < prevYear And dataModel.Rows(i - 1).Item(modelLUV.ConstructionYear) > currYear Then
                        nextStart = getMidPoint(tPt2, False)
                    ElseIf dataModel.Rows(i - 1).Item(modelLUV.ConstructionYear) > prevYear And dataModel.Rows(i - 1).Item(modelLUV.ConstructionYear) < currYear Then
                        nextStart = getMidPoint(tPt2, False)
                    Else
                        nextStart = 0
                    End If

                    If nextStart > 0 Then
                        j += 1
                        insertSect(nextStart, True, "Obsolete Points", Nothing, Nothing)
                    End If
                    prevYear = currYear
                Next
            End If
        Next


        If breakFile <> "" Then
            If File.Exists(breakFile) Then
                Dim elements As Collection

                elements = filterTextFile(breakFile, dataGeneral.Rows(0)("Road ID"), 0, ",")
                If elements.Count > 0 Then
                    ' The array width comes from the widest line's field count, and the
                    ' Collection is 1-based. Fields are stored as Val results, so non-numeric
                    ' text becomes 0.
                    j = 0
                    For i = 1 To elements.Count
                        If UBound(elements(i)) > j Then j = UBound(elements(i))
                    Next
                    ReDim breakArray(0 To elements.Count - 1, 0 To j)
                    For i = 1 To elements.Count

                        For j = 0 To UBound(elements(i))
                            breakArray(i - 1, j) = Val(elements(i)(j))
                        Next
                    Next

                    QuickSort2a(breakArray, 2, 1, -1, -1)

                    ' Fields 1 and 2 of each row are divided by 1000 and rounded to 4 decimals to
                    ' give two locked break locations, e.g. 12345 becomes 12.345.
                    For i = 0 To UBound(breakArray)
                        newNum = Math.Round(Val(breakArray(i, 1)) / 1000, 4)
                        insertSect(newNum, True, "Supplied Section Break File", Nothing, Nothing)
                        newNum = Math.Round(Val(breakArray(i, 2)) / 1000, 4)
                        insertSect(newNum, True, "Supplied Section Break File", Nothing, Nothing)

                    Next
                End If

            End If
        End If

        'Refine breaks in Rehab.  We do this every time since truncation and obsolvete points can effect resolution.
        For i = 0 To numPoints - 1
            ' startSum starts as a copy of the per-point overlay values.
            startSum(i) = startSumDet(i)
        Next

        ' Each section with at least four points is split at overlay/no-overlay transitions.
        ' testDigout on the first four points sets the starting state, and the loop then
        ' alternates states. After each break, section advances to the section that follows the
        ' new break. The loop ends when a scan finds nothing.
        section = 1
        Do While section <= numConstruct
            getConstExtents(section, startPoint, tPt)

            If (tPt - startPoint + 1) >= 4 Then
                tryNext2 = testDigout(startSum, startSumDet, section, startPoint, startPoint + 3) = "Overlay"
                Do
                    If tryNext2 Then
                        getConstExtents(section, startPoint, tPt)
                        ' i stops at tPt - 2 so that i + 2 stays inside the section.
                        For i = startPoint + 1 To tPt - 2
                            If startSumDet(i) + startSumDet(i + 1) + startSumDet(i + 2) = 0 Then

                                ' For the pattern 0, 0, positive, 0, 0, 0 starting at i - 3, more
                                ' than six points into the section, the break moves back to i - 3
                                ' instead of i.
                                If (i > startPoint + 6) AndAlso (startSumDet(i - 3) = 0 And startSumDet(i - 2) = 0 And startSumDet(i - 1) > 0) Then
                                    nextStart = getMidPoint(i - 3, False)

                                Else
                                    nextStart = getMidPoint(i, False)
                                End If

                                insertSect(nextStart, False, "", startSum, startSumDet)
                                section += 1
                                tryNext2 = False
                                Exit For
                            End If
                        Next
                        If tryNext2 Then Exit Do

                    Else

                        getConstExtents(section, startPoint, tPt)
                        ' i runs to tPt - 1 so that i - 1 and i + 1 stay inside the section. A
                        ' break goes at the first zero followed by two positive values, or where
                        ' scan3from6 matches.
                        For i = startPoint + 1 To tPt - 1
                            'found first no overlay
                            If (startSumDet(i - 1) = 0 And startSumDet(i) > 0 And startSumDet(i + 1) > 0) Or scan3from6(startSumDet, i, tPt) Then
                                nextStart = getMidPoint(i, False)
                                insertSect(nextStart, False, "", startSum, startSumDet)
                                section += 1
                                tryNext2 = True
                                Exit For
                            End If
                        Next
                        If Not tryNext2 Then Exit Do
                    End If
                Loop
            End If
            section += 1
        Loop

        section = 1
        Do While section <= numConstruct


            If dataConstruction.Rows(section - 1).Item(treatmentRehabilitation).ToString() = "Overlay" Then
                Dim breakPoint1, ov1, ov2, ov3, ovlSum, bestOvlSum, sectOverlay, shortestLength, lastEnd As Double

                bestOvlSum = 999
                getConstExtents(section, startPoint, tPt)
                sectOverlay = calcOverlay(startSum, startSumDet, startPoint, tPt)
                shortestLength = calcLength(startPoint, tPt)
                ovlSum = calcTotalOverlay(startSumDet, startPoint, tPt)

                ' Splitting is tried only when the total overlay is below the fraction 1 - 21.5 /
                ' sectOverlay of sectOverlay times the section length. For sectOverlay 43 that
                ' fraction is 0.5, so the total must be under half of 43 × length.
                If ovlSum / (sectOverlay * shortestLength) < 1 - 21.5 / sectOverlay Then
                    bestOvlSum = sectOverlay
                    ' Each split i leaves at least two points in each part. Both parts need
                    ' positive overlay differing by more than minOV. The cost is the
                    ' length-weighted sum, kept only while it is below bestOvlSum, which starts at
                    ' sectOverlay.
                    For i = startPoint + 2 To tPt - 1
                        ov1 = calcOverlay(startSum, startSumDet, startPoint, i - 1)
                        ov2 = calcOverlay(startSum, startSumDet, i, tPt)

                        If (ov1 > 0.0#) And (ov2 > 0.0#) Then
                            If (Math.Abs(ov1 - ov2) > minOV) Then
                                ovlSum = (ov1 * calcLength(startPoint, i - 1) + ov2 * calcLength(i, tPt))
                                If ovlSum < bestOvlSum Then
                                    bestOvlSum = ovlSum
                                    breakPoint1 = getMidPoint(i, False)
                                End If

                            End If
                        End If
                    Next

                    ' The three-part search compares only against sectOverlay, not the best
                    ' two-part result. Any three-part hit replaces breakPoint1, and lastEnd
                    ' stays 0 when none is found, in which case the two-part result stands.
                    lastEnd = 0.0#
                    Dim twoPartSum As Double = bestOvlSum
                    bestOvlSum = sectOverlay

                    ' j starts at i + 2 and stops at tPt - 1, so each of the three parts holds at
                    ' least two points.
                    For i = startPoint + 2 To tPt - 3

                        For j = i + 2 To tPt - 1

                            ov1 = calcOverlay(startSum, startSumDet, startPoint, i - 1)
                            ov2 = calcOverlay(startSum, startSumDet, i, j - 1)
                            ov3 = calcOverlay(startSum, startSumDet, j, tPt)

                            If (ov1 > 0.0#) And (ov2 > 0.0#) And (ov3 > 0.0#) Then
                                If (Math.Abs(ov1 - ov2) > minOV) And (Math.Abs(ov2 - ov3) > minOV) Then

                                    ovlSum = CDbl((ov1 * calcLength(startPoint, i - 1) + ov2 * calcLength(i, j - 1)) + ov3 * calcLength(j, tPt))
                                    If ovlSum < bestOvlSum Then
                                        bestOvlSum = ovlSum
                                        breakPoint1 = getMidPoint(i, False)
                                        lastEnd = getMidPoint(j, False)
                                    End If
                                End If
                            End If
                        Next
                    Next

                    If lastEnd = 0.0# Then bestOvlSum = twoPartSum

                    ' The first break goes at breakPoint1 and, for a three-part result, the second
                    ' at lastEnd, which always lies after it. Both breaks are unlocked.
                    If bestOvlSum < sectOverlay Then
                        Call insertSect(breakPoint1, False, "", startSum, startSumDet)
                        If lastEnd > 0 Then Call insertSect(lastEnd, False, "", startSum, startSumDet)
                    End If
                End If

            End If
            section += 1
        Loop

        ' Every section first gets 199 in both lifeFWP values, and the break file may replace them
        ' below.
        For i = 0 To numConstruct - 1
            dataConstruction.Rows(i).Item(lifeFWP1) = 199  'replicate old version
            dataConstruction.Rows(i).Item(lifeFWP2) = 199

        Next

        ' Only a break file with at least four columns sets lives. Break rows and sections are
        ' walked forward together. j is not reset between sections, and Exit For leaves j on the
        ' current row, so the next section can match the same row.
        If Not IsNothing(breakArray) Then
            j = 0
            If UBound(breakArray, 2) > 2 Then  'Initial breaks
                For i = 0 To numConstruct - 1
                    For j = j To UBound(breakArray, 1)
                        ' A section matches when it starts at or after the row's start and ends
                        ' before the row's end plus one, both divided by 1000. For example, a row
                        ' from 12000 to 12500 accepts sections inside 12.000 to below 12.501.
                        If (dataConstruction.Rows(i).Item(sectionStart) >= Math.Round(Val(breakArray(j, 1)) / 1000, 4)) And
                    (dataConstruction.Rows(i).Item(sectionEnd) < Math.Round((Val(breakArray(j, 2) + 1)) / 1000, 4)) Then
                            ' A zero year keeps 199; otherwise the stored value is that year minus
                            ' the current year. Column 4, if present, sets lifeFWP2 the same way.
                            dataConstruction.Rows(i).Item(lifeFWP1) = IIf(breakArray(j, 3) = 0, 199, Val(breakArray(j, 3)) - Year(Now))
                            If UBound(breakArray, 2) > 3 Then _
                            dataConstruction.Rows(i).Item(lifeFWP2) = IIf(breakArray(j, 4) = 0, 199, Val(breakArray(j, 4)) - Year(Now))
                            Exit For
                        End If
                        ' A section ending before the row's start plus one lies wholly before this
                        ' row. Scanning therefore stops, and the next section resumes from the
                        ' same row.
                        If dataConstruction.Rows(i).Item(sectionEnd) < Math.Round((Val(breakArray(j, 1) + 1)) / 1000, 4) Then
                            Exit For
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans points in location order and expects ascending locations. startPt ends one past the
    ''' last point before the section start, and endPt is the last point at or before the section
    ''' end. For example, locations 0.0, 0.1, 0.2, 0.3 and section 0.15 to 0.3 give startPt 2 and
    ''' endPt 3. If no point falls inside, endPt stays 0.
    ''' </summary>
    Public Shared Sub getConstExtents(ByVal tSect As Short, ByRef startPt As Short, ByRef endPt As Short)
        Dim i As Integer
        Dim location As Double

        startPt = 0
        endPt = 0
        For i = 0 To numPoints - 1
            location = CDbl(dataDetail.Rows(i).Item(detailLUV.location))
            If location < dataConstruction.Rows(tSect - 1).Item(sectionStart) Then
                startPt = CShort(i + 1)
            ElseIf location <= dataConstruction.Rows(tSect - 1).Item(sectionEnd) Then
                endPt = CShort(i)
            Else
                Exit For
            End If
        Next
        ' With variable overlay options, the overlay choice is refreshed for the section's first
        ' point, as the loading step does for every point.
        If variableOverlayOptions Then getOverlayGraphAtPoint(startPt)
    End Sub
End Class
