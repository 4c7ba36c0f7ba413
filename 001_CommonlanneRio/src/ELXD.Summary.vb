' Summarises each construction, a chainage span of the road, into one row of dataConstruction,
' using the per-test rows in dataDetail and dataDev and the model sections in dataModel. For each
' construction the code finds a worst-case test row and copies that row's results and several
' percentiles into the summary. It then scores drainage and heavy-vehicle damage, sets a
' rehabilitation priority, works out what share of the length needs work, and picks a costed
' treatment. The road must be at stage 2 or higher. When it finishes, the stage is set to 3 and
' the tables are saved. The shared field currSect holds the model section that supplies road
' attributes.
Imports System.Data.OleDb
Imports Ookii.Dialogs.Wpf
Partial Public Class ELXD
    ''' <summary>
    ''' Summarises each construction and assigns its rehabilitation priority and treatment
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ELXD(Optional ByRef displayErrors As Boolean = False)
        Dim rutting As Double
        ' Eleven rows, 0 to 10, are filled for each construction. Column 1 holds remaining MESA,
        ' column 2 a distress label and column 3 remaining life.
        Dim cystCodes(15, 3)
        Dim layerNum As Long
        Dim TSD As Double
        Dim IRI As Double
        Dim i As Long
        Dim j As Long
        Dim tempCrit As Long
        Dim deformation As Double
        ' Stays True when the tests needing an overlay are scattered enough that only their share
        ' of the length is treated. It is cleared when the 65th percentile overlay is non-zero, or
        ' when two adjacent tests both need one.
        Dim XL As Boolean
        Dim tempDetail As Double
        Dim currFile As Integer
        Dim overlayFlex As Double
        Dim overlayFlex2 As Double
        Dim overlayBB As Double
        ' Row index of the worst-case test. The code reads it back after the first calcPercentile
        ' call, and the fallback search below can set it instead. Every single-row value in the
        ' summary is read from this row of dataDetail and dataDev.
        Dim pct As Long
        Dim remainingLife As Double
        Dim rehabPriority As Double
        Dim CMP As Double
        Dim RCN As Long
        Dim isMetro As Boolean
        Dim tempDecimal As Double
        Dim tempDeform As Double
        Dim overlay As Double
        Dim tempHold As Double
        Dim tempStart As Double
        Dim digoutCount As Integer

        ' Stage records how far the road has been processed. This routine needs stage 2 and leaves
        ' stage 3 at the end.
        If dataGeneral.Rows(0).Item("Stage") < 2 Then
            'check that data is ready to be processed
            MsgBox(dataGeneral.Rows(0).Item("Road Name") + " needs to be run through ELPRO.")
            dlgError = True
            Exit Sub
        End If

        ' The shared checks run before anything is summarised, so each construction below is
        ' processed from the data as they leave it.
        checkData(True, True, False)
        checkLockedSections()

        ' numConstruct is shared state. When it is zero it is reloaded from the stored
        ' construction count. When that count is also zero, the whole road becomes a single
        ' construction, so the loop below always has at least one row.
        If numConstruct = 0 Then
            numConstruct = dataGeneral.Rows(0).Item("Construction")
            If numConstruct = 0 Then
                'create a construction row for the whole road
                numConstruct = 1
                ' The default construction runs from the road's start chainage to its end
                ' chainage. Its length and width are filled in by the loop like any other
                ' construction.
                Dim xx As DataRow
                xx = dataConstruction.NewRow
                dataGeneral.Rows(0).Item("Construction") = 1

                xx.Item(constLUV.sectionStart) = CDbl(dataGeneral.Rows(0).Item("Start Chainage (m)"))
                xx.Item(constLUV.sectionEnd) = CDbl(dataGeneral.Rows(0).Item("End Chainage (m)"))
                dataConstruction.Rows.Add(xx)
            End If
        End If

        Dim overlayRehab As Boolean = False

        ' overlayGraph is reset before getOverlayGraph runs, so a value from a previous run is not
        ' carried into this one.
        overlayGraph = 0
        getOverlayGraph()

        ' currFile is 1-based, so the current summary row is always Rows(currFile - 1).
        ' Construction 1 is row 0.
        For currFile = 1 To numConstruct

            ' getStartEnd fills layerNum and i. The loops below treat them as the first and last
            ' rows, inclusive, of dataDetail and dataDev for this construction, and -1 in either
            ' one means the construction has no test rows.
            getStartEnd(dataConstruction, currFile, layerNum, i)

            Dim mmm As DataRow = dataConstruction.Rows(currFile - 1)
            ' Length is end minus start, rounded to 4 decimals. For example, 1.23456 minus 1.0 is
            ' stored as 0.2346. This length later divides the width sum and the overlay extent,
            ' and it is compared with the 0.15 and 0.05 thresholds.
            mmm.Item(constLUV.sectionLength) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.sectionEnd) _
                     - dataConstruction.Rows(currFile - 1).Item(constLUV.sectionStart), 4)
            ' The stored lock flag is coerced to a Boolean, so later readers get True or False
            ' whatever form it was stored in.
            dataConstruction.Rows(currFile - 1).Item(constLUV.sectionLock) = CBool(dataConstruction.Rows(currFile - 1).Item(constLUV.sectionLock))

            ' getCurrSect turns a chainage into a 1-based dataModel row number, which is why model
            ' rows are read with Rows(j - 1).
            tempCrit = getCurrSect(dataConstruction.Rows(currFile - 1).Item(constLUV.sectionStart))
            deformation = 0
            For j = tempCrit To getCurrSect(dataConstruction.Rows(currFile - 1).Item(constLUV.sectionEnd))
                ' Adds overlap length times road width for each model section that overlaps the
                ' construction. For a construction from 0 to 0.3, with sections 0 to 0.1 at width
                ' 6 and 0.1 to 0.5 at width 8, the sum is 0.1×6 + 0.2×8 = 2.2. The variable named
                ' deformation only carries this width sum here.
                deformation = deformation + (Math.Min(dataConstruction.Rows(currFile - 1).Item(constLUV.sectionEnd), dataModel.Rows(j - 1).Item(modelLUV.ModelEnd)) _
                                             - Math.Max(dataConstruction.Rows(currFile - 1).Item(constLUV.sectionStart), dataModel.Rows(j - 1).Item(modelLUV.ModelStart))) * dataModel.Rows(j - 1).Item(modelLUV.RoadWidth)
            Next
            'find the average roadwidth for each construction
            Dim zzz As DataRow = dataConstruction.Rows(currFile - 1)
            ' Dividing by the length gives a length-weighted width. In the example, 2.2 / 0.3 =
            ' 7.33, which is stored as 7.3.
            zzz.Item(constLUV.sectionWidth) = Math.Round(deformation / dataConstruction.Rows(currFile - 1).Item(constLUV.sectionLength), 1)
            ' Every column from testPoints to the last one is reset to its default before
            ' recalculation, so values from an earlier run never survive. Columns with lower
            ' indexes are kept. Any new output column needs an index of testPoints or more to be
            ' cleared here.
            For j = constLUV.testPoints To dataConstruction.Columns.Count - 1
                dataConstruction.Rows(currFile - 1).Item(CInt(j)) = dataConstruction.Columns(CInt(j)).DefaultValue
            Next
            ' With no test rows, the construction keeps its geometry and a test-point count of
            ' zero. No priority or treatment is worked out for it.
            If layerNum = -1 Or i = -1 Then
                dataConstruction.Rows(currFile - 1).Item(constLUV.testPoints) = 0
            Else
                ' pct must be zero before the call. A value that is still zero afterwards is how
                ' the code detects that the percentile call picked no row.
                pct = 0
                'First, find percentiles for the construction
                If isThickAC Then
                    ' The 10th percentile of remaining life picks the worst-case test. Thick AC
                    ' reads the remainingLifeAustroads2011 column and other roads read the RPP
                    ' life column.
                    remainingLife = calcPercentile(detailLUV.remainingLifeAustroads2011, 0.1, layerNum, i, pct)
                Else
                    remainingLife = calcPercentile(detailLUV.remainingLifeRPP, 0.1, layerNum, i, pct)
                End If

                ' The fallback takes the first row in the range whose tsdCode is 0, not the row
                ' with the lowest life. If no row qualifies, the For loop ends with pct at i + 1.
                If pct = 0 Then
                    'find the worst case section with a successful analysis
                    For pct = layerNum To i
                        If dataDev.Rows(pct).Item(devLUV.tsdCode) = 0 Then Exit For
                    Next
                End If

                'If still no successful analysis, exit the section.
                If pct > i Then
                    ' Skipping here leaves the construction with the defaults set above. Its
                    ' detail rows are also never tagged with the construction number, because
                    ' tagging happens after this point.
                    Continue For
                End If

                ' currSect is the shared field holding the model section at the worst-case test's
                ' location. Surface, road type, layer count and design life for the whole
                ' construction all come from that one section.
                currSect = getCurrSect(dataDetail.Rows(pct).Item(detailLUV.location))
                ' Each test row in the range is tagged with its construction number, and its
                ' moduliInverted values are summed. The sum later becomes the percentage of
                ' inverted tests.
                Dim modulusSections As Integer = 0
                For j = layerNum To i
                    dataDetail.Rows(j).Item(detailLUV.sectionConstruction) = currFile
                    modulusSections = modulusSections + dataDetail.Rows(j).Item(detailLUV.moduliInverted)
                Next j

                'combine the CYST codes for the road and sort them 
                cystCodes(0, 1) = dataDetail.Rows(pct).Item(detailLUV.remainingMESAN15Rutting)
                ' Rows 0 to 3 come from dataDetail and rows 4 to 10 from dataDev, all taken from
                ' the worst-case row pct. Each row pairs a remaining MESA value with its label and
                ' remaining life.
                cystCodes(0, 2) = "Rutting (IAL)"
                cystCodes(0, 3) = dataDetail.Rows(pct).Item(detailLUV.remainingLifeN15Rutting)
                cystCodes(1, 1) = dataDetail.Rows(pct).Item(detailLUV.remainingMESAN15Roughness)
                cystCodes(1, 2) = "Roughness (IAL)"
                cystCodes(1, 3) = dataDetail.Rows(pct).Item(detailLUV.remainingLifeN15Roughness)
                cystCodes(2, 1) = dataDetail.Rows(pct).Item(detailLUV.remainingMESABoundBaseCracking)
                cystCodes(2, 2) = "Bound Base Cracking"
                cystCodes(2, 3) = dataDetail.Rows(pct).Item(detailLUV.remainingLifeBoundBaseCracking)
                cystCodes(3, 1) = dataDetail.Rows(pct).Item(detailLUV.remainingMESAPotholing)
                cystCodes(3, 2) = "Aggregate Instability"
                cystCodes(3, 3) = dataDetail.Rows(pct).Item(detailLUV.remainingLifePotholing)
                cystCodes(4, 1) = dataDev.Rows(pct).Item(devLUV.remainingMESARPPAggregateDegradation)
                cystCodes(4, 2) = "Aggregate Degradation"
                cystCodes(4, 3) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPAggregateDegradation)
                cystCodes(5, 1) = dataDev.Rows(pct).Item(devLUV.remainingMESARPPAggregateRutting)
                cystCodes(5, 2) = "Aggregate Rutting (RPP)"
                cystCodes(5, 3) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPAggregateRutting)
                cystCodes(6, 1) = dataDev.Rows(pct).Item(devLUV.remainingMESARPPShallowShear)
                cystCodes(6, 2) = "Shoving"
                cystCodes(6, 3) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPShallowShear)
                cystCodes(7, 1) = dataDev.Rows(pct).Item(devLUV.remainingMESARPPSubbaseDeformation)
                cystCodes(7, 2) = "Subbase Deformation"
                cystCodes(7, 3) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPSubbaseDeformation)
                cystCodes(8, 1) = dataDev.Rows(pct).Item(devLUV.remainingMESARPPSubgradeRutting)
                cystCodes(8, 2) = "Subgrade Rutting (RPP)"
                cystCodes(8, 3) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPSubgradeRutting)
                cystCodes(9, 1) = dataDev.Rows(pct).Item(devLUV.remainingMESARPPSubgradeShear)
                cystCodes(9, 2) = "Subgrade Shear"
                cystCodes(9, 3) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPSubgradeShear)
                cystCodes(10, 1) = dataDev.Rows(pct).Item(devLUV.remainingMESARPPAccumulatedDeformation)
                cystCodes(10, 2) = "Accumulated Deformation"
                cystCodes(10, 3) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPAccumulatedDeformation)
                ' QuickSort2 reorders the rows using the arguments shown. The only later read of
                ' the array is the label left in row 1, which becomes the distress mode, so
                ' changing these arguments changes the reported mode.
                Call ArrayFunctions.QuickSort2(cystCodes, 2, 1, 1, 10)

                'store the design data
                If dataGeneral.Rows(0).Item("RAMM Local Board") <> "" Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.carriagewayArea) = dataGeneral.Rows(0).Item("RAMM Local Board")
                Else
                    dataConstruction.Rows(currFile - 1).Item(constLUV.carriagewayArea) = dataGeneral.Rows(0).Item("RAMM Carriageway Area")
                End If

                ' From here the summary mixes three sources: road attributes from dataModel row
                ' currSect - 1, single values from the worst-case row pct, and percentiles across
                ' rows layerNum to i.
                dataConstruction.Rows(currFile - 1).Item(constLUV.ONRC) = dataModel.Rows(currSect - 1).Item(modelLUV.ONRC)
                dataConstruction.Rows(currFile - 1).Item(constLUV.urbanRural) = dataModel.Rows(currSect - 1).Item(modelLUV.RoadType)
                ' The test count is inclusive, so rows 12 to 18 give 7. This count also divides
                ' the inversion sum below and drives the one-test and three-test extent rules.
                dataConstruction.Rows(currFile - 1).Item(constLUV.testPoints) = i - layerNum + 1
                dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType) = dataModel.Rows(currSect - 1).Item(modelLUV.SurfaceType)
                ' For thick AC, the first layer's thickness is used as the surfacing thickness.
                ' This value later feeds milling and overlay costs and appears in the treatment
                ' code.
                dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) = IIf(isThickAC, dataModel.Rows(currSect - 1).Item(modelLUV.L1Thickness), dataModel.Rows(currSect - 1).Item(modelLUV.SurfaceThickness))
                ' Dates are stored as years, so the obsolete check below compares whole years. A
                ' test in the same year as the last rehab is not treated as obsolete.
                dataConstruction.Rows(currFile - 1).Item(constLUV.dateFWDTest) = TypeFunctions.date2Year(dataDetail.Rows(pct).Item(detailLUV.reading_date))
                dataConstruction.Rows(currFile - 1).Item(constLUV.dateLastSurface) = TypeFunctions.date2Year(dataModel.Rows(currSect - 1).Item(modelLUV.SurfacingYear))
                dataConstruction.Rows(currFile - 1).Item(constLUV.dateLastRehab) = TypeFunctions.date2Year(dataModel.Rows(currSect - 1).Item(modelLUV.ConstructionYear))
                dataConstruction.Rows(currFile - 1).Item(constLUV.pastTraffic) = dataDetail.Rows(pct).Item(detailLUV.pastMESA)
                dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) = dataDetail.Rows(pct).Item(detailLUV.designMESA)
                ' These percentile calls pass a literal 0 where the first call passed pct, so the
                ' worst-case row chosen above is not changed by them.
                dataConstruction.Rows(currFile - 1).Item(constLUV.d0s_90) = Math.Round(calcPercentile(detailLUV.d0s, 0.9, layerNum, i, 0), 3)
                dataConstruction.Rows(currFile - 1).Item(constLUV.E1) = dataDetail.Rows(pct).Item(detailLUV.E1)
                dataConstruction.Rows(currFile - 1).Item(constLUV.Esg) = dataDetail.Rows(pct).Item(detailLUV.E5)
                dataConstruction.Rows(currFile - 1).Item(constLUV.n_50) = Math.Round(calcPercentile(detailLUV.n, 0.5, layerNum, i, 0), 1)
                dataConstruction.Rows(currFile - 1).Item(constLUV.NMR) = dataDetail.Rows(pct).Item(detailLUV.normalisedModularRatio)
                ' The critical layer is written as "layer / total", capped at the model's layer
                ' count. For example, 5.7 on a 4-layer model gives '4 / 4. The leading apostrophe
                ' is part of the stored text.
                dataConstruction.Rows(currFile - 1).Item(constLUV.criticalLayerRPP) = "'" & Math.Min(dataModel.Rows(currSect - 1).Item(modelLUV.NumLayers), Int(dataDetail.Rows(pct).Item(detailLUV.criticalLayerRPP))) & " / " & dataModel.Rows(currSect - 1).Item(modelLUV.NumLayers)
                dataConstruction.Rows(currFile - 1).Item(constLUV.rppLDEFlexure) = dataDev.Rows(pct).Item(devLUV.rppFlexureLDE)
                dataConstruction.Rows(currFile - 1).Item(constLUV.rppLDEBasecourse) = dataDev.Rows(pct).Item(devLUV.rppBasecourseLDE)
                dataConstruction.Rows(currFile - 1).Item(constLUV.rppLDESubgrade) = dataDev.Rows(pct).Item(devLUV.rppSubgradeLDE)
                ' Single-row lives come from the worst-case row. The columns ending in 50 or 90
                ' are medians and 90th percentiles over all tests in the construction. The
                ' structural fatigue median reads dataDev, which is passed as an extra table
                ' argument.
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic) = calcPercentile(detailLUV.remainingLifeRPPStructuralEconomic, 0.5, layerNum, i, 0)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralFatigue) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPDeterministic)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPAggregateInstability) = dataDetail.Rows(pct).Item(detailLUV.remainingLifePotholing)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeIALGoverning) = dataDetail.Rows(pct).Item(detailLUV.remainingLifeGoverningIAL)

                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic90) = calcPercentile(detailLUV.remainingLifeRPPStructuralEconomic, 0.9, layerNum, i, 0)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralFatigue50) = calcPercentile(devLUV.remainingLifeRPPDeterministic, 0.5, layerNum, i, 0, dataDev)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPAggregateInstability50) = calcPercentile(detailLUV.remainingLifePotholing, 0.5, layerNum, i, 0)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeIALGoverning50) = calcPercentile(detailLUV.remainingLifeGoverningIAL, 0.5, layerNum, i, 0)

                'assign CYST (sort so it is possible to exclude most invalid codes)
                dataConstruction.Rows(currFile - 1).Item(constLUV.distressMode) = cystCodes(1, 2)
                dataConstruction.Rows(currFile - 1).Item(constLUV.inferredSaturation) = dataDev.Rows(pct).Item(devLUV.inferredSaturation)
                dataConstruction.Rows(currFile - 1).Item(constLUV.drainagePriority) = dataDev.Rows(pct).Item(devLUV.drainagePriority)
                ' CBR is floored at 1 and then rounded to a whole number, so a value of 0.4 is
                ' stored as 1.
                dataConstruction.Rows(currFile - 1).Item(constLUV.CBR) = Math.Round(Math.Max(dataDetail.Rows(pct).Item(detailLUV.CBR), 1), 0)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPSurfacingEconomic) = dataDetail.Rows(pct).Item(detailLUV.remainingLifeRPPSurfacingEconomic)
                dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPSurfacingFatigue) = dataDev.Rows(pct).Item(devLUV.remainingLifeRPPSurfacing)

                ' The inversion share is stored as a whole-number percentage. For example, 2
                ' inverted tests out of 7 gives 28.57, which is stored as 29.
                dataConstruction.Rows(currFile - 1).Item(constLUV.moduliInversions) = Math.Round((modulusSections / dataConstruction.Rows(currFile - 1).Item(constLUV.testPoints)) * 100, 0)
                ' The RPP damage ratios are capped at 99 and rounded to one decimal. Those of 10
                ' or more are rounded again to whole numbers further down.
                dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFBasecourse) = Math.Round(Math.Min(dataDev.Rows(pct).Item(devLUV.rppBasecourseCDF), 99), 1)
                dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFSubgrade) = Math.Round(Math.Min(dataDev.Rows(pct).Item(devLUV.rppSubgradeCDF), 99), 1)

                ' Each CDF is design traffic divided by one mechanism's remaining MESA. The
                ' divisor is floored at 0.001 and the result is capped at 99. Design 5 against
                ' remaining 2 gives 2.5, while remaining 0 gives 5000, which is stored as 99.
                dataConstruction.Rows(currFile - 1).Item(constLUV.CDFGoverning) = Math.Min(Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / Math.Max(dataDetail.Rows(pct).Item(detailLUV.remainingMESAGoverningIAL), 0.001), 1), 99)
                dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRutting) = Math.Min(Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / Math.Max(dataDetail.Rows(pct).Item(detailLUV.remainingMESAN15Rutting), 0.001), 1), 99)
                dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRoughness) = Math.Min(Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / Math.Max(dataDetail.Rows(pct).Item(detailLUV.remainingMESAN15Roughness), 0.001), 1), 99)
                dataConstruction.Rows(currFile - 1).Item(constLUV.CDFCracking) = Math.Min(Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / Math.Max(dataDetail.Rows(pct).Item(detailLUV.remainingMESABoundBaseCracking), 0.001), 1), 99)
                dataConstruction.Rows(currFile - 1).Item(constLUV.CDFFlexure) = Math.Min(Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / Math.Max(dataDetail.Rows(pct).Item(detailLUV.remainingMESAFlexure), 0.001), 1), 99)
                dataConstruction.Rows(currFile - 1).Item(constLUV.CDFPotholing) = Math.Min(Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / Math.Max(dataDetail.Rows(pct).Item(detailLUV.remainingMESAPotholing), 0.001), 1), 99)

                ' Ratios of 10 or more lose their decimal. Math.Round rounds to even by default,
                ' so 12.5 becomes 12 and 13.5 becomes 14.
                If dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFBasecourse) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFBasecourse) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFBasecourse), 0)
                End If
                If dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFSubgrade) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFSubgrade) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.rppCDFSubgrade), 0)
                End If

                If dataConstruction.Rows(currFile - 1).Item(constLUV.CDFGoverning) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.CDFGoverning) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.CDFGoverning), 0)
                End If
                If dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRutting) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRutting) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRutting), 0)
                End If
                If dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRoughness) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRoughness) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.CDFRoughness), 0)
                End If
                If dataConstruction.Rows(currFile - 1).Item(constLUV.CDFCracking) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.CDFCracking) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.CDFCracking), 0)
                End If
                If dataConstruction.Rows(currFile - 1).Item(constLUV.CDFFlexure) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.CDFFlexure) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.CDFFlexure), 0)
                End If
                If dataConstruction.Rows(currFile - 1).Item(constLUV.CDFPotholing) >= 10 Then
                    dataConstruction.Rows(currFile - 1).Item(constLUV.CDFPotholing) = Math.Round(dataConstruction.Rows(currFile - 1).Item(constLUV.CDFPotholing), 0)
                End If

                ' tempDetail takes the larger of the basecourse and subgrade LDE values at the
                ' worst-case row. It serves as the second input to the damage rating below.
                tempDetail = Math.Max(dataDev.Rows(pct).Item(devLUV.rppBasecourseLDE), dataDev.Rows(pct).Item(devLUV.rppSubgradeLDE))
                deformation = dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / dataDetail.Rows(pct).Item(detailLUV.remainingMESARPPStructuralEconomic) _
                              * (1.1 ^ tempDetail)
                ' IRI holds the larger of the two CDF10 ratios, and the Select grades damageHPMV
                ' from it together with tempDetail. For example, a ratio of 0.9 falls in the band
                ' up to 1, and with tempDetail at 7, which is above 5, the result is Medium.
                IRI = Math.Max(dataDev.Rows(pct).Item(devLUV.rppBasecourseCDF10), dataDev.Rows(pct).Item(devLUV.rppSubgradeCDF10))
                Select Case IRI
                    Case Is <= 0.5
                        dataConstruction.Rows(currFile - 1).Item(constLUV.damageHPMV) = "Very Low"
                    Case Is <= 0.8
                        dataConstruction.Rows(currFile - 1).Item(constLUV.damageHPMV) = IIf(tempDetail <= 10, "Low", "Medium")
                    Case Is <= 1
                        dataConstruction.Rows(currFile - 1).Item(constLUV.damageHPMV) = IIf(tempDetail <= 5, "Low", "Medium")
                    Case Else
                        dataConstruction.Rows(currFile - 1).Item(constLUV.damageHPMV) = IIf(tempDetail <= 10, "Medium", "High")
                End Select

                ' The subsoil drainage score adds two parts that cannot go negative. With n = 0.3
                ' and C0 = 40: 0.02×40 − 1 = −0.2, and 0.3 − (−0.2) = 0.5. Then min(0.5, 0) = 0,
                ' so the n term is 0, and the C0 term is (50 − 40)/30 = 0.333.
                rutting = -Math.Min(dataDetail.Rows(pct).Item(detailLUV.n) - Math.Min(0.02 * dataDetail.Rows(pct).Item(detailLUV.C0) - 1, 0), 0) _
                          + Math.Max(50 - dataDetail.Rows(pct).Item(detailLUV.C0), 0) / 30

                'If old data (distress code) then low subsoil drainage
                If dataDetail.Rows(pct).Item(detailLUV.rutDepthRWP) = 0 Then
                    TSD = 0
                Else
                    ' The left wheel path rut minus the right, floored at 0 and divided by 5. Ruts
                    ' of 8 and 6 give 0.4, which raises the example score to 0.733.
                    TSD = Math.Max(dataDetail.Rows(pct).Item(detailLUV.rutDepthLWP) - dataDetail.Rows(pct).Item(detailLUV.rutDepthRWP), 0) / 5
                End If

                rutting = rutting + TSD

                ' Only a score of exactly 0 is Negligible, and the example 0.733 is Moderate with
                ' factor 1.2. From here on, TSD is the multiplier used in the priority formula.
                Select Case rutting
                    Case 0
                        dataConstruction.Rows(currFile - 1).Item(constLUV.subsoilDrainageProspect) = "Negligible"
                        TSD = 1
                    Case Is <= 0.4
                        dataConstruction.Rows(currFile - 1).Item(constLUV.subsoilDrainageProspect) = "Minor"
                        TSD = 1.1
                    Case Is <= 0.8
                        dataConstruction.Rows(currFile - 1).Item(constLUV.subsoilDrainageProspect) = "Moderate"
                        TSD = 1.2
                    Case Else
                        dataConstruction.Rows(currFile - 1).Item(constLUV.subsoilDrainageProspect) = "High"
                        TSD = 1.3
                End Select
                ' A positive inferred saturation scales the factor by saturation/65. Factor 1.2
                ' with saturation 78 gives 1.44, and saturation 65 leaves the factor unchanged.
                If dataDev.Rows(pct).Item(devLUV.inferredSaturation) > 0 Then
                    TSD = (TSD * dataDev.Rows(pct).Item(devLUV.inferredSaturation)) / 65
                End If

                ' Order matters: the obsolete check comes before the low-spot check, and both set
                ' fixed priorities instead of using the formula. Obsolete also overwrites the
                ' distress mode that was taken from the sorted codes.
                If dataConstruction.Rows(currFile - 1).Item(constLUV.dateFWDTest) < dataConstruction.Rows(currFile - 1).Item(constLUV.dateLastRehab) Then
                    'test pre-dates the last rehab
                    dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority) = 0
                    dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority50) = 0
                    dataConstruction.Rows(currFile - 1).Item(constLUV.distressMode) = "Obsolete"
                ElseIf dataConstruction.Rows(currFile - 1).Item(constLUV.E1) >= 5000 And ((dataConstruction.Rows(currFile - 1).Item(constLUV.testPoints) = 1 _
                                       Or dataConstruction.Rows(currFile - 1).Item(constLUV.sectionLength) < 0.15)) Then
                    'extreme low spot
                    dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority) = 0.001
                    ' An E1 of 5000 or more, combined with a single test point or a length under
                    ' 0.15, gets a token priority of 0.001 in both priority columns, whatever the
                    ' life values are.
                    dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority50) = 0.001
                Else
                    ' Priority = factor × (design traffic / 10) × design life ÷ governing life,
                    ' rounded to 4 decimals. A shorter life or more traffic gives a higher
                    ' priority.
                    If isThickAC Then
                        ' Thick AC uses the lower of the Austroads 2011 and GMP lives at the
                        ' worst-case row. The 50 column repeats this using the medians of both
                        ' columns.
                        rehabPriority = Math.Min(dataDetail.Rows(pct).Item(detailLUV.remainingLifeAustroads2011), dataDetail.Rows(pct).Item(detailLUV.remainingLifeGMP))
                        dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority) = Math.Round((TSD * (dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / 10)) * dataModel.Rows(currSect - 1).Item(modelLUV.DesignLife) / rehabPriority, 4)

                        rehabPriority = Math.Min(calcPercentile(detailLUV.remainingLifeAustroads2011, 0.5, layerNum, i, 0), calcPercentile(detailLUV.remainingLifeGMP, 0.5, layerNum, i, 0))
                        dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority50) = Math.Round((TSD * (dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / 10)) * dataModel.Rows(currSect - 1).Item(modelLUV.DesignLife) / rehabPriority, 4)
                    Else
                        ' Granular roads average the structural fatigue and governing IAL lives,
                        ' then pull the result towards the economic life only when that is
                        ' shorter. For example, fatigue 10 and IAL 6 give 8, and an economic life
                        ' of 5 gives (16 + 5)/3 = 7.
                        rehabPriority = (dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralFatigue) + dataConstruction.Rows(currFile - 1).Item(constLUV.lifeIALGoverning)) / 2

                        If dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic) < rehabPriority Then
                            rehabPriority = (rehabPriority * 2 + dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic)) / 3
                        End If

                        ' Continuing the example with factor 1.44, design traffic 5 and design
                        ' life 25: 1.44 × 0.5 × 25 / 7 = 2.5714.
                        dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority) = Math.Round((TSD * (dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / 10)) * dataModel.Rows(currSect - 1).Item(modelLUV.DesignLife) / rehabPriority, 4)

                        ' The 50 column uses the same formula with the median fatigue and IAL
                        ' lives and the 90th percentile economic life.
                        rehabPriority = (dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralFatigue50) + dataConstruction.Rows(currFile - 1).Item(constLUV.lifeIALGoverning50)) / 2

                        If dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic90) < rehabPriority Then
                            rehabPriority = (rehabPriority * 2 + dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic90)) / 3
                        End If

                        dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority50) = _
                            Math.Round((TSD * (dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) / 10)) * dataModel.Rows(currSect - 1).Item(modelLUV.DesignLife) / rehabPriority, 4)
                    End If
                End If

                ' Extent starts at 0 and stays there when no rehabilitation is triggered. Positive
                ' values are shares of the length. Negative values come only from the one-test,
                ' short-section and single-flagged-test rules, and their magnitude is still the
                ' share.
                dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) = 0

                Dim overlayCode As Integer

                ' Rehabilitation is triggered when the economic life is shorter than the design
                ' life. It is also triggered when the worst-case row itself has a non-zero
                ' overlay, which is checked just below.
                overlayRehab = (dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic) < dataModel.Rows(currSect - 1).Item(modelLUV.DesignLife))

                If isThickAC Then
                    overlayCode = detailLUV.overlayACAustroads2011
                Else
                    overlayCode = detailLUV.overlayGranularRPP
                End If
                ' These take the 1, 0.79 and 0.65 percentiles of the overlay thickness, using the
                ' AC Austroads 2011 column for thick AC and the granular RPP column otherwise.
                ' Each is compared with zero below to judge how widespread the need is.
                overlayFlex = calcPercentile(overlayCode, 1, layerNum, i, 0)
                overlayFlex2 = calcPercentile(overlayCode, 0.79, layerNum, i, 0)
                overlayBB = calcPercentile(overlayCode, 0.65, layerNum, i, 0)
                'If the worst case has an overlayCode, Then assume that an overlay has been made.
                If dataDetail.Rows(pct).Item(overlayCode) > 0 Then
                    overlayRehab = True
                End If

                If overlayRehab Then
                    ' With no test needing an overlay even at percentile 1, but a short economic
                    ' life, the full length is treated and the extent is 1. Otherwise, a single
                    ' test or a length of 0.05 or less gives an extent of −1.
                    If overlayFlex = 0 And dataConstruction.Rows(currFile - 1).Item(constLUV.lifeRPPStructuralEconomic) < dataModel.Rows(currSect - 1).Item(modelLUV.DesignLife) Then
                        'no overlay required and new granular material.
                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) = 1
                    ElseIf dataConstruction.Rows(currFile - 1).Item(constLUV.testPoints) = 1 Or dataConstruction.Rows(currFile - 1).Item(constLUV.sectionLength) <= 0.05 _
                      Then
                        'extent = 100%
                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) = -1
                    ElseIf dataConstruction.Rows(currFile - 1).Item(constLUV.testPoints) <= 3 Then
                        'rehabilitation with less than 4 test points.
                        digoutCount = 0
                        ' With two or three tests, the code counts the tests with a non-zero
                        ' overlay. One flagged test gives −1/tests, for example −0.3333 with three
                        ' tests. Two or more flagged tests give the full length.
                        For j = layerNum To i
                            digoutCount = digoutCount + IIf(dataDetail.Rows(j).Item(overlayCode) = 0, 0, 1)
                        Next j
                        If digoutCount = 1 Then
                            'extent = 1/testpoints
                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) = -1 / dataConstruction.Rows(currFile - 1).Item(constLUV.testPoints)
                        Else
                            'extent = 100%
                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) = 1
                        End If
                    Else
                        'rehabilitation with more than 3 test points.
                        XL = True
                        ' The whole construction is treated unless the need is patchy. A non-zero
                        ' 65th percentile counts as widespread, and so does a non-zero 79th
                        ' percentile when two adjacent tests are both flagged.
                        If overlayBB > 0 Then
                            XL = False
                        ElseIf overlayFlex2 > 0 Then
                            For j = layerNum + 1 To i
                                If dataDetail.Rows(j - 1).Item(overlayCode) > 0 And dataDetail.Rows(j).Item(overlayCode) > 0 Then
                                    XL = False
                                    Exit For
                                End If
                            Next
                        End If

                        'overlay only covers a section of the road
                        If XL Then
                            ' Each test owns the span from the midpoint with its previous test, or
                            ' the section start, to the midpoint with its next test, or the
                            ' section end. For a section from 0 to 0.4 with tests at 0.05, 0.15,
                            ' 0.25 and 0.35, flagging only the second gives the span 0.10 to 0.20,
                            ' so the extent is 0.1/0.4 = 0.25.
                            overlay = 0
                            tempStart = dataConstruction.Rows(currFile - 1).Item(constLUV.sectionStart)
                            For j = layerNum To i
                                If j < i Then
                                    'calculate average location between the individual tests
                                    tempHold = (dataDetail.Rows(j).Item(detailLUV.location) + dataDetail.Rows(j + 1).Item(detailLUV.location)) / 2
                                Else
                                    tempHold = dataConstruction.Rows(currFile - 1).Item(constLUV.sectionEnd)
                                End If

                                ' tempStart moves forward for every test, flagged or not, so each
                                ' span starts where the previous one ended.
                                If dataDetail.Rows(j).Item(overlayCode) > 0 Then
                                    overlay = overlay + tempHold - tempStart
                                End If
                                tempStart = tempHold
                            Next

                            ' If no test in the range is flagged, the sum is 0. That gives an
                            ' extent of 0, and below, a priority of 0.
                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) = Math.Round(overlay / dataConstruction.Rows(currFile - 1).Item(constLUV.sectionLength), 4)
                        Else
                            'extent = 100%
                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) = 1
                        End If
                    End If

                    ' These depths are cleared before being copied, so a source depth outside its
                    ' allowed range leaves 0 rather than an earlier value.
                    dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS) = 0
                    dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS) = 0
                    dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) = 0
                    ' Only the worst-case priority is scaled by the extent's magnitude; the 50
                    ' column keeps its computed value. For example, an extent of 0.25 turns 2.5714
                    ' into about 0.643.
                    dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority) = dataConstruction.Rows(currFile - 1).Item(constLUV.rehabilitationPriority) * Math.Abs(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout))

                    ' Treatment depths and overlay thicknesses come from the worst-case row. A
                    ' reconstruction depth of 0 later leaves the treatment blank.
                    dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) = dataDetail.Rows(pct).Item(detailLUV.depthReconstruction)
                    dataConstruction.Rows(currFile - 1).Item(constLUV.overlayUnboundRPP) = dataDetail.Rows(pct).Item(detailLUV.overlayGranularRPP)
                    dataConstruction.Rows(currFile - 1).Item(constLUV.overlayUnboundGMP) = dataDetail.Rows(pct).Item(detailLUV.overlayGranularGMP)
                    dataConstruction.Rows(currFile - 1).Item(constLUV.overlayAC) = dataDetail.Rows(pct).Item(detailLUV.overlayACAustroads2011)
                    ' Stabilisation depths are copied only when they are above 0 and no more than
                    ' winPAVEConstants.depthStabMax.
                    If dataDetail.Rows(pct).Item(detailLUV.depthStabilisationOverlay) > 0 And dataDetail.Rows(pct).Item(detailLUV.depthStabilisationOverlay) <= winPAVEConstants.depthStabMax Then _
                      dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabOverlay) = dataDetail.Rows(pct).Item(detailLUV.depthStabilisationOverlay)
                    If dataDetail.Rows(pct).Item(detailLUV.depthStabilisationAustroads) > 0 And dataDetail.Rows(pct).Item(detailLUV.depthStabilisationAustroads) <= winPAVEConstants.depthStabMax Then _
                      dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) = dataDetail.Rows(pct).Item(detailLUV.depthStabilisationAustroads)
                    If dataDetail.Rows(pct).Item(detailLUV.depthStabilisationMakeup) > 0 And dataDetail.Rows(pct).Item(detailLUV.depthStabilisationMakeup) <= winPAVEConstants.depthStabMax Then _
                      dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabMakeup) = dataDetail.Rows(pct).Item(detailLUV.depthStabilisationMakeup)
                    ' The FBS depth is accepted up to 250 and raised to at least 150, so 120 is
                    ' stored as 150 and 300 is ignored. The reconstruction FBS depth is accepted
                    ' only below 999.
                    If dataDetail.Rows(pct).Item(detailLUV.depthStabilisationFBS) > 0 And dataDetail.Rows(pct).Item(detailLUV.depthStabilisationFBS) <= 250 Then _
                      dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS) = Math.Max(dataDetail.Rows(pct).Item(detailLUV.depthStabilisationFBS), 150)
                    If dataDetail.Rows(pct).Item(detailLUV.depthReconstructionFBS) > 0 And dataDetail.Rows(pct).Item(detailLUV.depthReconstructionFBS) < 999 Then _
                      dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS) = dataDetail.Rows(pct).Item(detailLUV.depthReconstructionFBS)

                    ' This depth rule is based on design traffic × 1 000 000. CMP is rounded up by
                    ' MathFunctions.RoundUp, multiplied by 5 and clamped to the range 200 to 250.
                    ' Design 5 gives (41.61 × ln 5 000 000 − 493)/5 = 29.77, which becomes 30,
                    ' then 150, then is clamped to 200. Design 20 gives 41.30, which becomes 42,
                    ' then 210.
                    CMP = (41.61 * Math.Log(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic) * 1000000) - 493) / 5
                    RCN = Math.Min(Math.Max(MathFunctions.RoundUp(CMP, 0) * 5, 200), 250)

                    ' Urban model sections count as metro, which blocks the cheaper-overlay
                    ' substitutions below.
                    isMetro = (dataModel.Rows(currSect - 1).Item(modelLUV.RoadType) = "Urban")

                    ' A treatment is chosen only where a reconstruction depth exists. When Val
                    ' gives 0, the three treatment columns are set to empty strings.
                    If Val(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction)) = 0 Then
                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = ""
                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = ""
                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = ""
                    Else
                        'Replacement.
                        tempDecimal = dataConstruction.Rows(currFile - 1).Item(constLUV.sectionLength) * dataConstruction.Rows(currFile - 1).Item(constLUV.sectionWidth)
                        ' tempDecimal is the plan area, length × width. Every cost below
                        ' multiplies it by per-depth rates, and for localised work also by the
                        ' extent's magnitude.
                        If dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType) = "AC" Or dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType) = "OG" Then
                            ' This check uses the signed extent, so any negative extent, even −1,
                            ' goes to the localised branch. There Abs restores its size, so −1 is
                            ' costed as 100% patching.
                            If dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) >= 0.35 Then
                                ' Roads that are not thick AC, with design traffic of at least 10
                                ' or E1 of at least 2500, get an FBS-based option. depthFBS is
                                ' tried first, then depthReconFBS. With neither, the treatment
                                ' columns keep their reset defaults.
                                If (isThickAC = False And (Val(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic)) >= 10 Or dataConstruction.Rows(currFile - 1).Item(constLUV.E1) >= 2500)) Then
                                    'most constructions
                                    'high Traffic
                                    If Val(dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS)) > 0 Then
                                        'FBS and Replacement
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "FBS & Replace " & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType)
                                        ' Cost per area is FBS depth × rateFBS, plus surfacing
                                        ' thickness × (rateMILL + rateOVLA). The code has the form
                                        ' FBSA_depth/thickness.
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal *
                                                       ((dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS) * winPAVEConstants.rateFBS) + (dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) * (winPAVEConstants.rateMILL + winPAVEConstants.rateOVLA)))
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "FBSA_" & dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)

                                    ElseIf Val(dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS)) > 0 Then
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "FBS / Granular Reconstruction & Replace " & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType)
                                        ' RCN from above is multiplied by rateFBS and added to the
                                        ' reconstruction depth cost and the surfacing cost.
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal *
                                                       ((dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS) * winPAVEConstants.rateRCN) + (RCN * winPAVEConstants.rateFBS) + (dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) * (winPAVEConstants.rateMILL + winPAVEConstants.rateOVLA)))
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "FBRA_" & dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)
                                    Else
                                        'alternative surfacing solution using new granular
                                        'already completed as part of the spreadsheet and not checked.
                                    End If
                                Else
                                    'thick AC or low traffic

                                    If Val(dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads)) = 0 Then
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Mill " & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType) & ", Granular Reconstruction & Replace " & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType)
                                        ' Without a stabilisation depth, the cost is
                                        ' reconstruction depth × rateRCN plus milling and
                                        ' replacing the surfacing. With a stabilisation depth,
                                        ' that depth and rateSTAB are used instead.
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal * _
                                                             ((dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) * winPAVEConstants.rateRCN) + (dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) * (winPAVEConstants.rateMILL + winPAVEConstants.rateOVLA)))
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "RCNA_" & dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)

                                    Else
                                        'Stabilisation
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Mill " & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType) & ", Cement Stabilisation & Replace " & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceType)
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal *
                                                           ((dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) * winPAVEConstants.rateSTAB) + (dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) * (winPAVEConstants.rateMILL + winPAVEConstants.rateOVLA)))
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "STAB_" & dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)

                                    End If

                                    'asphaltic overlay if it is cheaper
                                    If dataConstruction.Rows(currFile - 1).Item(constLUV.overlayAC) > 0 And Not isMetro Then
                                        ' Outside urban sections, an AC overlay priced at area ×
                                        ' overlay thickness × rateOVLA replaces the chosen option,
                                        ' but only when it is strictly cheaper.
                                        tempDeform = tempDecimal * dataConstruction.Rows(currFile - 1).Item(constLUV.overlayAC) * winPAVEConstants.rateOVLA
                                        If tempDeform < dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) Then
                                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Asphaltic Concrete Overlay"
                                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDeform
                                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "OVLA_0/" & dataConstruction.Rows(currFile - 1).Item(constLUV.overlayAC)
                                        End If
                                    End If
                                End If
                            Else
                                If Val(dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads)) = 0 Then
                                    dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Localised Patching"
                                    ' Localised work multiplies the full-width cost by the
                                    ' extent's magnitude, and the treatment code gets a third part
                                    ' showing the extent as a percentage. For example, an extent
                                    ' of −0.3333 adds /33.3.
                                    dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal * Math.Abs(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout)) *
                                                        ((dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) * winPAVEConstants.rateRCN) + (dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) * (winPAVEConstants.rateMILL + winPAVEConstants.rateOVLA)))
                                    dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "RCNA_" & dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) & "/" &
                                                        Math.Round(Math.Abs(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout)) * 100, 1)

                                Else
                                    dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Localised Patching (Cement Stab)"
                                    dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal * Math.Abs(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout)) *
                                                     ((dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) * winPAVEConstants.rateSTAB) + (dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) * (winPAVEConstants.rateMILL + winPAVEConstants.rateOVLA)))
                                    dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "STAB_" & dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) & "/" &
                                                        Math.Round(Math.Abs(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout)) * 100, 1)

                                End If
                            End If
                        Else
                            'surface type = other (not AC or OG)

                            If dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout) >= 0.35 Then
                                'replacement - force a standard surfacing option
                                If (Val(dataConstruction.Rows(currFile - 1).Item(constLUV.designTraffic)) >= 10 Or dataConstruction.Rows(currFile - 1).Item(constLUV.E1) >= 2500) Then
                                    'high Traffic

                                    If Val(dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS)) > 0 Then
                                        'FBS and Replacement
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "FBS"
                                        ' Surfaces other than AC and OG replace the milling and AC
                                        ' overlay rates with a per-area rateSEAL. The high-traffic
                                        ' check on this side does not look at isThickAC.
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal *
                                                       ((dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS) * winPAVEConstants.rateFBS) + winPAVEConstants.rateSEAL)
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "FBSG_" & dataConstruction.Rows(currFile - 1).Item(constLUV.depthFBS) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)
                                    ElseIf Val(dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS)) > 0 Then
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "FBS / Granular Reconstruction"
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal *
                                                                     ((dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS) * winPAVEConstants.rateRCN) + (RCN * winPAVEConstants.rateFBS) + winPAVEConstants.rateSEAL)
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "FBRG_" & dataConstruction.Rows(currFile - 1).Item(constLUV.depthReconFBS) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)
                                    Else
                                        'alternative surfacing solution using new granular
                                        'already completed as part of the spreadsheet and not checked.
                                    End If
                                Else
                                    'low traffic
                                    If Val(dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads)) = 0 Then
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Unbound Granular Reconstruction"
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal * _
                                                             ((dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) * winPAVEConstants.rateRCN) + winPAVEConstants.rateSEAL)
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "RCNG_" & dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)
                                    Else
                                        'stabilisation
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Cement Stabilisation (Recycling)"
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal *
                                                           ((dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) * winPAVEConstants.rateSTAB) + winPAVEConstants.rateSEAL)
                                        dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "STAB_" & dataConstruction.Rows(currFile - 1).Item(constLUV.depthStabAustroads) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness)
                                    End If

                                    'granular overlay if it is cheaper
                                    If dataConstruction.Rows(currFile - 1).Item(constLUV.overlayUnboundRPP) > 0 And Not isMetro Then
                                        ' Outside urban sections, a granular overlay priced at
                                        ' area × (thickness × rateOVLG + rateSEAL) replaces the
                                        ' option when it is strictly cheaper.
                                        tempDeform = tempDecimal * ((dataConstruction.Rows(currFile - 1).Item(constLUV.overlayUnboundRPP) * winPAVEConstants.rateOVLG) + winPAVEConstants.rateSEAL)
                                        If tempDeform < dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) Then
                                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Unbound Granular Overlay"
                                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal * _
                                                                 ((dataConstruction.Rows(currFile - 1).Item(constLUV.overlayUnboundRPP) * winPAVEConstants.rateOVLG) + winPAVEConstants.rateSEAL)
                                            dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "OVLG_0/" & dataConstruction.Rows(currFile - 1).Item(constLUV.overlayUnboundRPP)
                                        End If
                                    End If

                                End If

                            Else
                                'partial or full digouts.
                                dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentRehabilitation) = "Localised Digouts"
                                ' Partial digouts are costed from the reconstruction depth plus a
                                ' seal, scaled by the extent, and the percentage is appended to
                                ' the treatment code.
                                dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCost) = tempDecimal * Math.Abs(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout)) * _
                                                             ((dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) * winPAVEConstants.rateRCN) + winPAVEConstants.rateSEAL)
                                dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentCode) = "RCNG_" & dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentReconstruction) & "/" & dataConstruction.Rows(currFile - 1).Item(constLUV.surfaceThickness) & "/" &
                                                                     Math.Round(Math.Abs(dataConstruction.Rows(currFile - 1).Item(constLUV.treatmentDigout)) * 100, 1)
                            End If

                        End If
                    End If
                End If
            End If
        Next
        ' After every construction is processed, the stage moves to 3. The construction count is
        ' written back so that a later run reads it instead of building the default construction
        ' again.
        dataGeneral.Rows(0).Item("Stage") = 3
        dataGeneral.Rows(0).Item("Construction") = numConstruct
        ' Saves the updated tables through saveExcelFiles with the arguments shown.
        Call saveExcelFiles("", ".xls", False, True, False)
    End Sub
End Class
