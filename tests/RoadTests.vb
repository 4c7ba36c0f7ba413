Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Xunit
Imports Common.lanneRio
Imports Common.lanneRio.Excel_LUV
Imports Tests.RoadFixture

' L1, L2, L4, L5, L6 (jobs.md 5) through the library on roads written by RoadFixture. The Excel.*
' tables are shared: each test loads its own road; the assembly runs serially (OdemarkTests.vb) and
' the collection keeps these classes together. Calls that could show a MsgBox run under NoMsgBox, so
' a dialog fails the test instead of blocking it under xvfb.
Module RoadHelpers
    Public Sub NoMsgBox(action As Action)
        Assert.Empty(MsgBoxes(action))
    End Sub

    ' Construction section boundaries: every start, then the last end (rounded to 6 places)
    Public Function Bounds() As Double()
        Dim c = Excel.dataConstruction
        Return c.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(constLUV.sectionStart))).
            Concat({CDbl(c.Rows(c.Rows.Count - 1)(constLUV.sectionEnd))}).Select(Function(x) Math.Round(x, 6)).ToArray()
    End Function

    Public Function Col(t As DataTable, i As Integer) As Object()
        Return t.Rows.Cast(Of DataRow).Select(Function(r) r(i)).ToArray()
    End Function
End Module

<Collection("Road")>
Public Class CatalogueTests
    <Fact> Public Sub NamesTitlesAndParametersComeFromTheShippedWorkbook()
        UseVariables()
        ' Detail rows: 47 d0s "D0s", 181 overlayGranularRPP "Overlay Granular RPP"; Dev row 170 is
        ' tsdCode "TSD Code", id 300 + 170; Model row 1 is ModelEnd
        Assert.Equal(47, Excel.LUV_id("d0s"))
        Assert.Equal(181, Excel.LUV_id("Overlay Granular RPP"))
        Assert.Equal(470, Excel.LUV_id("tsdCode"))              ' not in Detail: found in Dev
        Assert.Equal(470, Excel.LUV_id("TSD Code"))
        Assert.Equal(1, Excel.LUV_id("ModelEnd", "Model"))
        Assert.Equal(0, Excel.LUV_id("noSuchName"))
        Assert.Equal("overlayGranularRPP", Excel.LUV_varname("Overlay Granular RPP"))
        Assert.Equal("tsdCode", Excel.LUV_varname("TSD Code"))
        Assert.Equal("noSuchName", Excel.LUV_varname("noSuchName")) ' unknown: returned as given
        Assert.Equal("D0s", Excel.LUV_title("d0s"))
        Assert.Equal("TSD Code", Excel.LUV_title("tsdCode"))
        Assert.Equal("Chainage (km)", Excel.getVarParam(300, "Title"))
        Assert.Equal("Linear", Excel.getVarParam(470, "yAxis"))
        Assert.Equal({99.0, 99.0, 1.0, -1.0}, {"xMin", "xMax", "yScale", "xOrder"}.Select(Function(p) CDbl(Excel.getVarParam(181, p))).ToArray())
        ' a name not in the catalogue comes back as it is (LUV_id's 0 = not found)
        Assert.Equal("noSuchName", Excel.LUV_title("noSuchName"))
    End Sub

    <Fact> Public Sub BlankDevEntryIsAskedForUnderItsOwnTitle()
        UseVariables()
        Dim saved = Excel.dataCols, prompt = "", v As Object = Nothing
        Try
            Excel.dataCols = saved.Copy()
            Excel.dataCols.Tables("Dev").Rows(devLUV.tsdCode)("Comment") = DBNull.Value
            MainJobTests.Modal("Form", Sub(b)
                                           Dim f = CType(b, System.Windows.Forms.Form)
                                           prompt = String.Join("|", f.Controls.OfType(Of System.Windows.Forms.Label).Select(Function(l) l.Text))
                                           f.Controls.OfType(Of System.Windows.Forms.TextBox).Single().Text = "none"
                                           f.AcceptButton.PerformClick()
                                       End Sub, Sub() v = Excel.getVarParam(300 + devLUV.tsdCode, "Comment"))
            Assert.Equal("Enter new value for TSD Code - Comment:", prompt)
            Assert.Equal({"none", "none"}, {v, Excel.dataCols.Tables("Dev").Rows(devLUV.tsdCode)("Comment")})
        Finally
            Excel.dataCols = saved
        End Try
    End Sub
