Partial Public Class ELXD

    Public Shared Sub calcAssumedE1s()

        Dim tempCor As Double, E1 As Double
        Dim zH2 As Short, aH1 As Short
        Dim eSurface As Double, E1Under As Double, E2 As Double

        'find which temperature to use
        tempCor = dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.tempAsphalt)
        ' A zero reading counts as missing, so the fallback order is asphalt, then surface, then
        ' the general temperature.
        If tempCor = 0 Then tempCor = dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.tempSurface)
        If tempCor = 0 Then tempCor = dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.temperature)

        'calculate and store top two layers
        E1 = dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.E1)


        If (dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.SurfaceThickness) > 0) _
            And (dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.SurfaceThickness) < _
            dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.L1Thickness)) _
            And (E1 > 0) Then

            aH1 = Val(dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.SurfaceThickness))
            zH2 = Val(dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.L1Thickness))

            If dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.SurfaceType) = "AC" Then
                eSurface = _
                   temperatureAdjustModulus(winPAVEConstants.modulusAC, 25, tempCor) _
                * dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.ACDamageFactor)
            ElseIf dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.SurfaceType) = "OG" Then
                eSurface = _
                  temperatureAdjustModulus(winPAVEConstants.modulusOGPA, 25, tempCor) _
                  * dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.ACDamageFactor)

                Dim yr As Short, newEst As Double
                newEst = ELPRO_Aust.AustFig612(dataGeneral.Rows(0).Item("WMAPT"))
                ' The age decline only ever lowers the OG modulus toward newEst. It never raises
                ' it.
                If eSurface > newEst Then
                    yr = Year(Now) - dataModel.Rows((currSect - 1)).Item(Excel_LUV.modelLUV.ConstructionYear) 'number of years after 
                    'construction of pavement
                    If yr < 7 Then   'period of negotiable seal coat decline
                        ' The decline is linear over 7 years. At yr = 3.5 the modulus sits halfway
                        ' between its temperature-adjusted value and newEst.
                        eSurface = eSurface - ((yr / 7) * (eSurface - newEst))
                    Else 'seal coat has become negligible
                        eSurface = newEst
                    End If
                End If


            Else 'Unpaved
                eSurface = winPAVEConstants.modulusM4
            End If

            ' The surface and the layer under it are split so that their combined stiffness still
            ' matches E1. If eSurface equals E1, E1Under comes out as E1.
            E1Under = E1 * ((zH2 - aH1 * (eSurface / E1) ^ (1 / 3)) / (zH2 - aH1)) ^ 3

            'modify equation to allow for highly cemented M4/M5 material at depth
            Dim Eest As Double
            Eest = modularRatio(dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.E2), zH2, dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.h2), 1)

            E2 = Math.Min(Eest, winPAVEConstants.modulusM4)

            If E1Under < E2 Then
                E1Under = E2
                eSurface = ((-((E1Under / E1) ^ (1 / 3) * (zH2 - aH1) - zH2) / aH1) ^ 3) * E1
            End If

        Else
            eSurface = E1
            E1Under = E1
        End If

        'make sure value isn't outside constraints of real life
        dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.E1Surface) = Math.Round(Math.Min(Math.Max(eSurface, 1), 1000000), 1)
        dataDetail.Rows(currRec).Item(Excel_LUV.detailLUV.E1UnderSurface) = Math.Round(Math.Min(Math.Max(E1Under, 1), 1000000), 1)


    End Sub


    Public Shared Sub getSpacings()

        deflSpac = Nothing
        ' Index 0 holds the geophone count and index 1 is fixed at zero. The eight header
        ' displacements fill indices 2 to 9.
        ReDim deflSpac(9)
        deflSpac(0) = dataGeneral.Rows(0).Item("Geophone Count")
        deflSpac(1) = 0
        deflSpac(2) = dataHeader.Rows(0).Item("sensor_disp1")
        deflSpac(3) = dataHeader.Rows(0).Item("sensor_disp2")
        deflSpac(4) = dataHeader.Rows(0).Item("sensor_disp3")
        deflSpac(5) = dataHeader.Rows(0).Item("sensor_disp4")
        deflSpac(6) = dataHeader.Rows(0).Item("sensor_disp5")
        deflSpac(7) = dataHeader.Rows(0).Item("sensor_disp6")
        deflSpac(8) = dataHeader.Rows(0).Item("sensor_disp7")
        deflSpac(9) = dataHeader.Rows(0).Item("sensor_disp8")

    End Sub

    ' calculate start and end points of each construction 
    Public Shared Sub getStartEnd(ByRef tDataTable As DataTable, ByRef tSection As Short, ByRef tStart As Short, ByRef tEnd As Short)

        Dim pointLoc As Double, tempHold As Double, tLoc As Double, j As Integer
        tStart = -1
        tEnd = -1

        tempHold = Math.Round(tDataTable.Rows(tSection - 1).Item(0), 4)
        tLoc = Math.Round(tDataTable.Rows(tSection - 1).Item(1), 4)

        'find start and end points that are the closest to the start and 
        'end points in the construction table
        For j = 0 To numPoints - 1
            pointLoc = dataDetail.Rows(j).Item(Excel_LUV.detailLUV.location)
            ' The range is half-open, start <= loc < end. The end location is accepted only for
            ' the last point. If nothing matches, both indices stay -1.
            If (pointLoc >= tempHold And _
                pointLoc < tLoc) Or _
                (pointLoc = tLoc And j = numPoints - 1) Then

                If tStart = -1 Then tStart = j
                tEnd = j
            End If


        Next j

    End Sub

    Public Shared Sub getConstSect(ByRef currStat As Object)
        constSect = 0
        Dim ii As Integer

        'sets return value to current constuction
        For ii = 1 To dataConstruction.Rows.Count - 1
            ' Both bounds are inclusive, so a point on a boundary goes to the earlier section.
            ' constSect is 1-based.
            If CDec(dataConstruction.Rows(ii - 1).Item(Excel_LUV.constLUV.sectionStart)) <= CDec(currStat) And CDec(dataConstruction.Rows(ii).Item(Excel_LUV.constLUV.sectionStart)) >= CDec(currStat) Then 'check if currDetSect changes section
                constSect = ii
                Exit For
            End If
        Next ii

        'If point is not in any section checks for next section starting 
        'after specified point in construction
        'edits section end chainage if necessary
        If CDec(currStat) > CDec(dataGeneral.Rows(0).Item("End Chainage (m)")) Then

            Dim userResp As String
            userResp = "A point was found outside of the defined range." & vbNewLine
            userResp = userResp & "Point is: " & currStat & ". Automatically adjust?"

            If MsgBox(userResp, vbYesNo) = MsgBoxResult.Yes Then
                dataGeneral.Rows(0).Item("End Chainage (m)") = currStat
            End If

        End If

        'change current construction to last one if it has not been changed already
        If ii = dataConstruction.Rows.Count And CDec(currStat) <= CDec(dataGeneral.Rows(0).Item("End Chainage (m)")) Then

            constSect = dataConstruction.Rows.Count

        End If

    End Sub

    Public Shared Function getCurrRec(ByRef currStat As Double) As Integer

        Dim index As Integer, difference As Double, min As Double
        getCurrRec = 0 'current record

        'find what record is closest based on point chainages
        min = Math.Abs(Math.Round(CDec(dataDetail.Rows(0).Item(Excel_LUV.detailLUV.location)) - CDec(currStat), 5))
        For index = 1 To numPoints - 1
            difference = Math.Abs(Math.Round(CDec(dataDetail.Rows(index).Item(Excel_LUV.detailLUV.location)) - CDec(currStat), 5))
            ' The strict comparison keeps the earliest record on ties. Rounding to 5 decimals
            ' turns tiny floating differences into ties.
            If difference < min Then
                min = difference
                getCurrRec = index
            End If
        Next

    End Function


End Class
