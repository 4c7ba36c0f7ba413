Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Common.lanneRio
Imports Tests.RoadFixture
Imports WinPEGrapher

' frmGraphs ("Statistics and Diagnosis") through the program's own forms: the road opens into
' frmMain, Options > Statistics and Diagnosis shows frmGraphs modally and each body runs from a timer
' tick inside that modal loop.
<Collection("Road")>
Public Class GraphsJobTests
    Private Shared ReadOnly Property Forms As WinPEGrapher.My.MyProject.MyForms
        Get
            Return WinPEGrapher.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>StartTests.Start with the WinPave placeholder under the working folder (the gate of Statistics and Diagnosis).</summary>
    Friend Shared Sub StartGated(sched As String)
        Dim cwd = NewSchedule(), ini = Path.Combine(cwd, "c:", "Temp"), wp = Path.Combine(cwd, "c:", "Program Files (x86)", "Pavement Analysis")
        Directory.CreateDirectory(ini) : Directory.CreateDirectory(wp)
        File.WriteAllText(Path.Combine(ini, "WinPEGrapher.ini"), sched)
        File.WriteAllText(Path.Combine(wp, "WinPave.exe"), "")
        Environment.CurrentDirectory = cwd
        Forms.mdiMain.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Options > Statistics and Diagnosis on a fresh frmGraphs; body runs inside ShowDialog, then the form closes.</summary>
    Friend Shared Sub InGraphs(body As Action(Of frmGraphs))
        Dim err As Exception = Nothing
        Forms.frmGraphs = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   Dim g = Forms.frmGraphs
                                   Try
                                       body(g)
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                                   g.Close()
                               End Sub
            t.Start()
            Forms.frmMain.menOther.PerformClick()
        End Using
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Opens list idx, double-clicks the variable of catalogue row id (Dev rows + 300).</summary>
    Friend Shared Sub Pick(g As frmGraphs, idx As Integer, id As Integer)
        g.ssTabs.SelectedIndex = {0, 1, 1, 2, 4, 1}(idx)
        CType(g.Controls.Find("_butShowParams_" & idx, True)(0), Button).PerformClick()
        Dim tv = CType(g.Controls.Find("_tvOptions_" & idx, True)(0), TreeView)
        tv.SelectedNode = tv.Nodes.Find("_" & id, True)(0)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tv, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs action while a timer types file into Mono's save dialog and presses Save; returns the proposed name.</summary>
    Friend Shared Function SaveTo(action As Action, file As String) As String
        Dim seen = ""
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "DialogForm" AndAlso x.Visible).ToList()
                                       seen &= f.Controls.OfType(Of ComboBox)().ElementAt(1).Text
                                       f.Controls.OfType(Of ComboBox)().ElementAt(1).Text = file
                                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return seen
    End Function

    Shared Function Pts(c As Steema.TeeChart.TChart, Optional i As Integer = 0) As (x As Double(), y As Double())
        Dim s = c.Series(i), r = Enumerable.Range(0, s.XValues.Count)
        Return (r.Select(Function(k) Math.Round(s.XValues(k), 6)).ToArray(), r.Select(Function(k) Math.Round(s.YValues(k), 6)).ToArray())
    End Function

    Shared Function Rows(file As String) As String()
        Return Excel.ExcelToDataSet(file, False).Tables("Data").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    Private Shared ReadOnly Sorted As Double() = D0s.OrderBy(Function(v) v).ToArray()

    ' The gated menu opens frmGraphs; d0s picked in list 0 is drawn as its
    ' cumulative distribution; a 10-90 % crop limits the bottom axis to the 2nd and 9th sorted values
    <Fact> Public Sub CumulativePlotOfAPickedVariableAndItsCrop()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA")
        Assert.Empty(StartTests.OnUi(Sub()
                                         StartGated(sched)
                                         Assert.True(Forms.frmMain.menOther.Enabled)
                                         InGraphs(Sub(g)
                                                      Assert.True(openAsReadOnly)
                                                      Assert.Equal(1, g.ssTabs.SelectedIndex)
                                                      Pick(g, 0, Excel_LUV.detailLUV.d0s)
                                                      g._butHideParams_0.PerformClick()
                                                      Assert.Equal(1, g.tcCum.SeriesCount)
                                                      Assert.Equal(Sorted, Pts(g.tcCum).x)
                                                      Assert.Equal(Enumerable.Range(0, 10).Select(Function(k) Math.Round(k * 100 / 9, 6)), Pts(g.tcCum).y)
                                                      g._txtCrop_0.Text = "10" : g._txtCrop_1.Text = "90"
                                                      g.butApply.PerformClick()
                                                      Assert.Equal({0.48, 0.91}, {g.tcCum.Axes.Bottom.Minimum, g.tcCum.Axes.Bottom.Maximum})
                                                  End Sub)
                                         Assert.False(openAsReadOnly)
                                     End Sub))
    End Sub

    ' X d0s and Y E1 give one point per test; lane R (frmMain's lane 2) redraws only its
    ' five points instead of adding them to the ten shown
    <Fact> Public Sub DiagnosisScatterAndItsLaneView()
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Assert.Equal(D0s, Pts(g.tcDiag).x)
                          Assert.All(Pts(g.tcDiag).y, Sub(v) Assert.Equal(300.0, v))
                          Assert.Equal("R", menLane(2).Text)
                          g._menLane_2.PerformClick()
                          Dim odd = Enumerable.Range(0, 5).Select(Function(k) D0s(2 * k + 1)).ToArray()
                          Assert.Equal(odd, Pts(g.tcDiag).x)
                          Assert.Equal(odd, tcDiagData.Select(Function(p) Math.Round(p.X, 6)))
                      End Sub)
    End Sub

    ' Graph on tab 0 (.xlsx) and Data on tab 1 (.xls) write the chart points under a header row
    <Fact> Public Sub ExportWritesTheChartPointsUnderAHeader()
        Dim sched = NewSchedule(), cum = Path.Combine(sched, "cum.xlsx"), diag = Path.Combine(sched, "diag.xls")
        WriteRoad(sched, "RoadA")
        Dim shown = StartTests.OnUi(Sub()
                                        StartGated(sched)
                                        InGraphs(Sub(g)
                                                     Pick(g, 0, Excel_LUV.detailLUV.d0s)
                                                     g._butHideParams_0.PerformClick()
                                                     Assert.Equal("Cumulative Plot - RoadA", SaveTo(Sub() g.butExportGraph.PerformClick(), cum))
                                                     Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                                                     Assert.Equal("Parameter Diagnosis - D0s vs. E1", SaveTo(Sub() g.butExportData.PerformClick(), diag))
                                                 End Sub)
                                    End Sub)
        Assert.Equal(2, shown.Count)
        Dim c = Rows(cum)
        Assert.Equal("Variable|Data|Percentile", c(0))
        Assert.Equal(Enumerable.Range(0, 10).Select(Function(k) Sorted(k) & "|" & (k * 100 / 9)), c.Skip(1).Select(Function(r) r.Substring(r.IndexOf("|"c) + 1)))
        Dim d = Rows(diag)
        Assert.Equal("Road Name|D0s|E1|Std Design MESA|E5|Subgrade Nonlinearity n", d(0))
        Assert.Equal(D0s.OrderBy(Function(v) v), d.Skip(1).Select(Function(r) CDbl(r.Split("|"c)(1))).OrderBy(Function(v) v))
        Assert.All(d.Skip(1), Sub(r) Assert.EndsWith("|300|0|80|0", r))
    End Sub

    ' "+" saves the diagnosis as a preset named in the input box, at the end of prevSettings.cfg
    ' ("<Mine>" then graphOptions.cfg, first line ssTabs:1, so it lists under tab 1); "-" removes it
    <Fact> Public Sub PresetAddedAndRemoved()
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Dim cfg = Path.Combine(Environment.CurrentDirectory, "c:", "Temp", "prevSettings.cfg")
                          Using t As New Timer With {.Interval = 100}
                              AddHandler t.Tick, Sub()
                                                     For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Text = "Preset Settings").ToList()
                                                         Dim box = f.Controls.OfType(Of TextBox).First()
                                                         If box.Text = "Mine" Then f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick() Else box.Text = "Mine"
                                                     Next
                                                 End Sub
                              t.Start()
                              g._butAddSettings_1.PerformClick()
                          End Using
                          Assert.Equal({"Mine"}, g._cbPrevSettings_1.Items.Cast(Of String))
                          Assert.Equal({"<Mine>", "ssTabs:1"}, File.ReadAllLines(cfg).Take(2))
                          g._butDeleteSettings_1.PerformClick()
                          Assert.Equal({0, 0}, {g._cbPrevSettings_1.Items.Count, File.ReadAllLines(cfg).Length})
                      End Sub)
    End Sub

    ' Picture: the window as a bitmap of its size, saved where the dialog says
    <Fact> Public Sub PictureSavesTheWindowAsABitmap()
        Dim bmp = Path.Combine(NewSchedule(), "pic.bmp"), size As Drawing.Size
        InGraphsOfOne(Sub(g)
                          g.ssTabs.SelectedIndex = 1
                          size = g.Size
                          SaveTo(Sub() g.butExport.PerformClick(), bmp)
                      End Sub)
        Using b As New Drawing.Bitmap(bmp)
            Assert.Equal({Drawing.Imaging.ImageFormat.Bmp.Guid, size}, {b.RawFormat.Guid, b.Size})
        End Using
    End Sub

    ' The diagnosis chart saved on redraw is restored by Recent in the next session
    <Fact> Public Sub RecentRestoresTheLastDiagnosis()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA")
        Assert.Empty(StartTests.OnUi(Sub()
                                         StartGated(sched)
                                         InGraphs(Sub(g)
                                                      Assert.False(g.butLast.Enabled)
                                                      Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                                                  End Sub)
                                         Assert.Contains("d0s|47", File.ReadAllLines("c:/Temp/graphOptions.cfg"))
                                         InGraphs(Sub(g)
                                                      g.ssTabs.SelectedIndex = 0
                                                      Assert.Equal(0, g.tcDiag.SeriesCount)
                                                      g.butLast.PerformClick()
                                                      Assert.Equal(1, g.ssTabs.SelectedIndex)
                                                      Assert.Equal({"D0s", "E1"}, {g._txtOptions_1.Text, g._txtOptions_2.Text})
                                                      Assert.Equal(D0s, Pts(g.tcDiag).x)
                                                  End Sub)
                                     End Sub))
    End Sub

    ' The first preset lists 13 variables twice (average, median), Dev variables included;
    ' Remove drops the chosen entry from the list and from the statistics
    <Fact> Public Sub StatisticsPresetListsAndRemoves()
        InGraphsOfOne(Sub(g)
                          g.ssTabs.SelectedIndex = 4
                          g.cbStatPreset.SelectedIndex = 0
                          Assert.Equal(26, g.lstStats.Items.Count)
                          Assert.Equal(26, statVariables.Count)
                          Assert.Contains(g.lstStats.Items.Cast(Of String), Function(t) t.StartsWith(CStr(Excel.getVarParam(Excel.LUV_id("VSD"), "Title")) & " - "))
                          g.lstStats.SelectedIndex = 25
                          g.butStatRemove.PerformClick()
                          Assert.Equal(25, g.lstStats.Items.Count)
                          Assert.Equal(25, statPercentages.Count)
                      End Sub)
    End Sub

    ''' <summary>Raises a protected Control event method (a click on a check box, a mouse event on a chart).</summary>
    Shared Sub Raise(c As Control, m As String, e As EventArgs)
        GetType(Control).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>Mouse event of the left button at the pixel of chart value (x, y).</summary>
    Shared Function At(c As Steema.TeeChart.TChart, x As Double, y As Double) As MouseEventArgs
        Dim b = c.Axes.Bottom, l = c.Axes.Left, b0 = b.CalcPosPoint(0), l0 = l.CalcPosPoint(0)
        Return New MouseEventArgs(MouseButtons.Left, 1, CInt((x - b0) / (b.CalcPosPoint(1000) - b0) * 1000), CInt((y - l0) / (l.CalcPosPoint(1000) - l0) * 1000), 0)
    End Function

    ' Log Scale, Network: a click (not a set Checked, which raises no CheckStateChanged
    ' under Mono) makes tab 0's axis logarithmic from 10^Int(log 0.44) to 10^(Int(log 0.97) + 1),
    ' and draws both scheduled roads on tab 1 (ten points each)
    <Fact> Public Sub LogScaleAndNetworkFollowAClick()
        InGraphsOfTwo(Sub(g)
                          Pick(g, 0, Excel_LUV.detailLUV.d0s)
                          g._butHideParams_0.PerformClick()
                          Raise(g.chkLogScale, "OnClick", EventArgs.Empty)
                          Assert.True(g.tcCum.Axes.Bottom.Logarithmic)
                          Assert.Equal({0.1, 1.0}, {Math.Round(g.tcCum.Axes.Bottom.Minimum, 9), Math.Round(g.tcCum.Axes.Bottom.Maximum, 9)})
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Raise(g.chkNetwork, "OnClick", EventArgs.Empty)
                          Assert.Equal(D0s.Concat(D0s), Pts(g.tcDiag).x)
                          Assert.Equal(10, tcDiagData.Where(Function(p) p.Label.StartsWith("Road Name: RoadB")).Count())
                      End Sub)
    End Sub

    ' Y d0s over X chainage; the read-out names the one point under the cursor;
    ' custom lines are parsed, extended by a click and trimmed;
    ' a drag over 0.05-0.85 km by d0s 0.5-0.8 gives the cumulative plot of its three values and BACK restores the
    ' axes; Zoom to Selection sets the axes to a dragged rectangle
    <Fact> Public Sub ReadOutCustomLinesAndRegionSelection()
        InGraphsOfOne(Sub(g)
                          Dim c = g.tcDiag
                          Pick(g, 1, Excel_LUV.detailLUV.location) : Pick(g, 2, Excel_LUV.detailLUV.d0s)
                          g.menShowMouse.PerformClick()
                          Raise(c, "OnMouseMove", At(c, 0.4, 0.7))
                          Assert.Contains("Chainage: .400" & vbNewLine & g._txtOptions_1.Text & ": 0.4" & vbNewLine & "D0s: 0.7" & vbNewLine, g.txtMouseover.Text)
                          Assert.Single(Split(g.txtMouseover.Text, "Road Name:").Skip(1))
                          g.menShowCustom.PerformClick()
                          g.txtCustom.Text = "<A>" & vbNewLine & "0.3" & vbTab & "0.5" & vbNewLine & "0.4,0.6" & vbNewLine
                          g.butCustomUpdate.PerformClick()
                          Assert.Equal({0.3, 0.4}, Pts(c, 4).x)
                          Raise(c, "OnMouseMove", At(c, 0.5, 0.7))
                          Raise(c, "OnMouseDown", At(c, 0.5, 0.7))
                          Assert.Equal(3, getCoords(g).Count)
                          g.butCustomDelete.PerformClick()
                          Assert.Equal({0.5F, 0.6F}, getCoords(g).Select(Function(p) p.Y))
                          ' typed with no break after its last row, that row is still drawn; Delete
                          ' on the box cleared by hand leaves it empty
                          g.txtCustom.Text = "<B>" & vbNewLine & "0.2,0.3"
                          g.butCustomUpdate.PerformClick()
                          Assert.Equal({0.2}, Pts(c, 4).x)
                          g.txtCustom.Text = ""
                          g.butCustomDelete.PerformClick()
                          Assert.Equal("", g.txtCustom.Text)
                          g.menShowCustom.PerformClick()
                          Dim axes = {c.Axes.Bottom.Minimum, c.Axes.Bottom.Maximum, c.Axes.Left.Minimum, c.Axes.Left.Maximum}
                          Drag(c, At(c, 0.05, 0.8), At(c, 0.85, 0.5))
                          g.rmbMenu.Close()
                          g.rmbCumDist.PerformClick()
                          Assert.Equal({0.55, 0.66, 0.7}, Pts(c, 1).x)
                          Assert.Equal({0.0, 50, 100}, Pts(c, 1).y)
                          g.butRefresh.PerformClick()
                          Assert.Equal(axes, {c.Axes.Bottom.Minimum, c.Axes.Bottom.Maximum, c.Axes.Left.Minimum, c.Axes.Left.Maximum})
                          Dim a = At(c, 0.2, 0.9), z = At(c, 0.6, 0.6)
                          Dim want = {c.Axes.Bottom.CalcPosPoint(a.X), c.Axes.Bottom.CalcPosPoint(z.X), c.Axes.Left.CalcPosPoint(z.Y), c.Axes.Left.CalcPosPoint(a.Y)}
                          Drag(c, a, z)
                          g.rmbMenu.Close()
                          g.rmbZoomSel.PerformClick()
                          Assert.Equal(want.Select(Function(v) Math.Round(v, 5)), {c.Axes.Bottom.Minimum, c.Axes.Bottom.Maximum, c.Axes.Left.Minimum, c.Axes.Left.Maximum}.Select(Function(v) Math.Round(v, 5)))
                      End Sub)
    End Sub

    Private Shared Function getCoords(g As frmGraphs) As List(Of Drawing.PointF)
        Return g.getCustomCoords().Last().lineCoords
    End Function

    Shared Sub Drag(c As Control, a As MouseEventArgs, z As MouseEventArgs)
        Raise(c, "OnMouseMove", a) : Raise(c, "OnMouseDown", a) : Raise(c, "OnMouseMove", z) : Raise(c, "OnMouseUp", z)
    End Sub

    ' On tab 2, Normalise divides by the 50 % value so that
    ' point reads 1; Mouseover Variables keeps the parameter double-clicked in frmGraphsParam
    <Fact> Public Sub NetworkTabOptions()
        InGraphsOfOne(Sub(g)
                          Pick(g, 3, Excel_LUV.detailLUV.d0s)
                          Dim s = g.tcTotal.Series(0), k = Enumerable.Range(0, s.YValues.Count).First(Function(i) s.YValues(i) = 50)
                          Raise(g.chkNormalise, "OnClick", EventArgs.Empty)
                          Assert.Equal(1.0, s.XValues(k))
                          Assert.EndsWith(" - Normalised", g.tcTotal.Axes.Bottom.Title.Caption)
                          ' 12.5 % lies between percentiles 12 and 13, whose mean then reads 1
                          Raise(g.chkNormalise, "OnClick", EventArgs.Empty)
                          g.txtNormPerc.Text = "12.5"
                          Raise(g.chkNormalise, "OnClick", EventArgs.Empty)
                          Assert.Equal(1.0, (s.XValues(12) + s.XValues(13)) / 2, 6)
                          Dim groups As String() = Nothing
                          Using t As New Timer With {.Interval = 100}
                              AddHandler t.Tick, Sub()
                                                     t.Stop()
                                                     Dim p = Forms.frmGraphsParam, tv = p.tvOptions
                                                     groups = tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                                                     tv.SelectedNode = tv.Nodes.Find("_" & Excel_LUV.detailLUV.E1, True)(0)
                                                     Raise(tv, "OnDoubleClick", EventArgs.Empty)
                                                     p.butDone.PerformClick()
                                                 End Sub
                              t.Start()
                              Raise(g.chkTotalMouseover, "OnClick", EventArgs.Empty)
                          End Using
                          Assert.Equal({"E1"}, mouseoverVariables.Select(Function(m) m.title))
                          ' the dialog lists each group once, though several variables share it
                          Assert.Equal(groups.Distinct(), groups)
                      End Sub)
    End Sub

    ' A "<name>" block of prevSettings.cfg whose first line is ssTabs:1 is offered in the
    ' tab-1 presets and restores that diagnosis
    <Fact> Public Sub PresetRestoresASavedDiagnosis()
        WithPreset("Diag", Sub(g)
                           End Sub,
                   Sub(g)
                       Assert.Equal(0, g.tcDiag.SeriesCount)
                       Assert.Equal({"Diag"}, g._cbPrevSettings_1.Items.Cast(Of String))
                       g._cbPrevSettings_1.SelectedIndex = 0
                       g._butPrevSettings_1.PerformClick()
                       Assert.Equal({"E1", "D0s"}, {g._txtOptions_1.Text, g._txtOptions_2.Text})
                       Assert.Equal(D0s, Pts(g.tcDiag).y)
                   End Sub)
    End Sub

    ' Graph to a macro-enabled workbook with no preset chosen writes its points to the Data sheet;
    ' Data with the 1:1 line shown writes the line's 51 points with the ten; an export that stops
    ' at an empty chart gives the options and buttons back
    <Fact> Public Sub ExportToAMacroWorkbookWithTheLineAndOfAnEmptyChart()
        Dim sched = NewSchedule(), xlsm = Path.Combine(sched, "diag.xlsm"), csv = Path.Combine(sched, "line.csv")
        WriteRoad(sched, "RoadA")
        StartTests.OnUi(Sub()
                            StartGated(sched)
                            InGraphs(Sub(g)
                                         g.ExportData(g.tcCum, Path.Combine(sched, "cum.csv"), False)
                                         Assert.Equal({True, True, True, False}, {g.frmOptions.Enabled, g.frmButtons.Enabled, g.butSwitchAxes.Enabled, g.pbNetwork.Visible})
                                         Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                                         SaveTo(Sub() g.butExportGraph.PerformClick(), xlsm)
                                         Raise(g.chkLine, "OnClick", EventArgs.Empty)
                                         SaveTo(Sub() g.butExportData.PerformClick(), csv)
                                     End Sub)
                        End Sub)
        Assert.Equal(11, Rows(xlsm).Length)
        Assert.Equal(62, File.ReadAllLines(csv).Length)
    End Sub

    ''' <summary>On RoadA, draws E1 against d0s (then runs before), saves that diagnosis as the preset
    ''' <c>name</c> of prevSettings.cfg and runs after on a fresh frmGraphs.</summary>
    Friend Shared Sub WithPreset(name As String, before As Action(Of frmGraphs), after As Action(Of frmGraphs))
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA")
        Assert.Empty(StartTests.OnUi(Sub()
                                         StartGated(sched)
                                         InGraphs(Sub(g)
                                                      Pick(g, 1, Excel_LUV.detailLUV.E1) : Pick(g, 2, Excel_LUV.detailLUV.d0s)
                                                      before(g)
                                                  End Sub)
                                         File.WriteAllLines("c:/Temp/prevSettings.cfg", {"<" & name & ">"}.Concat(File.ReadAllLines("c:/Temp/graphOptions.cfg")))
                                         File.Delete("c:/Temp/graphOptions.cfg")
                                         InGraphs(after)
                                     End Sub))
    End Sub

    ''' <summary>Types v into t: the text, then a key release (the KeyUp handlers redraw).</summary>
    Shared Sub Type(t As TextBox, v As String)
        t.Text = v
        Raise(t, "OnKeyUp", New KeyEventArgs(Keys.Enter))
    End Sub

    ' Wizard answers A-F (no, no, yes, no, no, yes) recommend GMP Precedent (option 1); on
    ' "Testpit Information" the post-rehab road's CBR 8 and depth 264 give Na = 120 * 10^(264 /
    ' (219 - 211 log 8 + 58 log² 8 = 75.751)) = 366,671; Elmod2009Strain(Na) = 949 *
    ' 0.366671^(-1/5.77) = 1129.23 -> 1129; Np 500,000: 1129 / (949 * 0.5^(-1/5.77) = 1070.13) =
    ' 1.055; Nf 2,000,000: 1129.23 * 4^(-1/4.35) = 821, / (949 * 2^(-1/5.77) = 841.58) = 0.976 < 1,
    ' so ratio 1 and strain 841.58 -> 842
    <Fact> Public Sub WizardAndTestpitResidualLife()
        Dim shown = GraphsPanelTests.InResidualLife(Sub(g)
                                                        g._butResCurrent_1.PerformClick()
                                                        g.butWizard.PerformClick()
                                                        For Each o In {g._optResA_1, g._optResB_1, g._optResC_0, g._optResD_1, g._optResE_1, g._optResF_0}
                                                            o.Checked = True
                                                        Next
                                                        Assert.Equal("The best method for you is GMP Precedent - Post FWD Only", g.txtResult.Text)
                                                        Assert.Equal(1, g.cbResOption.SelectedIndex)
                                                        Assert.StartsWith("GMP PRECEDENT", g.lblRationale.Text)
                                                        g.ssRes.SelectedIndex = 1
                                                        Type(g.txtResNoPreDepth, "264")
                                                        Assert.Equal("366671", g.txtResNoPreNa.Text)
                                                        g.txtResNoPreNp.Text = "500000" : g.txtResNoPreNf.Text = "2000000"
                                                        Assert.Equal({"500000", "2000000"}, {g.txtResNp.Text, g.txtResNf.Text})
                                                        Assert.Equal({"8", "1.055", "1", "1129"}, {g.txtResNoPreCBR.Text, g.txtResNoPreNpRatio.Text, g.txtResNoPreNfRatio.Text, g.txtResPreStr.Text})
                                                        Assert.Equal("Implied critical subgrade strain is 842 microstrain", g.lblResNoPre.Text)
                                                        Dim nf = Pts(g.tcResNoPre, g.tcResNoPre.SeriesCount - 1)
                                                        Assert.Equal({2000000.0, 841.58}, {nf.x(0), Math.Round(nf.y(0), 2)})
                                                    End Sub)
        Assert.Equal({"This subroutine needs to be updated."}, shown)
    End Sub
    ''' <summary>Two fixture roads (and <c>third</c> if given), the schedule opened on the first, then body in frmGraphs.</summary>
    Friend Shared Sub InGraphsOfTwo(body As Action(Of frmGraphs), Optional third As String = Nothing)
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA") : WriteRoad(sched, "RoadB")
        If third IsNot Nothing Then WriteRoad(sched, third)
        Assert.Empty(StartTests.OnUi(Sub()
                                         StartGated(sched)
                                         With Forms.frmSchedule
                                             .listSched.SelectedNode = .listSched.Nodes(0)
                                             .ListSched_DoubleClick(.listSched, EventArgs.Empty)
                                         End With
                                         InGraphs(body)
                                     End Sub))
    End Sub

    ''' <summary>One fixture road RoadA, then body in frmGraphs.</summary>
    Friend Shared Sub InGraphsOfOne(body As Action(Of frmGraphs))
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA")
        Assert.Empty(StartTests.OnUi(Sub()
                                         StartGated(sched)
                                         InGraphs(body)
                                     End Sub))
    End Sub

    ' Chainage puts d0s at k/10 km; Histogram with bin 0.25 (Update) counts 0.44, 0.48 | 0.55-0.7 |
    ' 0.83-0.97 as 2, 5, 3 at 0.375, 0.625, 0.875, on a count axis from 0; Network adds RoadB's equal bars,
    ' each series titled with its own road
    <Fact> Public Sub ChainageHistogramAndNetworkModes()
        InGraphsOfTwo(Sub(g)
                          Pick(g, 0, Excel_LUV.detailLUV.d0s)
                          g._butHideParams_0.PerformClick()
                          g.ssMode.SelectedIndex = 1
                          Assert.True(g.chkLogScaleCh.Visible)
                          Assert.Equal(Enumerable.Range(0, 10).Select(Function(k) k / 10), Pts(g.tcCum).x)
                          Assert.Equal(D0s, Pts(g.tcCum).y)
                          g.ssMode.SelectedIndex = 2
                          Assert.False(g.chkLogScaleCh.Visible)
                          g.txtBinSize.Text = "0.25"
                          g.butBinUpdate.PerformClick()
                          Assert.False(g.butBinUpdate.Enabled)
                          Assert.Equal({0.375, 0.625, 0.875}, Pts(g.tcCum).x)
                          Assert.Equal({2.0, 5, 3}, Pts(g.tcCum).y)
                          Assert.Equal(0.0, g.tcCum.Axes.Left.Minimum)
                          Raise(g.chkNetworkCD, "OnClick", EventArgs.Empty)
                          Assert.Equal("Histograms - D0s", g.tcCum.Header.Text)
                          Assert.Equal(2, g.tcCum.SeriesCount)
                          Assert.Equal({2.0, 5, 3}, Pts(g.tcCum, 1).y)
                          Assert.Equal({True, True}, {g.tcCum.Series(0).Title.Contains("RoadA"), g.tcCum.Series(1).Title.Contains("RoadB")})
                      End Sub)
    End Sub

    ' D0s on both roads: a combined curve plus one per road, its 6 % point at rank 0.06 * 19 = 1.14 of
    ' the 20 values 0.44, 0.44, 0.48, ... is 0.44 + 0.14 * 0.04 = 0.4456; Network off leaves RoadA alone,
    ' rank 0.06 * 9 = 0.54, 0.4616; Multiple keeps E1 with d0s, and turned off keeps only the first;
    ' Model Sections draws sections 1 and 2 (lowest 0.48 and 0.44), both highlighted by Show Current
    <Fact> Public Sub NetworkTotalsAndMultipleVariables()
        InGraphsOfTwo(Sub(g)
                          Pick(g, 3, Excel_LUV.detailLUV.d0s)
                          Assert.Equal({3.0, 0.4456}, {g.tcTotal.SeriesCount, Pts(g.tcTotal).x(6)})
                          Raise(g.chkTotalNetwork, "OnClick", EventArgs.Empty)
                          Assert.Equal({2.0, 0.4616}, {g.tcTotal.SeriesCount, Pts(g.tcTotal).x(6)})
                          Raise(g.chkMulti, "OnClick", EventArgs.Empty)
                          Pick(g, 3, Excel_LUV.detailLUV.E1)
                          Assert.Equal({"D0s", "E1"}, selectedVariableNames(3))
                          Raise(g.chkMulti, "OnClick", EventArgs.Empty)
                          Assert.Equal({"D0s"}, selectedVariableNames(3))
                          Assert.Equal(2, g.tcTotal.SeriesCount)
                          g.cbDisplayNet.SelectedIndex = 1
                          Raise(g.chkShowCurrent, "OnClick", EventArgs.Empty)
                          Assert.Equal({0.48, 0.44}, {Pts(g.tcTotal, 1).x(0), Pts(g.tcTotal, 2).x(0)})
                          Assert.Equal({3, 3}, {1, 2}.Select(Function(i) CType(g.tcTotal.Series(i), Steema.TeeChart.Styles.Line).LinePen.Width))
                      End Sub)
    End Sub

    ' All ten points are current (built 2005, read 2023): Current off hides every point, on with an
    ' E5 colour shows them again; a click on the expanded scale picture turns it to the plain one
    ' (E5 has xOrder -1: green-red)
    <Fact> Public Sub CurrentPointsAndExpandedScale()
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Dim hidden = Function() Nulls(g.tcDiag.Series(0)).Count()
                          Raise(g.chkCurrent, "OnClick", EventArgs.Empty)
                          Assert.Equal(10, hidden())
                          g.cbColourVar.SelectedIndex = 2
                          Raise(g.chkCurrent, "OnClick", EventArgs.Empty)
                          Assert.Equal(0, hidden())
                          Dim order = CShort(Excel.getVarParam(Excel_LUV.detailLUV.E5, "xOrder"))
                          Raise(g.pbScale, "OnClick", EventArgs.Empty)
                          Assert.False(expandedColourScale)
                          Assert.True(Same(g.pbScale.Image, {WinPEGrapher.My.Resources.ColorScaleGR, WinPEGrapher.My.Resources.ColorScaleRGR, WinPEGrapher.My.Resources.ColorScaleRG}(order + 1)))
                          Raise(g.pbScale, "OnClick", EventArgs.Empty)
                      End Sub)
    End Sub

    ''' <summary>Indexes of the points hidden by SetNull.</summary>
    Shared Function Nulls(s As Steema.TeeChart.Styles.Series) As Integer()
        Dim f = GetType(Steema.TeeChart.Styles.SeriesPoint).GetField("IsNull", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return Enumerable.Range(0, s.XValues.Count).Where(Function(k) CBool(f.GetValue(s(k)))).ToArray()
    End Function

    Shared Function Same(a As Drawing.Image, b As Drawing.Image) As Boolean
        Dim x = CType(a, Drawing.Bitmap), y = CType(b, Drawing.Bitmap)
        Return x.Size = y.Size AndAlso Enumerable.Range(0, x.Width).All(Function(i) x.GetPixel(i, x.Height \ 2) = y.GetPixel(i, x.Height \ 2))
    End Function

    ' frmFunction's 2 * d0s ^ 1 as X doubles every d0s; with d0s a mouse-over variable, the
    ' filter minimum 0.6 with Hide removes the four points 0.48, 0.55, 0.44, 0.59
    <Fact> Public Sub FunctionAxisAndDataFilter()
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.E1) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Using t As New Timer With {.Interval = 100}
                              AddHandler t.Tick, Sub()
                                                     t.Stop()
                                                     Dim f = Forms.frmFunction
                                                     f.cbFunction.SelectedIndex = 0
                                                     f.txtFactorA.Text = "2"
                                                     f.cbVarsX.SelectedIndex = f.cbVarsX.Items.Cast(Of String).ToList().FindIndex(Function(i) i.EndsWith(": D0s"))
                                                     f.butOK.PerformClick()
                                                 End Sub
                              t.Start()
                              g.butFunctionX.PerformClick()
                          End Using
                          Assert.Equal("2 * d0s ^ 1", functionX)
                          Assert.Equal(D0s.Select(Function(v) 2 * v), Pts(g.tcDiag).x)
                          Pick(g, 5, Excel_LUV.detailLUV.d0s)
                          g._butHideParams_5.PerformClick()
                          Dim k = mouseoverVariables.FindIndex(Function(m) m.title = "D0s")
                          g.menDataFilter.PerformClick()
                          Dim d = Forms.frmFilter.dgMOVar
                          d.Rows(k).Cells(5).Value = True
                          d.Rows(k).Cells(6).Value = True
                          d.CurrentCell = d.Rows(k).Cells(3)
                          d.BeginEdit(True)
                          d.EditingControl.Text = "0.6"
                          d.EndEdit()
                          Forms.frmFilter.Close()
                          Assert.Equal({1, 3, 6, 9}, Nulls(g.tcDiag.Series(0)))
                      End Sub)
    End Sub

    ' On a fresh form the first axis chosen leaves the chart empty, so E5 (a mouse-over variable)
    ' as the second, X or Y, draws the chart instead of swapping values into points it has not got
    <Fact> Public Sub MouseoverVariableChosenOnAnEmptyChart()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA")
        Assert.Empty(StartTests.OnUi(Sub()
                                         StartGated(sched)
                                         For Each first In {1, 2}
                                             InGraphs(Sub(g)
                                                          Pick(g, first, Excel_LUV.detailLUV.E1) : Pick(g, 3 - first, Excel_LUV.detailLUV.E5)
                                                          Dim p = Pts(g.tcDiag)
                                                          Assert.Equal(If(first = 1, {300.0, 80}, {80.0, 300}), {p.x.Distinct().Single(), p.y.Distinct().Single()})
                                                      End Sub)
                                         Next
                                     End Sub))
    End Sub

    ' Back closes the form through its closing code (read-only mode restored) and leaves frmMain
    ' usable, zoomed to 0.2-0.6 of the 0.9 km
    <Fact> Public Sub BackReturnsToAUsableZoomedMain()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA")
        Assert.Empty(StartTests.OnUi(Sub()
                                         StartGated(sched)
                                         InGraphs(Sub(g)
                                                      minZ = 0.2 : maxZ = 0.6
                                                      g.butOK.PerformClick()
                                                  End Sub)
                                         Assert.False(openAsReadOnly)
                                         Assert.True(Forms.frmMain.Enabled And Forms.mdiMain.Enabled)
                                         Assert.Equal("44.4%", Forms.frmMain._sbZoom.Text)
                                     End Sub))
    End Sub

    ' With Log X the 1:1 line rises geometrically from 1e-6 to the smaller axis maximum, 1
    <Fact> Public Sub OneToOneLineOnALogAxis()
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Raise(g.chkLogScaleX, "OnClick", EventArgs.Empty)
                          Raise(g.chkLine, "OnClick", EventArgs.Empty)
                          Dim p = Pts(g.tcDiag, 2)
                          Assert.Equal({0.000001, 0.001, 1.0, 1.0}, {p.x(0), p.x(25), p.x.Max(), p.y.Max()})
                      End Sub)
    End Sub

    ' Data as .csv writes the workbook's rows, comma-separated: from Parameter Diag. the header
    ' and a line per point, from Network Data the header and the 101 composite percentiles
    <Fact> Public Sub ExportDataAsCsv()
        Dim sched = NewSchedule(), diag = Path.Combine(sched, "diag.csv"), net = Path.Combine(sched, "net.csv")
        WriteRoad(sched, "RoadA")
        Dim shown = StartTests.OnUi(Sub()
                                        StartGated(sched)
                                        InGraphs(Sub(g)
                                                     Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                                                     SaveTo(Sub() g.butExportData.PerformClick(), diag)
                                                     Pick(g, 3, Excel_LUV.detailLUV.d0s)
                                                     SaveTo(Sub() g.butExportData.PerformClick(), net)
                                                 End Sub)
                                    End Sub)
        Assert.Equal(2, shown.Count)
        Dim d = File.ReadAllLines(diag), n = File.ReadAllLines(net)
        Assert.Equal("Road Name,D0s,E1,Std Design MESA,E5,Subgrade Nonlinearity n", d(0))
        Assert.Equal(D0s.OrderBy(Function(v) v), d.Skip(1).Select(Function(r) CDbl(r.Split(","c)(1))).OrderBy(Function(v) v))
        Assert.All(d.Skip(1), Sub(r) Assert.EndsWith(",300,0,80,0", r))
        Assert.Equal({"Road Name,D0s,Percentile,,,", "Composite Plot,0.44,0,,,"}, n.Take(2))
        Assert.Equal(102, n.Length)
    End Sub

    ' E5 (80 at every point), the second of the three mouse-over rows, enabled with minimum 100
    ' greys all ten points though the row after it stays off
    <Fact> Public Sub DataFilterGreysFromAnEarlierRow()
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          g.menDataFilter.PerformClick()
                          Dim d = Forms.frmFilter.dgMOVar
                          d.CurrentCell = d.Rows(1).Cells(3)
                          d.BeginEdit(True)
                          d.EditingControl.Text = "100"
                          d.EndEdit()
                          Forms.frmFilter.Close()
                          Assert.Equal("0 points shown out of 10 (0%)", g.ToolTip1.GetToolTip(g.lblFilter))
                      End Sub)
    End Sub

    ' Histogram on Network Data bins RoadA's ten d0s: the bin of 10 set on ticking holds all ten
    ' at 5; bin 0.2 from Floor(0.44 / 0.2) * 0.2 = 0.4 counts 4, 3, 3 at 0.5, 0.7, 0.9 and replaces it;
    ' bin 0.25 from 0.25 counts 2, 5, 3 at 0.375, 0.625, 0.875
    <Fact> Public Sub NetworkHistogram()
        InGraphsOfOne(Sub(g)
                          Pick(g, 3, Excel_LUV.detailLUV.d0s)
                          Raise(g._chkTotalGraphType_1, "OnClick", EventArgs.Empty)
                          Raise(g.chkHistogram, "OnClick", EventArgs.Empty)
                          ' the section's line is hidden under the histogram too
                          Assert.False(g.tcTotal.Series(1).Active)
                          Dim bars = Function() Pts(g.tcTotal, g.tcTotal.SeriesCount - 1)
                          Assert.Equal({5.0, 10}, {bars().x.Single(), bars().y.Single()})
                          g.txtNetBin.Text = "0.2"
                          Assert.Equal({0.5, 0.7, 0.9}, bars().x)
                          Assert.Equal({4.0, 3, 3}, bars().y)
                          Assert.Equal(3, g.tcTotal.SeriesCount)
                          g.txtNetBin.Text = "0.25"
                          Assert.Equal({0.375, 0.625, 0.875}, bars().x)
                          Assert.Equal({2.0, 5, 3}, bars().y)
                      End Sub)
    End Sub
End Class
