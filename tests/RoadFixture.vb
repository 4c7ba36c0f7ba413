Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Common.lanneRio

''' <summary>
''' Writes a small road folder as the program expects it (notes data.md 2-5) with the library's own
''' Excel.GenerateExcelFile: schedule/Road/Road_Header.xls, Road_Data.xls, Road_Detail.xls.
''' Ten test points k = 0..9 at k/10 km, lanes L (even k) and R, 2 lanes, read 15/03/2023.
''' Model 1: 0-0.45 km, model 2: 0.45-0.9 km; both CS (model 2: <c>surface2</c>) 12 mm over UB 150/100/100, built 2005,
''' surfaced 2015, design life 25, rural; road width 8 m and 6 m. Construction sections run between
''' 0, each of <c>breaks</c> and 0.9 (default: one section). General Start/End Chainage are written in
''' km (0 and 0.9) like checkData writes them, because the code compares them with chainages.
''' Per point: d0s = D0s(k); E1 300, E5 80, C0 60, n 0, CBR 8, designMESA 2, pastMESA 0.5,
''' remainingMESARPPStructuralEconomic 1.5, remainingLifeGoverningIAL and remainingLifePotholing 20,
''' criticalLayerRPP 2; Dev: chainage = location, tsdCode 0, remainingLifeRPPDeterministic 20.
''' Halves: each half k = 0..4 / 5..9 takes overlayGranularRPP, remainingLifeRPP,
''' remainingLifeRPPStructuralEconomic and depthReconstruction from HalfA; with split:=True the
''' second half takes HalfB instead (needs an overlay, short lives, deeper reconstruction).
''' With strained:=True each point also has subgrade strain Strains(k) microstrain, curvature
''' Strains(k) / 4000 mm, CBR Strains(k) / 100 (instead of 8), layers h1..h4 150/100 + 20k/120/150 mm and
''' E2..E4 250/200/150 MPa; points:=n keeps k = 0..n-1.
''' </summary>
Public Module RoadFixture
    Public ReadOnly D0s As Double() = {0.62, 0.48, 0.91, 0.55, 0.7, 0.83, 0.44, 0.97, 0.66, 0.59}
    ' per half point j = 0..4: overlay, remaining life RPP; then economic life and reconstruction depth
    Public ReadOnly HalfA As (ovl As Double(), life As Double(), econ As Double, recon As Double) =
        ({0, 40, 0, 0, 0}, {30, 12, 25, 40, 18}, 30, 150)
    Public ReadOnly HalfB As (ovl As Double(), life As Double(), econ As Double, recon As Double) =
        ({50, 60, 50, 60, 50}, {5, 8, 3, 6, 9}, 10, 250)
    Public ReadOnly Sensors As Double() = {0, 200, 300, 450, 600, 900, 1200, 1500}
    Public ReadOnly Strains As Double() = {600, 1350, 900, 750, 1200, 1050, 650, 1300, 800, 1000}

    ''' <summary>Loads the shipped Variables workbook into Excel.dataCols (once).</summary>
    Public Sub UseVariables()
        If Excel.dataCols Is Nothing Then Excel.dataCols = Excel.GetVariablesSheet()
    End Sub

    ''' <summary>A new empty schedule folder under the temp folder (normal path).</summary>
    Public Function NewSchedule() As String
        Dim d = Path.Combine(Path.GetTempPath(), "sched_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>The path as the library builds its own (backslashes; MONO_IOMAP=all maps them).</summary>
    Public Function LibPath(p As String) As String
        Return p.Replace("/"c, "\"c)
    End Function

    ''' <summary>
    ''' Writes the three workbooks of road <c>road</c> into schedule/road and returns the file base
    ''' in library form ("\tmp\sched_x\Road\Road").
    ''' </summary>
    Public Function WriteRoad(schedule As String, Optional road As String = "Road", Optional stage As Integer = 3,
                              Optional split As Boolean = False, Optional breaks As Double() = Nothing, Optional surface2 As String = "CS",
                              Optional strained As Boolean = False, Optional points As Integer = 10) As String
        UseVariables()
        Dim dir = Path.Combine(schedule, road), fb = Path.Combine(dir, road)
        Directory.CreateDirectory(dir)
        Dim bounds = {0.0}.Concat(If(breaks, New Double() {})).Concat({0.9}).ToArray()

        Save(fb & "_Header.xls", Sheet("Header", String.Join(",", Enumerable.Range(1, 8).Select(Function(i) "sensor_disp" & i)),
                                       {Sensors.Cast(Of Object).ToArray()}))

        Dim gen As New Dictionary(Of String, Object) From {
            {"Road Name", road}, {"Subtitle", "Fixture road"}, {"Road ID", "1001"}, {"Region", "NZ - Auckland"},
            {"Start Chainage (m)", 0}, {"End Chainage (m)", 0.9}, {"RAMM Local Board", ""},
            {"RAMM Carriageway Area", 5000}, {"Observed AADT", 1000}, {"Traffic Source", 1}, {"WMAPT", 18},
            {"Date of Testing", "2023-03-15"}, {"Geophone Count", 9}, {"ELMOD Mode", "RadCurv"},
            {"Model", 2}, {"Construction", bounds.Length - 1}, {"Volcanic Subgrade Factor", 0},
            {"Layer Source", 0}, {"Stage", stage}}
        ' General: four name/value column pairs, one per Variables group, captions in the first row
        Dim g As New DataTable("General")
        For Each c In {"Road Information", " ", "FWD Information", "  ", "WinPAVE Information", "   ", "Analysis Process", "    "}
            g.Columns.Add(c)
        Next
        Dim groups = Excel.dataCols.Tables("General").Rows.Cast(Of DataRow).GroupBy(Function(r) CStr(r("group"))).ToList()
        For i = 0 To groups.Max(Function(x) x.Count()) - 1
            Dim row = g.Rows.Add()
            For k = 0 To groups.Count - 1
                If i >= groups(k).Count() Then Continue For
                Dim n = CStr(groups(k).ElementAt(i)("varname"))
                row(2 * k) = n
                row(2 * k + 1) = If(gen.ContainsKey(n), CStr(gen(n)), "")
            Next
        Next
        Dim model = "ModelStart,ModelEnd,SurfaceType,SurfaceThickness,SurfacingYear,RoadWidth,NumLayers,L1Thickness,L1Type," &
                    "L2Thickness,L2Type,L3Thickness,L3Type,SubgradeType,ConstructionYear,DesignLife,RoadType,AADT,LockConst,LastAdjusted"
        Save(fb & "_Data.xls", g,
             Sheet("Coring", "Chainage,SurfType,L1Type,L2Type,L3Type,L4Type,SGType", New Object()() {}),
             Sheet("Model", model, New Object()() {New Object() {0.0, 0.45, "CS", 12.0, 2015.0, 8.0, 3, 150.0, "UB", 100.0, "UB", 100.0, "UB", "UN", 2005.0, 25.0, "Rural", 1000.0, "", New Date(2023, 1, 1)},
                                    New Object() {0.45, 0.9, surface2, 12.0, 2015.0, 6.0, 3, 150.0, "UB", 100.0, "UB", 100.0, "UB", "UN", 2005.0, 25.0, "Rural", 1000.0, "", New Date(2023, 1, 1)}}),
             Sheet("Construction", "sectionStart,sectionEnd,sectionLength,sectionLock",
                   Enumerable.Range(0, bounds.Length - 1).Select(Function(i) New Object() {bounds(i), bounds(i + 1), Math.Round(bounds(i + 1) - bounds(i), 4), False})))

        Dim pts = Enumerable.Range(0, points).Select(
            Function(k)
                Dim h = If(split AndAlso k >= 5, HalfB, HalfA), j = k Mod 5
                Return New Object() {road, k / 10, If(k Mod 2 = 0, "L", "R"), 2, New Date(2023, 3, 15), If(k < 5, 1, 2), 1,
                    D0s(k), 300.0, 80.0, 60.0, 0.0, If(strained, Strains(k) / 100, 8.0), 2.0, 0.5, 1.5, 20.0, 20.0, 2.0,
                    h.ovl(j), h.life(j), h.econ, h.recon}.Concat(If(strained, New Object() {Strains(k) / 1000000.0, Strains(k) / 4000, 150.0, 100.0 + 20 * k, 120.0, 150.0, 250.0, 200.0, 150.0}, {})).ToArray()
            End Function).ToArray()
        Save(fb & "_Detail.xls",
             Sheet("Detail", "road_id,location,lane,num_lanes,reading_date,sectionModel,sectionConstruction,d0s,E1,E5,C0,n,CBR," &
                   "designMESA,pastMESA,remainingMESARPPStructuralEconomic,remainingLifeGoverningIAL,remainingLifePotholing,criticalLayerRPP," &
                   "overlayGranularRPP,remainingLifeRPP,remainingLifeRPPStructuralEconomic,depthReconstruction" & If(strained, ",verticalStrainSubgrade,curvature,h1,h2,h3,h4,E2,E3,E4", ""), pts),
             Sheet("Dev", "chainage,tsdCode,remainingLifeRPPDeterministic", pts.Select(Function(p) New Object() {p(1), 0.0, 20.0})))
        Return LibPath(fb)
    End Function

    ''' <summary>Sets Excel.inFileBase and loads the road into the shared tables.</summary>
    Public Sub LoadRoad(fb As String)
        UseVariables()
        Excel.inFileBase = fb
        Excel.loadExcelFiles(fb)
    End Sub

    ''' <summary>
    ''' Runs <c>action</c> and closes every message box it shows (returning <c>answer</c>), so a
    ''' MsgBox under xvfb does not block; returns the texts shown.
    ''' </summary>
    Public Function MsgBoxes(action As Action, Optional answer As DialogResult = DialogResult.Cancel) As List(Of String)
        Dim seen As New List(Of String), done = False
        Dim watcher As New Thread(
            Sub()
                While Not Volatile.Read(done)
                    Thread.Sleep(50)
                    Try
                        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                            Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            f.Invoke(Sub()
                                         f.DialogResult = answer
                                         f.Close()
                                     End Sub)
                            SyncLock seen : seen.Add(CStr(fi?.GetValue(f))) : End SyncLock
                        Next
                    Catch ex As InvalidOperationException
                    End Try
                End While
            End Sub) With {.IsBackground = True}
        watcher.Start()
        Try
            action()
        Finally
            Volatile.Write(done, True)
            watcher.Join()
        End Try
        Return seen
    End Function

    Private Function Sheet(name As String, cols As String, rows As IEnumerable(Of Object())) As DataTable
        Dim t As New DataTable(name), names = cols.Split(","c)
        For i = 0 To names.Length - 1
            t.Columns.Add(names(i), If(rows.Any(), rows.First()(i).GetType(), GetType(String)))
        Next
        For Each r In rows : t.Rows.Add(r) : Next
        Return t
    End Function

    Private Sub Save(file As String, ParamArray tables As DataTable())
        Dim ds As New DataSet()
        ds.Tables.AddRange(tables)
        Excel.GenerateExcelFile(ds, file)
    End Sub
End Module
