Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Common.lanneRio
Imports Tests.RoadFixture
Imports M = WinPEGrapher.modDecl
Imports LUV = Common.lanneRio.Excel_LUV

' frmMain and its dialogs through the program's own handlers on RoadFixture roads.
<Collection("Road")>
Public Class MainJobTests
    ''' <summary>
    ''' Exposes the My framework's form collection, so the tests can reach the program's default
    ''' form instances such as frmMain, frmSchedule and frmView.
    ''' </summary>
    Private Shared ReadOnly Property Forms As WinPEGrapher.My.MyProject.MyForms
        Get
            Return WinPEGrapher.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Runs action while a timer (ticking inside the modal loop) acts once on the first visible form named name.</summary>
    Friend Shared Sub Modal(name As String, act As Action(Of Object), action As Action)
        ' The tick handler captures this flag, so act runs only once even though the timer keeps
        ' ticking until it is disposed.
        Dim done = False
        ' A Windows Forms timer ticks through the message loop, so it still fires while action is
        ' blocked inside a dialog's modal loop. Disposing it at the end of the Using block stops
        ' the ticks.
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   ' The form is matched by its runtime type name and must be
                                   ' visible. Until the dialog shows, f is Nothing and the tick
                                   ' just returns, so the search is retried every 100 ms.
                                   Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType().Name = name AndAlso x.Visible)
                                   If done OrElse f Is Nothing Then Return
                                   done = True
                                   ' The form is handed over as Object, so the callers' lambdas
                                   ' reach its controls and handlers (butOK, nodeClick, ...) by
                                   ' late binding.
                                   act(f)
                               End Sub
            ' The timer has to be running before action starts, because action only returns once
            ' act has closed the modal dialog.
            t.Start()
            action()
        End Using
    End Sub

    ''' <summary>Calls frmMain's (private) handler name with args.</summary>
    Friend Shared Sub Handler(name As String, ParamArray args As Object())
        ' NonPublic is included so private handlers can be reached; the method runs on the default
        ' frmMain instance. An unknown name leaves GetMethod returning Nothing, and args must
        ' match the handler's parameters in count and type, or Invoke throws.
        GetType(WinPEGrapher.frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Forms.frmMain, args)
    End Sub

    ''' <summary>A mouse press on chart 0 at chainage km, as tcChart_MouseDown receives it; with shift, Shift is
    ''' held where Control.ModifierKeys reads it under Mono (the X11 keyboard's key state table).</summary>
    Friend Shared Sub Press(btn As MouseButtons, km As Double, Optional shift As Boolean = False)
        ' The last displayed chart supplies the axis range and width, but the event goes to chart
        ' 0. So this relies on the charts sharing the same bottom axis and width.
        Dim c = M.tcChart(M.numGraphs - 1)
        ' Chainage is mapped linearly across the chart width. For example, with an axis of 0 to
        ' 0.9 and a width of 900, km 0.62 gives x = 620.
        Dim x = CInt((km - c.Axes.Bottom.Minimum) / (c.Axes.Bottom.Maximum - c.Axes.Bottom.Minimum) * c.Width)
        ' Mono's X11 backend keeps its keyboard object in a private static field.
        ' Control.ModifierKeys reads its key state table, which is fetched here by reflection.
        Dim kb = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim state As Byte() = kb.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb)
        ' Index &H10 is the Windows virtual-key code for Shift, and &H80 is the high bit that
        ' marks the key as down.
        state(&H10) = If(shift, &H80, 0)
        Try
            ' The press always arrives at y = 10 with one click and no wheel delta. The Finally
            ' block clears Shift even when the handler throws, so later presses are not shifted.
            Handler("tcChart_MouseDown", M.tcChart(0), New MouseEventArgs(btn, 1, x, 10, 0))
        Finally
            state(&H10) = 0
        End Try
    End Sub

    ''' <summary>Sections as "start-end" with "L" when locked.</summary>
    Friend Shared Function Sections() As String()
        ' Column 0 and column 1 are joined as start and end, and the lock cell is compared through
        ' ToString. Any value other than True (False or DBNull) adds no suffix; for example, 0,
        ' 0.3 and True give "0-0.3L".
        Return Excel.dataConstruction.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0) & "-" & r(1)) & If(r(LUV.constLUV.sectionLock).ToString() = "True", "L", "")).ToArray()
    End Function

    Friend Shared Function ChartOf(title As String) As Steema.TeeChart.TChart
        ' Only the charts currently displayed (the first numGraphs) are searched. Single throws
        ' when no chart, or more than one, carries the title.
        Return M.tcChart.Take(M.numGraphs).Single(Function(c) c.Header.Text = title)
    End Function

    Private Shared Function Points(s As Steema.TeeChart.Styles.Series) As String()
        ' Each point becomes "x:y" rounded to four decimals, so a value like 0.30000000000000004
        ' prints as 0.3. The expected strings assume that string concatenation writes a "."
        ' decimal separator.
        Return Enumerable.Range(0, s.XValues.Count).Select(Function(i) Math.Round(s.XValues(i), 4) & ":" & Math.Round(s.YValues(i), 4)).ToArray()
    End Function

    ''' <summary>Starts the program on sched (gated: with the WinPave placeholder) and opens its first road.</summary>
    Friend Shared Sub Open(sched As String, Optional gated As Boolean = False)
        ' A gated start goes through GraphsJobTests.StartGated; otherwise StartTests.Start is
        ' used.
        If gated Then GraphsJobTests.StartGated(sched) Else StartTests.Start(sched)
        ' The backing field m_frmMain is tested instead of Forms.frmMain, because reading the
        ' default-instance property would create the form. The road is opened only when startup
        ' has not opened it already.
        If Forms.m_frmMain Is Nothing Then
            With Forms.frmSchedule
                .listSched.SelectedNode = .listSched.Nodes(0)
                ' The first schedule node is selected first, because the double-click handler acts
                ' on the selected node.
                .ListSched_DoubleClick(.listSched, EventArgs.Empty)
            End With
        End If
    End Sub

    Friend Shared Function Cfg(sched As String, road As String) As String()
        Return File.ReadAllLines(Path.Combine(sched, road, "program.cfg"))
    End Function

    <Fact> Public Sub PresetAndLaneRebuildTheCharts()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        ' OnUi's result is compared elsewhere in this class against message texts such as "1
        ' file(s) updated."; here it must be empty.
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' Display preset 0 is expected to show 13 charts and to
                                         ' write the Moduli mode with its overlay name into the
                                         ' road's program.cfg.
                                         f.menDisplay_Click(M.menDisplay(0), EventArgs.Empty)
                                         Assert.Equal(13, M.numGraphs)
                                         Assert.Equal("Moduli,Overlay Granular GMP", Cfg(sched, "Solo")(0))
                                         ' lane L holds the even points 0, 0.2, .. 0.8; square wave: midpoints, last value repeated
                                         f.menLane_Click(M.menLane(1), EventArgs.Empty)
                                         Assert.Equal("LANE: L", f.lblLane.Text)
                                         ' The first point keeps x = 0. Each later x is the
                                         ' midpoint with the previous point (0.2 becomes 0.1, 0.4
                                         ' becomes 0.3), and the last value 0.66 is repeated at
                                         ' the lane end 0.8.
                                         Assert.Equal({"0:0.62", "0.1:0.91", "0.3:0.7", "0.5:0.44", "0.7:0.66", "0.8:0.66"}, Points(ChartOf("D0s").Series(0)))
                                     End Sub))
    End Sub

    <Fact> Public Sub CustomSetKeepsItsGraphsAfterCancelAndItsColoursAfterUpdate()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        ' These are filled inside the UI lambdas and the dialog callbacks, then asserted after
        ' OnUi returns.
        Dim colour As Object = Nothing, after As Object = Nothing, picked = 0
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         colour = Excel.dataCols.Tables("Detail").Rows(LUV.detailLUV.d0s)("Colour")
                                         ' Deselect All, then D0s selected again joins the emptied list; Cancel
                                         Modal("frmCustom", Sub(c)
                                                                c.butDeselectAll.PerformClick()
                                                                ' Tree nodes are keyed "_" followed by the detail
                                                                ' column index, and Find searches the whole options
                                                                ' tree for the D0s node.
                                                                Dim n As TreeNode = c.tvOptions.Nodes.Find("_" & LUV.detailLUV.d0s, True)(0)
                                                                c.tvOptions.SelectedNode = n
                                                                c.nodeClick(c.tvOptions, n)
                                                                c.butSelect.PerformClick()
                                                                ' After Deselect All, exactly one selected node is
                                                                ' expected: D0s.
                                                                picked = c.tvSelected.Nodes.Count
                                                                c.butCancel.PerformClick()
                                                            End Sub, Sub() f.menCustom_Click(f.menCustom, EventArgs.Empty))
                                         ' again: Modify/Update on D0s without changes, then OK
                                         Modal("frmCustom", Sub(c)
                                                                ' This time the D0s node is looked up in the
                                                                ' selected list, and only at its top level (the
                                                                ' False argument), because the earlier Cancel left
                                                                ' the saved set as it was.
                                                                Dim n As TreeNode = c.tvSelected.Nodes.Find("_" & LUV.detailLUV.d0s, False)(0)
                                                                c.tvSelected.SelectedNode = n
                                                                c.nodeClick(c.tvSelected, n)
                                                                ' Two clicks on the same button are needed here: per
                                                                ' the test's comment, the first is Modify and the
                                                                ' second is Update.
                                                                c.butModify.PerformClick() : c.butModify.PerformClick()
                                                                ' The colour is read after Update and before OK.
                                                                ' This lets the test show that an Update without
                                                                ' changes keeps the colour it had before the dialog
                                                                ' opened.
                                                                after = Excel.dataCols.Tables("Detail").Rows(LUV.detailLUV.d0s)("Colour")
                                                                c.butOK.PerformClick()
                                                                ' Closes the dialog if OK left it open, so the modal
                                                                ' loop ends and Modal can return.
                                                                If c.Visible Then c.Close()
                                                            End Sub, Sub() f.menCustom_Click(f.menCustom, EventArgs.Empty))
                                         Assert.Equal(999, M.configMode)
                                         Assert.Equal(29, M.numGraphs)
                                         ' The shared settings file in c:/Temp is checked line by
                                         ' line on its first comma field. The graph count is
                                         ' written with a trailing space, so the second field is
                                         ' "29 ".
                                         Assert.Equal({"Custom", "29 ", "E1"}, File.ReadAllLines("c:/Temp/PEGrapher.cfg").Take(3).Select(Function(l) Split(l, ",")(0)))
                                     End Sub))
        Assert.Equal(CInt(colour), CInt(after))
        Assert.Equal(1, picked)
    End Sub

    <Fact> Public Sub OverlayChoiceSwitchesToCustomAndRedrawsSections()
        Dim sched = NewSchedule()
        ' the section break lies on the model end 0.45 (LockConst "")
        WriteRoad(sched, "Solo", split:=True, breaks:={0.45})
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         Modal("frmOverlay", Sub(o)
                                                                 ' The granular Austroads 2011 overlay node is looked
                                                                 ' up by its "_" + column-index key among the
                                                                 ' top-level overlay nodes.
                                                                 o.tvOverlays.SelectedNode = o.tvOverlays.Nodes("_" & LUV.detailLUV.overlayGranularAustroads2011)
                                                                 o.butOK.PerformClick()
                                                             End Sub, Sub() f.menOverlay_Click(f.menOverlay, EventArgs.Empty))
                                         Assert.Equal(999, M.configMode)
                                         Assert.StartsWith("Custom,Overlay Granular ", Cfg(sched, "Solo")(0))
                                         ' drawSections passed the break on the model end: an unlocked boundary, drawn yellow
                                         Assert.Equal(Color.Gold.ToArgb(), M.tcChart(0).Series(1)(0).Color.ToArgb())
                                         Assert.Equal(0.45, M.tcChart(0).Series(1).XValues(0))
                                     End Sub))
    End Sub

    <Fact> Public Sub PercentileKeyDrawsTheMedianPerSectionAndIsSaved()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo", breaks:={0.45})
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' saw tooth (back to 10 points at 0 .. 0.9), the last section keeps its end row 0.9;
                                         ' 30th percentile: .62 .48 .91 .55 .7 -> .55; .83 .44 .97 .66 .59 -> .59
                                         f.menConvert_Click(f.menConvert, EventArgs.Empty)
                                         Assert.Equal(10, ChartOf("D0s").Series(0).XValues.Count)
                                         ' The percentiles are set as strings before Average is
                                         ' toggled on; 0.3 gives the 30th-percentile values worked
                                         ' out in the comment above.
                                         M.perc1 = "0.3" : M.perc2 = "0"
                                         f.menAverage_Click(f.menAverage, EventArgs.Empty)
                                         ' Series 4 draws each section as a step: the points at
                                         ' the start and end of a section carry its value, so x =
                                         ' 0.45 appears twice, once with each section's value.
                                         Assert.Equal({"0:0.55", "0.45:0.55", "0.45:0.59", "0.9:0.59"}, Points(ChartOf("D0s").Series(4)))
                                         ' Average is switched off and the data converted back to
                                         ' a square wave before P is pressed, so the percentile
                                         ' key recomputes on the new points.
                                         f.menAverage_Click(f.menAverage, EventArgs.Empty)
                                         f.menConvert_Click(f.menConvert, EventArgs.Empty)
                                         f.frmMain_KeyDown(f, New KeyEventArgs(Keys.P))
                                         ' square-wave points before each section end: .62 .48 .91 .55 .7 -> rank 3 of 5 = .62;
                                         ' .83 .44 .97 .66 .59 -> .66
                                         Assert.Equal({"0:0.62", "0.45:0.62", "0.45:0.66", "0.9:0.66"}, Points(ChartOf("D0s").Series(4)))
                                         WinPEGrapher.modCommon.saveDisplayOptions()
                                         Assert.Equal("1 0.5 0", Cfg(sched, "Solo")(4))
                                         f.menAverage_Click(f.menAverage, EventArgs.Empty)
                                         f.loadDisplayOptions()
                                         Assert.True(f.menAverage.Checked)
                                     End Sub))
    End Sub

    <Fact> Public Sub ReadoutZoomAndViewData()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain, d0 = M.tcChart.IndexOf(ChartOf("D0s"))
                                         ' Chainage 0.3 on the 0 to 0.9 axis is mapped to a pixel
                                         ' x; for example, a width of 900 gives x = 300. The
                                         ' status items 0, 4 and 5 then show the read-out.
                                         Handler("tcChart_MouseMove", M.tcChart(d0), New MouseEventArgs(MouseButtons.None, 0, CInt(0.3 / 0.9 * M.tcChart(0).Width), 10, 0))
                                         Assert.Equal("Lifetime ESA: 2,000,000 (2.0E+6) - Client Supplied AADT", f.sbStatus.Items(0).Text)
                                         Assert.Equal("Station: 0.3 (R)", f.sbStatus.Items(4).Text)
                                         Assert.Equal("Ordinate: 0.55", f.sbStatus.Items(5).Text)
                                         ' the read-out strip, then (pointer on the status box) the strip with the zoom items, lie in the box
                                         Assert.True(f.gbStatus.ClientRectangle.Contains(f.sbStatus.Bounds) AndAlso f.gbStatus.Bottom <= f.ClientSize.Height)
                                         Assert.InRange(f._sbStatus_Panel7.Bounds.Right, 1, f.sbStatus.Width)
                                         ' A mouse move over the status box swaps in the second
                                         ' strip, which holds the zoom items, and both strips must
                                         ' fit inside the box.
                                         Handler("gbStatus_MouseMove", f.gbStatus, New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
                                         Assert.True(f.gbStatus.ClientRectangle.Contains(f.sbStatusOff.Bounds) AndAlso f.sbStatusOff.Visible)
                                         Assert.InRange(f._sbZoomIn.Bounds.Right, 1, f.sbStatusOff.Width)
                                         f.menZoom_Click(M.menZoom(0), EventArgs.Empty)
                                         ' Zoom item 0 halves the range about its centre: 0 to 0.9
                                         ' (centre 0.45) becomes 0.225 to 0.675.
                                         Assert.Equal({0.225, 0.675}, {M.tcChart(0).Axes.Bottom.Minimum, M.tcChart(0).Axes.Bottom.Maximum})
                                         Modal("frmZoom", Sub(z)
                                                              z.txtNewXMin.Text = "0.2" : z.txtNewXMax.Text = "0.5"
                                                              z.butZoom.PerformClick()
                                                          End Sub, Sub() f.menZoom_Click(M.menZoom(2), EventArgs.Empty))
                                         Assert.Equal({0.2, 0.5}, {M.tcChart(0).Axes.Bottom.Minimum, M.tcChart(0).Axes.Bottom.Maximum})
                                         ' ViewData lists each point as chainage with four
                                         ' decimals, two spaces and the value, one line per point.
                                         f.ViewData(d0)
                                         Assert.StartsWith("0.0000  0.62" & vbNewLine & "0.1000  0.48" & vbNewLine, Forms.frmView.rtbOutput.Text)
                                         Forms.frmView.Close()
                                     End Sub))
    End Sub

    <Fact> Public Sub ModuliPlotGridToggleLaneAndImportedSettings()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         f.menModuli_Click(f.menModuli, EventArgs.Empty)
                                         ' Zoom item 5 switches the Moduli plot's x values between
                                         ' point index (9 for the tenth point) and chainage (0.9);
                                         ' a second click switches back.
                                         f.menZoom_Click(M.menZoom(5), EventArgs.Empty)
                                         Assert.Equal(9, f.tcPlot.Series(0).XValues(9))
                                         f.menZoom_Click(M.menZoom(5), EventArgs.Empty)
                                         Assert.Equal(0.9, f.tcPlot.Series(0).XValues(9))
                                         ' a lane redraws the plot for that lane; Import Recent Settings
                                         ' without a saved file reopens the road
                                         f.menLane_Click(M.menLane(1), EventArgs.Empty)
                                         Assert.Equal("LANE: L", f.lblLane.Text)
                                         ' With lane L selected, the plot shows only that lane's
                                         ' five points, 0 to 0.8, each at modulus 300.
                                         Assert.Equal({"0:300", "0.2:300", "0.4:300", "0.6:300", "0.8:300"}, Points(f.tcPlot.Series(0)))
                                         ' Import Recent Settings disposes this window and opens a
                                         ' new frmMain, even when no saved settings file is read.
                                         f.menImportConfig.PerformClick()
                                         Assert.True(f.IsDisposed AndAlso Forms.frmMain.Visible)
                                     End Sub))
    End Sub

    <Fact> Public Sub EditModeInsertsAndLocksSectionBreaks()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo", breaks:={0.3})
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' Edit Mode is a toggle, so it is clicked only when it is
                                         ' not already on.
                                         If Not f.menEditMode.Checked Then f.menEditMode_Click(f.menEditMode, EventArgs.Empty)
                                         ' snapped to the midpoint 0.65 between 0.6 and 0.7
                                         Press(MouseButtons.Left, 0.62)
                                         Assert.Equal({"0-0.3", "0.3-0.65", "0.65-0.9"}, Sections())
                                         ' Inserting a break marks the sections as modified. The
                                         ' test resets this flag at its end, because leaving a
                                         ' road while it is set shows the save prompt.
                                         Assert.True(M.sectionsMod)
                                         ' right-click next to the first break offers to lock the section ending there
                                         Press(MouseButtons.Right, 0.3)
                                         ' The right press opens the context menu, which is closed
                                         ' at once; the lock item's enabled state has already been
                                         ' set.
                                         f.rmbMenu.Close()
                                         Assert.True(f.menLockSection.Enabled)
                                         f.menLockSection_Click(f.menLockSection, EventArgs.Empty)
                                         Assert.Equal({"0-0.3L", "0.3-0.65", "0.65-0.9"}, Sections())
                                         ' A locked boundary is drawn orange, while an unlocked
                                         ' one is gold, as the overlay test shows.
                                         Assert.Equal(Color.Orange.ToArgb(), M.tcChart(0).Series(1)(0).Color.ToArgb())
                                         M.sectionsMod = False
                                     End Sub))
    End Sub

    <Fact> Public Sub AutoSectionBySurfacingBreaksBetweenTheHalves()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo", split:=True)
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' On a road whose surfacing is split into halves,
                                         ' automatic sectioning by surfacing places the single
                                         ' break at the join, 0.45.
                                         f.menAutoSurfacing_Click(f.menAutoSurfacing, EventArgs.Empty)
                                         Assert.Equal({"0-0.45", "0.45-0.9"}, Sections())
                                         Assert.Equal(0.45, M.tcChart(0).Series(1).XValues(0))
                                         M.sectionsMod = False
                                     End Sub))
    End Sub

    <Fact> Public Sub CoreClickWritesTheCoreFile()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         If Not f.menEditMode.Checked Then f.menEditMode_Click(f.menEditMode, EventArgs.Empty)
                                         ' The coring handler is private, so it is called through
                                         ' reflection to arm the next left press as a core pick.
                                         Handler("menModifyCoring_Click", f.menModifyCoring, EventArgs.Empty)
                                         ' the nearest point to 0.41 is 0.4 (lane L); core type 1
                                         Press(MouseButtons.Left, 0.41)
                                         ' The cores file holds one line per core in the form
                                         ' type,chainage,lane.
                                         Assert.Equal({"1,0.4,L"}, File.ReadAllLines(Path.Combine(sched, "Solo", "Solo_TPCores.txt")))
                                         ' Series 3 marks the new core with three points, all at
                                         ' chainage 0.4.
                                         Assert.Equal({0.4, 0.4, 0.4}, Enumerable.Range(0, 3).Select(Function(i) M.tcChart(0).Series(3).XValues(i)))
                                     End Sub))
    End Sub

    <Fact> Public Sub SettingsGoToRoadsOfTheSameSurfacing()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA") : WriteRoad(sched, "RoadB")
        ' first pass: RoadB has no program.cfg (CS -> granular); second: its copied program.cfg is read
        Assert.Equal({"1 file(s) updated.", "1 file(s) updated."},
                     StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' Display preset 4 is applied to RoadA before its
                                         ' settings are copied.
                                         f.menDisplay_Click(M.menDisplay(4), EventArgs.Empty)
                                         ' The first call copies RoadA's program.cfg to RoadB; the
                                         ' second reads the copy back. Each call reports one file
                                         ' updated.
                                         Handler("menUseConfigSame_Click", f.menUseConfigSame, EventArgs.Empty)
                                         Assert.Equal(Cfg(sched, "RoadA"), Cfg(sched, "RoadB"))
                                         Handler("menUseConfigSame_Click", f.menUseConfigSame, EventArgs.Empty)
                                     End Sub))
    End Sub

    ' File > Export to Picture writes the main window as a bitmap of its size where the dialog says
    <Fact> Public Sub ExportToPictureSavesTheWindow()
        ' size is captured on the UI thread and compared after the program has closed. The Using
        ' block releases the bitmap's file lock.
        Dim sched = NewSchedule(), bmp = Path.Combine(sched, "pic.bmp"), size As Size
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         size = Forms.mdiMain.Size
                                         ' SaveTo is expected to return the default file name the
                                         ' dialog offers, built from the road name, while it saves
                                         ' to bmp.
                                         Assert.Equal("Solo.bmp", GraphsJobTests.SaveTo(Sub() Forms.frmMain.menExport.PerformClick(), bmp))
                                     End Sub))
        Using b As New Bitmap(bmp)
            ' Both the file format GUID and the pixel size are compared in a single array
            ' assertion.
            Assert.Equal({Imaging.ImageFormat.Bmp.Guid, size}, {b.RawFormat.Guid, b.Size})
        End Using
    End Sub

    <Fact> Public Sub NextRoadSavesAStageTwoRoadAndItsSectionImage()
        Dim sched = NewSchedule()
        ' RoadA starts at stage 2, so moving on from it is expected to save it at stage 3 and
        ' write its section image.
        WriteRoad(sched, "RoadA", stage:=2) : WriteRoad(sched, "RoadB")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         f.butNextGraph_Click(f.butNextGraph, EventArgs.Empty)
                                         Assert.EndsWith(LibPath("/RoadB/RoadB_Detail.xls"), Forms.frmMain.Text)
                                         ' leaving RoadB (stage 3, unchanged) re-analyses and re-saves nothing
                                         Dim saved = File.GetLastWriteTimeUtc(Path.Combine(sched, "RoadB", "RoadB_Data.xls"))
                                         Forms.frmMain.butPrevGraph.PerformClick()
                                         Assert.EndsWith(LibPath("/RoadA/RoadA_Detail.xls"), Forms.frmMain.Text)
                                         Assert.Equal(saved, File.GetLastWriteTimeUtc(Path.Combine(sched, "RoadB", "RoadB_Data.xls")))
                                     End Sub))
        Assert.True(File.Exists(Path.Combine(sched, "zzzSections", "RoadA.png")))
        ' RoadA is reloaded from disk after the program closes, to read back its saved stage.
        LoadRoad(LibPath(Path.Combine(sched, "RoadA", "RoadA")))
        Assert.Equal(3, CInt(Excel.dataGeneral.Rows(0)("Stage")))
    End Sub

    ' Import Recent Settings closes the road and reopens it in the imported configuration
    <Fact> Public Sub ImportRecentSettingsReopensTheRoad()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' A one-line settings file is written first, so the
                                         ' import has a Moduli preset to apply; 13 charts confirm
                                         ' it was applied.
                                         File.WriteAllLines("c:/Temp/PEGrapher.cfg", {"Moduli,Overlay Granular GMP"})
                                         f.menImportConfig.PerformClick()
                                         Assert.True(f.IsDisposed AndAlso Forms.frmMain.Visible)
                                         Assert.Equal(13, M.numGraphs)
                                         Assert.Equal("Moduli,Overlay Granular GMP", Cfg(sched, "Solo")(0))
                                     End Sub))
    End Sub

    ' File > Refresh Sections saves the modified sections and reopens the road; Cancel leaves it open as it is
    <Fact> Public Sub RefreshSectionsSavesAndReopensOrStaysOnCancel()
        ' WriteRoad returns the road's base path, which LoadRoad uses after the loop to read the
        ' saved sections back from disk.
        Dim sched = NewSchedule(), fb = WriteRoad(sched, "Solo", split:=True)
        ' Cancel runs first and Yes second; OnUi receives each answer for the save prompt, which
        ' must appear exactly once per pass.
        For Each answer In {DialogResult.Cancel, DialogResult.Yes}
            Assert.Equal({"Sections were modified. Save changes?"},
                         StartTests.OnUi(Sub()
                                             Open(sched)
                                             Dim f = Forms.frmMain
                                             ' Auto sectioning marks the sections as modified, and
                                             ' the Labels click turns the labels off before
                                             ' menELXD is chosen from the File menu.
                                             f.menAutoSurfacing.PerformClick() : f.menLabels.PerformClick()
                                             f.menFile.PerformClick() : f.menELXD.PerformClick()
                                             ' Yes: saved and opened again with labels off; Cancel: the same window, nothing reloaded
                                             Assert.Equal(answer = DialogResult.Yes, f.IsDisposed)
                                             Assert.False(Forms.frmMain.menLabels.Checked)
                                             ' The modified flag survives only the Cancel pass;
                                             ' the Yes pass saves and reopens, which clears it.
                                             Assert.Equal(answer = DialogResult.Cancel, M.sectionsMod)
                                             Assert.Equal({"0-0.45", "0.45-0.9"}, Sections())
                                             M.sectionsMod = False
                                         End Sub, answer))
        Next
        ' Because the Yes pass saved the sections, the road read from disk has the auto sections.
        LoadRoad(fb)
        Assert.Equal({"0-0.45", "0.45-0.9"}, Sections())
    End Sub

    ' File > Open closes the (only) road and browses; the chosen folder's road joins the schedule, which shows
    <Fact> Public Sub FileOpenClosesTheRoadAndBrowses()
        ' The user setting lastDir is stored first, so the Finally block can restore and persist
        ' it whatever the test does.
        Dim sched = NewSchedule(), other = NewSchedule(), last = WinPEGrapher.My.MySettings.Default.lastDir
        WriteRoad(sched, "Solo") : WriteRoad(other, "RoadC")
        Try
            Assert.Empty(StartTests.OnUi(Sub()
                                             Open(sched)
                                             Dim f = Forms.frmMain
                                             ' The folder dialog starts from lastDir, pointed here
                                             ' at the other schedule with a trailing backslash.
                                             WinPEGrapher.My.MySettings.Default.lastDir = LibPath(other) & "\"
                                             ' Folders is expected to report one folder dialog
                                             ' when the action runs with an OK answer.
                                             Assert.Equal(1, StartTests.Folders(Sub() f.menOpen.PerformClick(), DialogResult.OK))
                                             Assert.True(f.IsDisposed AndAlso Forms.frmSchedule.Visible)
                                             ' Each listed entry starts with its road name, and
                                             ' the opened road RoadC follows Solo.
                                             Assert.Equal({"Solo", "RoadC"}, StartTests.Listed().Select(Function(t) t.Split(" "c)(0)))
                                         End Sub))
        Finally
            WinPEGrapher.My.MySettings.Default.lastDir = last : WinPEGrapher.My.MySettings.Default.Save()
        End Try
    End Sub

    ' Each Life Prediction item draws its own preset and saves its own name
    <Fact> Public Sub LifePredictionItemsReachTheirPresets()
        Dim sched = NewSchedule(), got As New List(Of String)
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         ' Display items 7 to 10 are the four Life Prediction
                                         ' presets, each checked for its cfg name, chart count and
                                         ' last chart.
                                         For i = 7 To 10
                                             M.menDisplay(i).PerformClick()
                                             ' Records the first cfg field, numGraphs, and the
                                             ' graphSel entry at index numGraphs after each click.
                                             got.Add(Split(Cfg(sched, "Solo")(0), ",")(0) & " " & M.numGraphs & " " & M.graphSel(M.numGraphs))
                                         Next
                                     End Sub))
        Assert.Equal({"LifePredictionTotalMESA 11 " & LUV.detailLUV.totalMESACBAustroads, "LifePredictionRemainingMESA 17 " & LUV.detailLUV.remainingMESAPotholing,
                      "LifePredictionTotalLife 11 " & LUV.detailLUV.totalLifeCBAustroads, "LifePredictionRemainingLife 17 " & LUV.detailLUV.remainingLifePotholing}, got)
    End Sub

    ' A road saved with labels off opens with its chart titles hidden
    <Fact> Public Sub LabelsSavedOffStayOff()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        ' The nine-line cfg is written before the road opens, so opening reads these saved display
        ' options, which this test expects to leave the labels off.
        File.WriteAllLines(Path.Combine(sched, "Solo", "program.cfg"), {"Moduli,Overlay Granular GMP", "False", "1", "1", "0", "1", "0", "0", "0"})
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Assert.False(Forms.frmMain.menLabels.Checked)
                                         ' No displayed chart may show its title header.
                                         Assert.DoesNotContain(M.tcChart.Take(M.numGraphs), Function(c) c.Header.Visible)
                                     End Sub))
    End Sub

    ' Next, Previous, the schedule button and File > Open stay on the road (no folder dialog) when
    ' the save prompt is cancelled
    <Fact> Public Sub LeavingARoadStaysOnItWhenTheSavePromptIsCancelled()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA") : WriteRoad(sched, "RoadB")
        Assert.Equal(Enumerable.Repeat("Sections were modified. Save changes?", 4),
                     StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         For Each b As Action In {Sub() f.butNextGraph.PerformClick(), Sub() f.butPrevGraph.PerformClick(),
                                                                  Sub() f.butList.PerformClick(), Sub() f.menOpen.PerformClick()}
                                             ' The modified flag is set before each action, so
                                             ' every action is expected to raise the save prompt.
                                             M.sectionsMod = True
                                             ' Folders gets Cancel, and zero folder dialogs are
                                             ' expected, because cancelling the prompt stops the
                                             ' action before any browsing.
                                             Assert.Equal(0, StartTests.Folders(b, DialogResult.Cancel))
                                             Assert.False(f.IsDisposed OrElse Excel.dlgError OrElse M.clickedPrevNext OrElse M.clickedSchedule)
                                             Assert.Same(f, Forms.frmMain)
                                         Next
                                         M.sectionsMod = False
                                     End Sub))
    End Sub

    ' The background toggle recolours every section boundary point: yellow to white and back
    <Fact> Public Sub BackgroundToggleRecoloursEveryBoundaryPoint()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo", breaks:={0.45})
        ' Builds a string from the boundary-point count followed by each distinct ARGB colour in
        ' hex; ffffd700 is Color.Gold, the same gold checked in the overlay test.
        Dim colours = Function() M.tcChart(0).Series(1).XValues.Count & " " & String.Join(" ", Enumerable.Range(0, M.tcChart(0).Series(1).XValues.Count).Select(Function(i) M.tcChart(0).Series(1)(i).Color.ToArgb().ToString("x8")).Distinct())
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' The first toggle is expected to turn all three boundary
                                         ' points white (ffffffff); the second restores gold.
                                         f.menToggle_Click(f.menToggle, EventArgs.Empty)
                                         Assert.Equal("3 ffffffff", colours())
                                         f.menToggle_Click(f.menToggle, EventArgs.Empty)
                                         Assert.Equal("3 ffffd700", colours())
                                     End Sub))
    End Sub
End Class
