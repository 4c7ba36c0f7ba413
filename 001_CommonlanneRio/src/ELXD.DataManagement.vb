' Maintains the shared tables behind a road model: dataDetail holds measured points ordered by
' location, dataModel and dataConstruction hold consecutive start/end sections, and the first row
' of dataGeneral keeps the summary values. Construction sections are split by insertSect and
' merged by deleteSect, and both keep numConstruct and the "Construction" summary entry equal to
' the row count. checkModels pulls the start and end chainages of every table onto the first and
' last detail points, and checkLockedSections adds construction boundaries at locked model ends.
' The remaining functions read point data by chainage or section, and the PSR functions turn IRI
' into a score from 0 to 5.
Imports System.Math

Partial Public Class ELXD

#Region "Data-Construction Management"

    ''' <summary>
    ''' Merges section i-1 into section i: row i takes the start of row i-1 and row i-1 is removed.
    ''' i must be at least 1. For example, rows 0–200 and 200–500 with i = 1 leave a single 0–500
    ''' row.
    ''' </summary>
    Public Shared Sub deleteSect(ByRef i As Object)
        dataConstruction.Rows(i).Item(constLUV.sectionStart) = dataConstruction.Rows(i - 1).Item(constLUV.sectionStart)
        dataConstruction.Rows(i).Item(constLUV.sectionLength) = RoundDown(dataConstruction.Rows(i).Item(constLUV.sectionEnd) -
            dataConstruction.Rows(i).Item(constLUV.sectionStart), 4)
        dataConstruction.Rows.RemoveAt(i - 1)
        numConstruct -= 1
        dataGeneral.Rows(0).Item("Construction") = numConstruct
    End Sub

    ''' <summary>
    ''' A tCh of -1 means the shared currStat is used. sOverlays and tOverlays only take effect when
    ''' both are given.
    ''' </summary>
    Public Shared Sub insertSect(Optional ByRef tCh As Double = -1,
                                 Optional ByVal sectionLock As Boolean = False,
                                 Optional ByVal sectionLockReason As String = "",
                                 Optional ByVal sOverlays() As Double = Nothing,
                                 Optional ByVal tOverlays() As Double = Nothing)
        If tCh = -1 Then tCh = currStat
        ' With no construction sections, one section spanning the first to the last detail point
        ' is created first, so there is always a section to split.
        If numConstruct = 0 Then
            Dim r As DataRow = dataConstruction.NewRow
            r(constLUV.sectionStart) = dataDetail.Rows(0).Item(detailLUV.location)
            r(constLUV.sectionEnd) = dataDetail.Rows(numPoints - 1).Item(detailLUV.location)
            r(constLUV.sectionLength) = RoundDown(r(constLUV.sectionEnd) - r(constLUV.sectionStart), 4)
            r(constLUV.sectionLock) = False
            dataConstruction.Rows.InsertAt(r, 0)
            numConstruct = 1
        End If

        Dim j As Integer
        Dim r1 As DataRow
        ' A section already starting at tCh means the boundary exists, so nothing is added.
        For j = 0 To numConstruct - 1
            If dataConstruction.Rows(j).Item(constLUV.sectionStart) = tCh Then Exit Sub
        Next

        j = 0
        ' The scan has no upper bound, so tCh must not lie beyond the last detail location.
        Do While dataDetail.Rows(j).Item(detailLUV.location) < tCh
            j += 1
        Loop
        ' A split that falls exactly on a data point is moved 0.001 past it, or 0.001 before it at
        ' the last point, but only if the neighbouring point is further away than that. For
        ' example, points at 100 and 100.5 with tCh = 100 split at 100.001.
        If dataDetail.Rows(j).Item(detailLUV.location) = tCh Then
            If j < numPoints - 1 Then
                If dataDetail.Rows(j + 1).Item(detailLUV.location) > tCh + 0.001 Then
                    tCh += 0.001
                End If
            ElseIf j > 1 Then
                If dataDetail.Rows(j - 1).Item(detailLUV.location) < tCh - 0.001 Then
                    tCh -= 0.001
                End If
            Else

            End If
        End If

        ' The lines below use constSect as the 1-based number of the section being split.
        getConstSect(tCh)

        ' The new row covers the first part of the old section, from its start up to tCh. It is
        ' inserted in front of the old row, which moves to index constSect and keeps the remaining
        ' part. For example, 0–500 split at 200 becomes 0–200 and 200–500.
        r1 = dataConstruction.NewRow
        r1.Item(constLUV.sectionStart) = dataConstruction.Rows(constSect - 1).Item(constLUV.sectionStart)
        r1.Item(constLUV.sectionEnd) = tCh
        r1.Item(constLUV.sectionLength) = RoundDown(r1.Item(constLUV.sectionEnd) - r1.Item(constLUV.sectionStart), 4)

        r1.Item(constLUV.sectionLock) = sectionLock
        r1.Item(constLUV.sectionLockReason) = sectionLockReason
        dataConstruction.Rows.InsertAt(r1, constSect - 1)

        dataConstruction.Rows(constSect).Item(constLUV.sectionStart) = tCh
        dataConstruction.Rows(constSect).Item(constLUV.sectionLength) = Round(dataConstruction.Rows(constSect).Item(constLUV.sectionEnd) -
            dataConstruction.Rows(constSect).Item(constLUV.sectionStart), 4)

        numConstruct += 1
        dataGeneral.Rows(0).Item("Construction") = numConstruct

        ' Each section's treatment is recomputed from its 1-based number, because the numbering
        ' after the split point has moved on by one.
        If Not IsNothing(sOverlays) And Not IsNothing(tOverlays) Then
            For j = 0 To numConstruct - 1
                dataConstruction.Rows(j).Item(constLUV.treatmentRehabilitation) = testDigout(sOverlays, tOverlays, j + 1)
            Next
        End If
    End Sub

#End Region


    Public Shared Sub checkModels()
        Dim sectStart(4) As Double
        Dim sectEnd2(4) As Double
        ' The detail points are the reference. If the summary row, the first model section and the
        ' first construction section do not all share the first point's location, they are set to
        ' it.
        If numPoints > 0 And numSects > 0 Then
            Dim currModel As Double = dataGeneral.Rows(0).Item("Model")
            Dim currConstruct As Double = dataGeneral.Rows(0).Item("Construction")

            sectStart(1) = dataGeneral.Rows(0).Item("Start Chainage (m)")
            sectStart(2) = dataDetail.Rows(0).Item(detailLUV.location)
            sectStart(3) = dataModel.Rows(0).Item(modelLUV.ModelStart)
            If currConstruct > 0 Then
                sectStart(4) = dataConstruction.Rows(0).Item(constLUV.sectionStart)
            Else
                sectStart(4) = sectStart(1)
            End If
            If Not (sectStart(1) = sectStart(2)) Or
                        Not (sectStart(2) = sectStart(3)) Or
                        Not (sectStart(3) = sectStart(4)) Then
                dataGeneral.Rows(0).Item("Start Chainage (m)") = sectStart(2)
                dataModel.Rows(0).Item(modelLUV.ModelStart) = sectStart(2)
                If currConstruct > 0 Then dataConstruction.Rows(0).Item(constLUV.sectionStart) = sectStart(2)
            End If

            sectEnd2(1) = dataGeneral.Rows(0).Item("End Chainage (m)")
            sectEnd2(2) = dataDetail.Rows(numPoints - 1).Item(detailLUV.location)
            ' The summary "Model" value is used as the model row count to find the last model
            ' section. With no model or construction rows, the summary value stands in for that
            ' table, so it does not count as a mismatch.
            If currModel > 0 Then
                sectEnd2(3) = dataModel.Rows(currModel - 1).Item(modelLUV.ModelEnd)
            Else
                sectEnd2(3) = sectEnd2(1)
            End If
            If currConstruct > 0 Then
                sectEnd2(4) = dataConstruction.Rows(currConstruct - 1).Item(constLUV.sectionEnd)
            Else
                sectEnd2(4) = sectEnd2(1)
            End If
            If Not (sectEnd2(1) = sectEnd2(2)) Or
                        Not (sectEnd2(2) = sectEnd2(3)) Or
                        Not (sectEnd2(3) = sectEnd2(4)) Then
                ' A last detail location of 0 is treated as unset, so the existing summary end is
                ' kept and copied to the other tables instead.
                If sectEnd2(2) = 0 Then sectEnd2(2) = sectEnd2(1)
                dataGeneral.Rows(0).Item("End Chainage (m)") = sectEnd2(2)
                If currModel > 0 Then dataModel.Rows(currModel - 1).Item(modelLUV.ModelEnd) = sectEnd2(2)
                If currConstruct > 0 Then dataConstruction.Rows(currConstruct - 1).Item(constLUV.sectionEnd) = sectEnd2(2)
            End If
        End If

        ' checkData runs even when there are no points or sections to align.
        checkData(True, True, False)
    End Sub

    Public Shared Function getIRI(ByRef currStat As Double) As Double
        Dim i As Integer
        Dim tIRI As Double
        Dim x(1), y(1) As Double

        ' Finds the first point at or beyond currStat and interpolates IRI between that point and
        ' the one before it. If currStat is past the last point, tIRI stays 0.
        For i = 1 To numPoints - 1
            If currStat <= dataDetail.Rows(i).Item(detailLUV.location) Then Exit For
        Next
        If i <= numPoints - 1 Then
            x(0) = dataDetail.Rows(i - 1).Item(detailLUV.location)
            x(1) = dataDetail.Rows(i).Item(detailLUV.location)
            y(0) = dataDetail.Rows(i - 1).Item(detailLUV.IRI)
            y(1) = dataDetail.Rows(i).Item(detailLUV.IRI)
            tIRI = Interp(currStat, x, y)
        End If

        ' A zero or missing IRI falls back to the model section's CurrentIRI. If that is also 0,
        ' it is set to 3.79 in dataModel, and that change persists. The shared currSect is updated
        ' as a side effect.
        If tIRI = 0 Then
            currSect = getCurrSect(currStat, Nothing, False, False)
            If dataModel.Rows(currSect - 1).Item(modelLUV.CurrentIRI) = 0 Then _
                dataModel.Rows(currSect - 1).Item(modelLUV.CurrentIRI) = 3.79
            tIRI = dataModel.Rows(currSect - 1).Item(modelLUV.CurrentIRI)
        End If
        tIRI = Round(tIRI, 2)

        Return tIRI
    End Function

    Public Shared Function getRange(ByRef tSection As Integer, ByRef tVariable As Integer, Optional ByRef returnFirstOnly As Boolean = False,
                                    Optional ByRef tFactor As Double = 1) As String
        Dim tempMin, tempMax As Double
        Dim firstVal As Boolean = True
        ' Rows must be ordered by sectionModel, because the scan stops at the first higher
        ' section. If no row matches, both bounds stay 0 and the result is "'0".
        For i As Integer = 0 To numPoints - 1
            If dataDetail.Rows(i).Item(detailLUV.sectionModel) = tSection Then
                If returnFirstOnly Then Return dataDetail.Rows(i).Item(tVariable) * tFactor
                If firstVal Then
                    tempMin = dataDetail.Rows(i).Item(tVariable) * tFactor
                    tempMax = dataDetail.Rows(i).Item(tVariable) * tFactor
                    firstVal = False
                Else
                    tempMin = Math.Min(tempMin, dataDetail.Rows(i).Item(tVariable) * tFactor)
                    tempMax = Math.Max(tempMax, dataDetail.Rows(i).Item(tVariable) * tFactor)
                End If

            ElseIf dataDetail.Rows(i).Item(detailLUV.sectionModel) > tSection Then
                Exit For
            End If
        Next
        ' Returns an apostrophe followed by the value, or by "min-max". For example, IRI values
        ' 2.1 and 3.4 give "'2.1-3.4".
        If tempMin = tempMax Then Return "'" & tempMin
        Return "'" & tempMin & "-" & tempMax
    End Function

    Public Shared Function getTableData(ByRef tMode As Short, ByRef tStat As Double, ByRef tCol As Integer) As Object
        Select Case tMode
            Case 1 'Model
                currSect = getCurrSect(tStat, Nothing, False, False)
                Return dataModel.Rows(currSect - 1).Item(tCol)
            Case 2 'Construction
                Dim currConstruct As Short = Nothing
                Dim i As Integer
                For i = 1 To numConstruct
                    ' Decimal comparison avoids binary rounding noise at exact boundaries. Where
                    ' two sections share a boundary chainage, the earlier section matches, because
                    ' the loop exits at the first hit.
                    If CDec(dataConstruction.Rows(i - 1).Item(constLUV.sectionStart)) <= CDec(tStat) And
                            CDec(dataConstruction.Rows(i - 1).Item(constLUV.sectionEnd)) >= CDec(tStat) Then
                        currConstruct = i
                        Exit For
                    End If
                Next

                ' If nothing matches, the loop leaves i at numConstruct + 1, and the function
                ' returns Nothing.
                If i <= numConstruct Then
                    Return dataConstruction.Rows(currConstruct - 1).Item(tCol)
                Else
                    Return Nothing
                End If

            Case Else
                Return Nothing
        End Select
    End Function

    Public Shared Sub checkLockedSections()
        Dim lockedChainage As Double
        Dim lockConst As Boolean
        Dim i, j As Integer
        Dim addLock As Boolean

        ' The last model section is skipped, so its end never gets a locked boundary. An empty or
        ' null LockConst counts as unlocked.
        For i = 0 To numSects - 2
            If IsDBNull(dataModel.Rows(i).Item(modelLUV.LockConst)) Then
                lockConst = False
            ElseIf dataModel.Rows(i).Item(modelLUV.LockConst) = "" Then
                lockConst = False
            Else
                lockConst = dataModel.Rows(i).Item(modelLUV.LockConst)
            End If

            If lockConst Then
                If numConstruct = 0 Then
                    dataConstruction.Rows.Add(dataConstruction.NewRow)
                    dataConstruction.Rows(0).Item(constLUV.sectionStart) = dataGeneral.Rows(0).Item("Start Chainage (m)")
                    dataConstruction.Rows(0).Item(constLUV.sectionEnd) = dataGeneral.Rows(0).Item("End Chainage (m)")
                    numConstruct += 1
                End If

                ' A locked model section's end chainage must also be a construction boundary. The
                ' loop looks for the first construction section starting at or after that
                ' chainage, and only an exact start match means the boundary already exists.
                lockedChainage = dataModel.Rows(i).Item(modelLUV.ModelEnd)
                For j = 0 To numConstruct - 1
                    If lockedChainage <= dataConstruction.Rows(j).Item(constLUV.sectionStart) Then Exit For
                Next

                If j < numConstruct Then
                    If lockedChainage = dataConstruction.Rows(j).Item(constLUV.sectionStart) Then
                        addLock = False
                    Else
                        addLock = True
                    End If
                Else
                    addLock = True
                End If

                If addLock Then
                    ' The section holding the locked chainage is split there.
                    insertSect(lockedChainage)
                End If
            End If
        Next
    End Sub

    Public Shared Function getCriticalLayer(ByRef tVariable As Short,
                                            Optional ByRef tStart As Integer = 0,
                                            Optional ByRef tEnd As Integer = -1) As Integer
        Dim j As Integer
        Dim currLayer As Double
        Dim maxLayer(5) As Object

        If tEnd = -1 Then tEnd = numPoints - 1

        ' Counts how often each layer value from 0 to 5 occurs in the column. Any other value
        ' would fall outside maxLayer.
        For j = tStart To tEnd
            currLayer = dataDetail.Rows(j).Item(tVariable)
            maxLayer(currLayer) += 1
        Next j

        currLayer = 0
        ' Returns the highest layer that occurs at least once, not the most frequent one. For
        ' example, values 1,1,1,3 give 3, and all zeros give 0.
        For j = 5 To 1 Step -1
            If maxLayer(j) > currLayer Then
                currLayer = maxLayer(j)
                Return j
            End If
        Next
        Return 0
    End Function

    Public Shared Function calcDeviation(ByRef tVariable As Short, Optional ByRef tStart As Integer = 0, Optional ByRef tEnd As Integer = -1, Optional ByRef tData As Object(,) = Nothing) As Object
        Dim x(1), y(1) As Double
        Dim tempVal, interpVal As Double
        Dim i As Integer
        Dim power As Integer = 2

        ' tData is ByRef, so a caller that passes an empty variable gets the built array back and
        ' can reuse it.
        If IsNothing(tData) Then tData = dataTable2Array(dataDetail)

        If tEnd = -1 Then tEnd = numPoints - 1

        If tEnd - tStart > 1 Then
            ' Each interior point is compared with the straight line between its two neighbours.
            ' The ratio is taken the larger way round, so it is at least 1, and the function
            ' returns the root mean square of these ratios. For example, values 2,4,2 at equal
            ' spacing give an interpolated 2, a ratio of 2, and a result of 2.0. Points lying on a
            ' straight line give 1.
            For i = tStart + 1 To tEnd - 1
                x(0) = tData(i - 1, detailLUV.location)
                y(0) = tData(i - 1, tVariable)
                x(1) = tData(i + 1, detailLUV.location)
                y(1) = tData(i + 1, tVariable)
                interpVal = Interp(CDbl(tData(i, detailLUV.location)), x, y)
                tempVal += (Max(interpVal / tData(i, tVariable), tData(i, tVariable) / interpVal)) ^ power
            Next
            Return Round((tempVal / (tEnd - tStart - 1)) ^ (1 / power), 3)
        Else
            ' Fewer than three points leave no interior point to test, so the result is 0.
            If tEnd = tStart Then Return 0
            Return 0
        End If

    End Function

#Region "PSR Management"

    Public Shared Function calcPSR(ByRef tIRI As Double, Optional ByRef tRD As Double = -1) As Double
        Dim r0, tPSR As Double
        ' Decays from 5 at IRI 0. For example, IRI 2 gives 5·e^-0.52 ≈ 2.973.
        r0 = 5 * Math.Exp(-0.26 * tIRI)
        tPSR = Round(r0, 3)

        If tRD = -1 Then
            Return tPSR
        Else
            ' The tRD penalty is zero at tRD = 14 and negative below it, so it raises the score
            ' there. Only this branch clamps the result to 0–5, and it rounds the unrounded r0
            ' minus the penalty.
            Dim penalty As Double = 0.0021390042780085558 * (tRD ^ 2 - 14 ^ 2)
            Return Min(Max(Round(r0 - penalty, 3), 0), 5)
        End If

    End Function

    ''' <summary>
    ''' A value of -1 for startRD or endRD means that end is scored without the tRD term.
    ''' </summary>
    Public Shared Function calcDPSR(ByRef startIRI As Double, ByRef endIRI As Double, Optional ByRef startRD As Integer = -1,
                                    Optional ByRef endRD As Integer = -1) As Double
        Dim tempStartPSR As Double
        If startRD <> -1 Then
            tempStartPSR = calcPSR(startIRI, startRD)
        Else
            tempStartPSR = calcPSR(startIRI)
        End If

        Dim tempEndPSR As Double
        If endRD <> -1 Then
            tempEndPSR = calcPSR(endIRI, endRD)
        Else
            tempEndPSR = calcPSR(endIRI)
        End If

        ' Returns the score drop, with any improvement reported as 0. For example, IRI 2 to 3
        ' gives 2.973 − 2.292 = 0.681.
        Return Max(Round(tempStartPSR - tempEndPSR, 3), 0)
    End Function

#End Region

End Class