End Class

<Collection("Road")>
Public Class RoadFileTests
    Private Shared Function Snapshot() As String
        Dim sb As New Text.StringBuilder()
        For Each t In {Excel.dataHeader, Excel.dataGeneral, Excel.dataCoring, Excel.dataModel, Excel.dataConstruction, Excel.dataDetail, Excel.dataDev}
            sb.AppendLine(t.TableName & ":" & String.Join(",", t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
            For Each r As DataRow In t.Rows : sb.AppendLine(String.Join("|", r.ItemArray)) : Next
        Next
        Return sb.ToString()
    End Function

    <Fact> Public Sub RoadLoadsInVariablesColumnsSavesAndReloadsTheSame()
        Dim sched = NewSchedule()
        LoadRoad(WriteRoad(sched, "RoadA", stage:=3))
        Assert.Equal({10, 10, 2, 1, 0}, {Excel.numPoints, Excel.dataDev.Rows.Count, Excel.numSects, Excel.numConstruct, Excel.numCoring})
        ' tables are rebuilt in Variables order, so the LUV positions address the fixture's values
        Dim p = Excel.dataDetail.Rows(6)
        Assert.Equal({0.6, "L", 2, New Date(2023, 3, 15), 2, 0.44, 40.0, 12.0},
                     {p(detailLUV.location), p(detailLUV.lane), p(detailLUV.num_lanes), p(detailLUV.reading_date),
                      p(detailLUV.sectionModel), p(detailLUV.d0s), p(detailLUV.overlayGranularRPP), p(detailLUV.remainingLifeRPP)})
        Assert.Equal(0.6, CDbl(Excel.dataDev.Rows(6)(devLUV.chainage)))
        Assert.Equal({0.45, 0.9, "CS", 6.0}, {Excel.dataModel.Rows(1)(modelLUV.ModelStart), Excel.dataModel.Rows(1)(modelLUV.ModelEnd),
                                             Excel.dataModel.Rows(1)(modelLUV.SurfaceType), Excel.dataModel.Rows(1)(modelLUV.RoadWidth)})
        Assert.Equal({0.0, 0.9, False}, {Excel.dataConstruction.Rows(0)(constLUV.sectionStart), Excel.dataConstruction.Rows(0)(constLUV.sectionEnd),
                                         Excel.dataConstruction.Rows(0)(constLUV.sectionLock)})
        Dim g = Excel.dataGeneral.Rows(0)
        Assert.Equal({"RoadA", "NZ - Auckland", 18.0, New Date(2023, 3, 15), 2, 3}, {g("Road Name"), g("Region"), g("WMAPT"), g("Date of Testing"), g("Model"), g("Stage")})
        Assert.Equal(300.0, CDbl(Excel.dataHeader.Rows(0)("sensor_disp3")))

        ' saved elsewhere (General in the grouped name/value layout) and loaded back: the same cells
        Dim before = Snapshot()
        Directory.CreateDirectory(Path.Combine(sched, "Copy"))
        Dim fb2 = LibPath(Path.Combine(sched, "Copy", "Copy"))
        Excel.saveExcelFiles(fb2)
        Dim general = Excel.ExcelToDataSet(fb2 & "_Data.xls", False).Tables("General")
        Assert.Equal({"Road Information", "Road Name", "RoadA", "Stage", "3"}, {general.Rows(0)(0), general.Rows(1)(0), general.Rows(1)(1), general.Rows(1)(6), general.Rows(1)(7)})
        LoadRoad(fb2)
        Assert.Equal(before, Snapshot())
    End Sub

    <Fact> Public Sub GraphTitleIsReadFromDataAndKeptInScheduleTxt()
        Dim sched = NewSchedule(), st = 0
        Dim fbA = WriteRoad(sched, "RoadA", stage:=3), fbB = WriteRoad(sched, "RoadB", stage:=5)
        Dim txt = Path.Combine(sched, "schedule.txt")
        ' "Road Name (dd/MM/yyyy)" from _Data.xls; a Stage above 3 is listed as 3
        Assert.Equal("RoadB (15/03/2023)", Excel.getGraphTitle(fbB, st)) : Assert.Equal(3, st)
        Assert.Equal("RoadA (15/03/2023)", Excel.getGraphTitle(fbA, st)) : Assert.Equal(3, st)
        Assert.Equal({"\RoadA|RoadA (15/03/2023)|3", "\RoadB|RoadB (15/03/2023)|3"}, File.ReadAllLines(txt))
        ' schedule.txt newer than _Detail.xls: its line is used; forceRefresh rebuilds the line
        File.WriteAllLines(txt, {"\RoadA|Kept|2"})
        Assert.Equal("Kept", Excel.getGraphTitle(fbA, st)) : Assert.Equal(2, st)
        Assert.Equal("RoadA (15/03/2023)", Excel.getGraphTitle(fbA, st, forceRefresh:=True))
        Assert.Equal({"\RoadA|RoadA (15/03/2023)|3"}, File.ReadAllLines(txt))
    End Sub

    <Fact> Public Sub GeneralKeepsEveryEntryOfALongestLastGroup()
        UseVariables()
        Dim saved = Excel.dataCols
        Try
            ' the last group (Analysis Process: Stage) made 12 long, longer than Road Information's 11
            Excel.dataCols = saved.Copy()
            Dim gen = Excel.dataCols.Tables("General"), t As New DataTable()
            For k = 1 To 11
                Dim r = gen.NewRow() : r("varname") = "Extra" & k : r("group") = "Analysis Process" : gen.Rows.Add(r)
            Next
            For Each r As DataRow In gen.Rows : t.Columns.Add(CStr(r("varname"))) : Next
            Dim f = Excel.formatGeneralTable(t.Rows.Add(t.Columns.Cast(Of DataColumn).Select(Function(c) CObj(c.ColumnName & "?")).ToArray()))
            Assert.Equal(12, f.Rows.Count)
            Assert.Equal({"Extra11", "Extra11?"}, {f.Rows(11)(6), f.Rows(11)(7)})
        Finally
            Excel.dataCols = saved
        End Try
    End Sub

    <Fact> Public Sub CopyFilesCreatesTheDestinationFolder()
        Dim sched = NewSchedule(), src = Path.Combine(sched, "From"), dst = Path.Combine(sched, "To")
        Directory.CreateDirectory(src)
        File.WriteAllText(Path.Combine(src, "Road_Data.xls"), "x")
        Excel.copyFiles(LibPath(src) & "\", LibPath(dst) & "\", "Road", "Copy")
        Assert.Equal({"Copy_Data.xls"}, Directory.GetFiles(dst).Select(Function(f) Path.GetFileName(f)))
    End Sub

    <Fact> Public Sub MissingHeaderFileOrCoringSheetLeavesTheRestLoaded()
        Dim fb = WriteRoad(NewSchedule(), "RoadA")
        File.Delete(fb & "_Header.xls")
        Dim marker As New DataTable("marker")
        Excel.dataHeader = marker
        ' loadExcelHeader only shows MsgBox "File does not exist." and returns; MsgBoxes closes it
        Assert.Equal({"File does not exist."}, MsgBoxes(Sub() LoadRoad(fb)))
        Assert.Same(marker, Excel.dataHeader)
        Assert.Equal({10, 2, 1}, {Excel.numPoints, Excel.numSects, Excel.numConstruct})
        Assert.Equal("RoadA", Excel.dataGeneral.Rows(0)("Road Name"))
        ' a workbook without its Coring sheet loads with no coring
        Dim data = Excel.ExcelToDataSet(fb & "_Data.xls", False)
        data.Tables.Remove("Coring")
        Excel.GenerateExcelFile(data, fb & "_Data.xls", False)
        MsgBoxes(Sub() LoadRoad(fb))
        Assert.Equal({10, 2, 0}, {Excel.numPoints, Excel.numSects, Excel.numCoring})
    End Sub
End Class

<Collection("Road")>
Public Class RoadCheckTests
    Private Shared Function Ends(t As DataTable, a As Integer, b As Integer) As Double()
        Return t.Rows.Cast(Of DataRow).SelectMany(Function(r) {Math.Round(CDbl(r(a)), 6), Math.Round(CDbl(r(b)), 6)}).ToArray()
    End Function

    <Fact> Public Sub CheckDataDropsInvalidSectionsAndKeepsTheRest()
        LoadRoad(WriteRoad(NewSchedule(), breaks:={0.45}))
        ' a reversed model section 0.45-0.3 between the two: it goes, the next keeps its start 0.45
        Dim m = Excel.dataModel, r = m.NewRow()
        r.ItemArray = m.Rows(1).ItemArray
        r(modelLUV.ModelEnd) = 0.3
        m.Rows.InsertAt(r, 1)
        Excel.numSects = 3
        ' a reversed first construction section 0.3-0.2: it goes, the next still starts at 0
        Dim c = Excel.dataConstruction, k = c.NewRow()
        k.ItemArray = c.Rows(0).ItemArray
        k(constLUV.sectionStart) = 0.3 : k(constLUV.sectionEnd) = 0.2
        c.Rows.InsertAt(k, 0)
        Excel.numConstruct = 3
        NoMsgBox(Sub() Excel.checkData(True, True))
        Assert.Equal({0.0, 0.45, 0.45, 0.9}, Ends(m, modelLUV.ModelStart, modelLUV.ModelEnd))
        Assert.Equal({2, 2}, {Excel.numSects, Excel.dataGeneral.Rows(0)("Model")})
        Assert.Equal({0.0, 0.45, 0.45, 0.9}, Ends(c, constLUV.sectionStart, constLUV.sectionEnd))
        Assert.Equal({2, 2}, {Excel.numConstruct, Excel.dataGeneral.Rows(0)("Construction")})
    End Sub

    <Fact> Public Sub CheckDataTakesABlankRoadTypeAsRural()
        LoadRoad(WriteRoad(NewSchedule()))
        Excel.dataModel.Rows(1)(modelLUV.RoadType) = ""
        NoMsgBox(Sub() Excel.checkData(True, False))
        Assert.Equal("Rural", Excel.dataModel.Rows(1)(modelLUV.RoadType))
    End Sub

    <Fact> Public Sub CheckDataGivesARoadWithoutModelSectionsADefaultOne()
        LoadRoad(WriteRoad(NewSchedule()))
        Excel.dataModel.Rows.Clear()
        Excel.numSects = 0
        NoMsgBox(Sub() Excel.checkData(True, False))
        Assert.Equal({0.0, 0.9}, Ends(Excel.dataModel, modelLUV.ModelStart, modelLUV.ModelEnd))
        Assert.Equal({"CS", "Rural"}, {Excel.dataModel.Rows(0)(modelLUV.SurfaceType), Excel.dataModel.Rows(0)(modelLUV.RoadType)})
        Assert.Equal({1, 1}, {Excel.numSects, Excel.dataGeneral.Rows(0)("Model")})
    End Sub
End Class

<Collection("Road")>
Public Class RoadMathTests
    <Fact> Public Sub CurrentSectionAndPercentilesOnTheLoadedRoad()
        LoadRoad(WriteRoad(NewSchedule()))
        ' models 0-0.45 and 0.45-0.9, both ends inclusive, the first match wins
        Assert.Equal({1L, 1L, 2L, 2L}, {0.3, 0.45, 0.46, 0.9}.Select(Function(x) Excel.getCurrSect(x)).ToArray())
        Excel.currRec = 6                                            ' row 6 lies at 0.6
        Assert.Equal(2L, Excel.getCurrSect(updateOverlayModulus:=True))
        Assert.Equal("CS", Excel.currSurfType) : Assert.Equal(330.0, Excel.currentOverlayModulus) ' CS: modulusM4

        ' d0s sorted: .44 .48 .55 .59 .62 .66 .70 .83 .91 .97 (rows 6 1 3 9 0 8 4 5 2 7); nearest rank
        ' = ceil(p n): p .9 -> 9th = .91 at row 2; rows 5-9 (.44 .59 .66 .83 .97), p .5 -> 3rd = .66, row 8
        Dim idx = 0
        Assert.Equal(0.91, Excel.calcPercentile(detailLUV.d0s, 0.9, -1, -1, idx)) : Assert.Equal(2, idx)
        Assert.Equal(0.66, Excel.calcPercentile(detailLUV.d0s, 0.5, 5, 9, idx)) : Assert.Equal(8, idx)
        ' conservative: between ranks, .3 (n - 1) = 2.7 -> .55 + .7 (.59 - .55) = .578, nearest row 9 (.59)
        Assert.Equal(0.578, Excel.calcPercentile(detailLUV.d0s, 0.3, -1, -1, idx, Nothing, True), 9) : Assert.Equal(9, idx)
        ' dates as decimal years: 15/03/2023 = 2023 + 73/365
        Assert.Equal(2023 + 73 / 365, Excel.calcPercentile(detailLUV.reading_date, 0.5), 9)
        Assert.Equal(0.0, Excel.calcPercentile(detailLUV.d0s, 0.5, 6, 5))  ' empty range
    End Sub

    <Fact> Public Sub ChainagePastTheLastSectionIsInItOnceExtended()
        LoadRoad(WriteRoad(NewSchedule()))
        Dim sect = 0L
        Assert.Single(MsgBoxes(Sub() sect = Excel.getCurrSect(1.2), System.Windows.Forms.DialogResult.Yes))
        Assert.Equal(2L, sect)
        Assert.Equal({1.2, "CS"}, {Excel.dataModel.Rows(1)(modelLUV.ModelEnd), Excel.currSurfType})
    End Sub

    <Fact> Public Sub RppLifeAndCriticalLayerReachTheCaller()
        LoadRoad(WriteRoad(NewSchedule()))                           ' n = 0 on the current row
        Excel.currRec = 0
        Dim cdf(5) As Double, life = 0.0, layer = 0
        Dim rpp = New ELPRO_Curves().calcRPP(1000000.0, 25, {0, 300, 150, 80}, {0, 0.0005, 0, 0.0009}, {0, -0.0002, -0.0001, 0},
                                             New Double(5) {}, 3, cdf, New Double(5) {}, life, layer, 0, 0, 500)
        ' both outputs are scaled by the governing CDF; the critical layer is the one that governs
        Assert.Equal(25 * rpp / 1000000.0, life, 9)
        Assert.Equal(If(cdf(5) > cdf(1), 5, 1), layer)
    End Sub
End Class

<Collection("Road")>
Public Class SectioningTests
    Private Shared Sub AutoSection(fb As String)
        LoadRoad(fb)
        ELXD.overlayGraph = detailLUV.overlayGranularRPP   ' as chosen by the road's layout in the app
        ELXD.variableOverlayOptions = False
        NoMsgBox(Sub() ELXD.autoSection(0.1, 0, 3, 30, True, ""))
    End Sub

    <Fact> Public Sub AutoSectionSplitsWhereTheHalvesDiffer()
        Dim sched = NewSchedule()
        ' overlays 0 40 0 0 0 | 0 40 0 0 0: rows 0-3 test "Digouts" (65th pct 0, 79th 40 but no two
        ' neighbours), overlay never resumes on two points in a row, scan3from6 meets three zeros: one section
        AutoSection(WriteRoad(sched, "Even"))
        Assert.Equal({0.0, 0.9}, Bounds())
        ' second half 50 60 50 60 50: row 4 = 0, rows 5 and 6 > 0 -> break at (0.4 + 0.5) / 2 = 0.45;
        ' parts re-tested: "Digouts" | "Overlay" (65th pct 60); the overlay part is even enough not to split
        ' again (24.5 / (60 x 0.45) = 0.91 >= 1 - 21.5 / 60); every section gets works lives 199
        AutoSection(WriteRoad(sched, "Split", split:=True))
        Assert.Equal({0.0, 0.45, 0.9}, Bounds())
        Assert.Equal({"Digouts", "Overlay"}, Col(Excel.dataConstruction, constLUV.treatmentRehabilitation))
        Assert.Equal({False, False}, Col(Excel.dataConstruction, constLUV.sectionLock))
        Assert.Equal({199.0, 199.0}, Col(Excel.dataConstruction, constLUV.lifeFWP1))
        Assert.Equal(2, Excel.dataGeneral.Rows(0)("Construction"))
    End Sub

    <Fact> Public Sub InsertAndDeleteBreaks()
        LoadRoad(WriteRoad(NewSchedule()))
        ' between points: the section holding 0.65 splits there
        NoMsgBox(Sub() ELXD.insertSect(0.65))
        Assert.Equal({0.0, 0.65, 0.9}, Bounds())
        Assert.Equal({0.65, 0.25}, Col(Excel.dataConstruction, constLUV.sectionLength).Select(Function(x) Math.Round(CDbl(x), 6)))
        ' on test point 0.3 (next point 0.4 further than 1 mm): the break moves 1 mm on, to 0.301
        Dim ch = 0.3
        NoMsgBox(Sub() ELXD.insertSect(ch))
        Assert.Equal(0.301, ch, 9)
        Assert.Equal({0.0, 0.301, 0.65, 0.9}, Bounds())
        NoMsgBox(Sub() ELXD.insertSect(0.65))                    ' a section starts there already
        Assert.Equal({4, 3}, {Bounds().Length, Excel.numConstruct})
        ' deleteSect(i): row i takes the start of row i - 1, which goes
        ELXD.deleteSect(2)
        Assert.Equal({0.0, 0.301, 0.9}, Bounds())
        Assert.Equal({2, 2}, {Excel.numConstruct, Excel.dataGeneral.Rows(0)("Construction")})
        ' on the last test point 0.9: moved 1 mm back, to 0.899
        ch = 0.9
        NoMsgBox(Sub() ELXD.insertSect(ch))
        Assert.Equal({0.0, 0.301, 0.899, 0.9}, Bounds())
    End Sub

    <Fact> Public Sub LockedModelEndBecomesABreak()
        Dim sched = NewSchedule()
        ' model 1 ends at 0.45 with LockConst: already a construction break there -> unchanged
        LoadRoad(WriteRoad(sched, "At", breaks:={0.45}))
        Excel.dataModel.Rows(0)(modelLUV.LockConst) = "True"
        ELXD.checkLockedSections()
        Assert.Equal({0.0, 0.45, 0.9}, Bounds())
        ' otherwise the section holding 0.45 is split there: 0-0.65 -> 0-0.45 and 0.45-0.65; a road of
        ' one section likewise gets its second
        LoadRoad(WriteRoad(sched, "Off", breaks:={0.65}))
        Excel.dataModel.Rows(0)(modelLUV.LockConst) = "True"
        ELXD.checkLockedSections()
        Assert.Equal({0.0, 0.45, 0.65, 0.9}, Bounds())
        Assert.Equal({3, 3}, {Excel.numConstruct, Excel.dataGeneral.Rows(0)("Construction")})
        LoadRoad(WriteRoad(sched, "One"))
        Excel.dataModel.Rows(0)(modelLUV.LockConst) = "True"
        ELXD.checkLockedSections()
        Assert.Equal({0.0, 0.45, 0.9}, Bounds())
    End Sub

    <Fact> Public Sub LockedBreakSurvivesAutoSection()
        Dim sched = NewSchedule()
        ' autoSection deletes every break whose section before it is unlocked and keeps one locked
        ' as "Supplied Section Break File"; the even road itself needs no new break
        LoadRoad(WriteRoad(sched, "Even"))
        NoMsgBox(Sub() ELXD.insertSect(0.65, True, "Supplied Section Break File"))
        NoMsgBox(Sub() ELXD.insertSect(0.25))
        Assert.Equal({0.0, 0.25, 0.65, 0.9}, Bounds())
        Assert.Equal({False, True, False}, Col(Excel.dataConstruction, constLUV.sectionLock))
        Excel.dataConstruction.Rows(1)(constLUV.treatmentRehabilitation) = ""   ' as a section read from file
        ELXD.overlayGraph = detailLUV.overlayGranularRPP
        ELXD.variableOverlayOptions = False
        NoMsgBox(Sub() ELXD.autoSection(0.1, 0, 3, 30, True, ""))
        Assert.Equal({0.0, 0.65, 0.9}, Bounds())
        Assert.Equal(True, Excel.dataConstruction.Rows(0)(constLUV.sectionLock))
    End Sub
End Class

<Collection("Road")>
Public Class SummaryTests
    ' Section 1 (0-0.45, rows 0-4, width 8): governing row = lowest remaining life (10th pct of 5 =
    ' minimum) 12 at row 1, which needs 40 mm, so it is rehabilitated; overlay 65th/79th pct 0 -> extent
    ' by length: row 1 covers 0.05-0.15, 0.1 / 0.45 = 0.2222 < 0.35 -> "Localised Digouts" costing
    ' 0.45 x 8 x 0.2222 x (150 x rateRCN 331 + rateSEAL 6) = 39720.82752, code RCNG_150/12/22.2.
    ' Section 2 (rows 5-9, width 6): economic life 10 < design life 25; 65th pct overlay 60 -> extent 1;
    ' 2 MESA < 10 and E1 300 < 2500 -> reconstruction 0.45 x 6 x (250 x 331 + 6) = 223441.2, but the
    ' governing row 7 (life 3) overlay 50 costs 0.45 x 6 x (50 x rateOVLG 260 + 6) = 35116.2: cheaper.
    ' Priority = 1 x (2 / 10) x 25 / life x extent: life (20 + 20) / 2 = 20 -> 0.25 x 0.2222 = 0.05555;
    ' section 2: economic 10 < 20 -> (2 x 20 + 10) / 3 -> 0.3.
    <Fact> Public Sub SummaryTreatsAndCostsEachConstructionSection()
        Dim fb = WriteRoad(NewSchedule(), "RoadB", stage:=2, split:=True, breaks:={0.45})
        Dim culture = Thread.CurrentThread.CurrentCulture
        Try
            ' a culture that is not day-first: Date of Testing (95th pct of reading dates) stays a date
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
            LoadRoad(fb)
            ELXD.isThickAC = False          ' ELXD reads this flag without setting it; the road is CS
            NoMsgBox(Sub() ELXD.ELXD(False))
            Dim c = Excel.dataConstruction
            Assert.Equal({5, 5}, Col(c, constLUV.testPoints))
            Assert.Equal({0.2222, 1.0}, Col(c, constLUV.treatmentDigout))
            Assert.Equal({150.0, 250.0}, Col(c, constLUV.treatmentReconstruction))
            Assert.Equal({"Localised Digouts", "Unbound Granular Overlay"}, Col(c, constLUV.treatmentRehabilitation))
            Assert.Equal({39720.82752, 35116.2}, Col(c, constLUV.treatmentCost).Select(Function(x) Math.Round(CDbl(x), 6)))
            Assert.Equal({"RCNG_150/12/22.2", "OVLG_0/50"}, Col(c, constLUV.treatmentCode))
            Assert.Equal({0.05555, 0.3}, Col(c, constLUV.rehabilitationPriority).Select(Function(x) Math.Round(CDbl(x), 9)))
            ' Stage 3 and the sections are saved to _Data.xls
            Dim gen As DataTable = Nothing, cons As DataTable = Nothing
            Excel.loadExcelData(fb, gen, Nothing, Nothing, cons)
            Assert.Equal({3, "OVLG_0/50"}, {gen.Rows(0)("Stage"), cons.Rows(1)(constLUV.treatmentCode)})
            Assert.Equal(New Date(2023, 3, 15), CDate(gen.Rows(0)("Date of Testing")).Date)
            ' each point is marked with its construction section
            Assert.Equal({1, 1, 1, 1, 1, 2, 2, 2, 2, 2}, Col(Excel.dataDetail, detailLUV.sectionConstruction))
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
