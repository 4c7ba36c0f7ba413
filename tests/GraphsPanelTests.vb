Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Common.lanneRio
Imports Tests.RoadFixture
Imports Tests.GraphsJobTests
Imports WinPEGrapher

' In frmGraphs: the As Lines, Highlight, sections spin and STL Graphs handlers, the residual
' life file bases, page caption, wizard and deflection-curvature, and the width the form opens at.
<Collection("Road")>
Public Class GraphsPanelTests
    ' As Lines: the ten points drawn as the line of series 1 (joined in X order) instead of points;
    ' lane R redraws it with its five; cleared, the points are back and the line empty
    <Fact> Public Sub AsLinesJoinsThePoints()
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Raise(g.chkLinesDiag, "OnClick", EventArgs.Empty)
                          Assert.Equal({False, True}, {g.tcDiag.Series(0).Visible, g.tcDiag.Series(1).Visible})
                          Assert.Equal(D0s.OrderBy(Function(v) v), Pts(g.tcDiag, 1).x)
                          g._menLane_2.PerformClick()
                          Assert.Equal({0.48, 0.55, 0.59, 0.83, 0.97}, Pts(g.tcDiag, 1).x)
                          Raise(g.chkLinesDiag, "OnClick", EventArgs.Empty)
                          Assert.Equal({True, False}, {g.tcDiag.Series(0).Visible, g.tcDiag.Series(1).Visible})
                          Assert.Empty(Pts(g.tcDiag, 1).x)
                      End Sub)
    End Sub

    ' Highlight on the network scatter of three roads: the current road's ten points turn green, the
    ' other roads' twenty grey (RoadC's rainbow colour is a green too); cleared, none is green
    <Fact> Public Sub HighlightGreensTheCurrentRoad()
        InGraphsOfTwo(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          Raise(g.chkNetwork, "OnClick", EventArgs.Empty)
                          Dim green = Function() Enumerable.Range(0, g.tcDiag.Series(0).XValues.Count).Where(Function(k) g.tcDiag.Series(0)(k).Color = Colours.getColour(Colours.vbEGreen)).Select(Function(k) tcDiagData(k).Label.Split(ControlChars.Lf)(0).Trim()).ToArray()
                          Assert.Empty(green())
                          Raise(g.chkHighlightDiag, "OnClick", EventArgs.Empty)
                          Assert.Equal(Enumerable.Repeat("Road Name: RoadA (15/03/2023)", 10), green())
                          Assert.Equal(20, Enumerable.Range(10, 20).Count(Function(k) g.tcDiag.Series(0)(k).Color = Colours.getColour(Colours.vbEDGray)))
                          Raise(g.chkHighlightDiag, "OnClick", EventArgs.Empty)
                          Assert.Empty(green())
                      End Sub, "RoadC")
    End Sub

    ' STL Graphs: without the preset nothing changes; with "STL Overlay and LDEs" in prevSettings.cfg
    ' it brings up Parameter Diag. with that preset chosen and drawn
    <Fact> Public Sub STLGraphsDrawsItsPreset()
        WithPreset("STL Overlay and LDEs",
                   Sub(g)
                       g.ssTabs.SelectedIndex = 0
                       g.STLGraphsToolStripMenuItem.PerformClick()
                       Assert.Equal(0, g.ssTabs.SelectedIndex)
                   End Sub,
                   Sub(g)
                       g.ssTabs.SelectedIndex = 0
                       g.STLGraphsToolStripMenuItem.PerformClick()
                       Assert.Equal(1, g.ssTabs.SelectedIndex)
                       Assert.Equal("STL Overlay and LDEs", g._cbPrevSettings_1.Text)
                       Assert.Equal({"E1", "D0s"}, {g._txtOptions_1.Text, g._txtOptions_2.Text})
                       Assert.Equal(D0s, Pts(g.tcDiag).y)
                   End Sub)
    End Sub

    ''' <summary>Residual Life on a fresh form (its routines read the files chosen) over RoadA
    ''' (strained as given); returns the messages shown.</summary>
    Friend Shared Function InResidualLife(body As Action(Of frmGraphs), Optional strained As Boolean = False) As List(Of String)
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA", strained:=strained)
        Return StartTests.OnUi(Sub()
                                   StartGated(sched)
                                   InGraphs(Sub(g)
                                                g.ssTabs.SelectedIndex = 3
                                                body(g)
                                            End Sub)
                               End Sub)
    End Function

    ' Use Current and the pre-rehab folder button set the file bases Generate tests; wizard
    ' answers A No, H No choose item 4; TNZ and GMP Precedent caption the first page for their branch
    ' of updateResPre, read at its slider's 50 % on the line under the chart (TNZ: the median of the
    ' ten strains, halfway between 900 and 1000 microstrain); the sections spin fills
    ' its box and redraws. GMP models each point's own layers: Odemark on 150/100 + 20k/120/150 mm over
    ' 300/250/200/150/80 MPa gives 674.32 microstrain at k = 0 down to 394.71 at k = 9, median 509
    <Fact> Public Sub ResidualLifeFilesMethodAndPage()
        Dim shown = InResidualLife(Sub(g)
                                       g._butResCurrent_1.PerformClick()
                                       Assert.Equal(currFileBase, fileResPost)
                                       Assert.True(g.butResGenerate.Enabled)
                                       Assert.Equal(1, StartTests.Folders(Sub() g._butResSelect_0.PerformClick(), DialogResult.OK))
                                       Assert.True(File.Exists(fileResPre & "_Detail.xls"))
                                       g.butWizard.PerformClick()
                                       g._optResA_0.Checked = True : g._optResH_0.Checked = True
                                       Assert.Equal({"4", "The best method for you is Austroads Simplified Deflection"}, {CStr(g.cbResOption.SelectedIndex), g.txtResult.Text})
                                       g.cbResOption.SelectedIndex = 0
                                       Assert.Equal("Pre-Rehab", g.ssRes.TabPages(0).Text)
                                       g.ssRes.SelectedIndex = 0
                                       Assert.Equal("Implied critical subgrade strain at 50% is 950 microstrain", g.Label12.Text)
                                       ' the strains' distribution is drawn on the strain axis, which reaches the largest, 1350
                                       Assert.Equal(1350.0, g.tcResPre.Axes.Custom(1).Maximum)
                                       g.cbResOption.SelectedIndex = 1
                                       Assert.Equal("GMP Precedent", g.ssRes.TabPages(0).Text)
                                       GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g.vsSections, {New ScrollEventArgs(ScrollEventType.SmallIncrement, 1, 2)})
                                       Assert.Equal("2", g.txtSections.Text)
                                       Assert.Equal("Implied critical subgrade strain at 50% is 509 microstrain", g.Label12.Text)
                                       Dim strains = Pts(g.tcResPre).x
                                       Assert.Equal({394.71, 674.32}, {Math.Round(strains(0), 2), Math.Round(strains(9), 2)})
                                   End Sub, strained:=True)
        Assert.All(shown, Sub(m) Assert.Equal("This subroutine needs to be updated.", m))
    End Sub

    ' Deflection and Curvature: with no post-rehab file the unbound surface only says so (once per
    ' redraw); with Use Current every point's design traffic reads 2 MESA, and the weakest point's
    ' life (after the spare zero) is Fig 10.3's traffic for its 0.97 mm over those 2,000,000 ESA
    <Fact> Public Sub DeflectionCurvatureWithAndWithoutItsFile()
        Dim shown = InResidualLife(Sub(g)
                                       g.cbResOption.SelectedIndex = 4
                                       g._optResDCSurface_2.Checked = True
                                       Assert.Equal("2", g.txtCurvFac.Text)
                                       g._butResCurrent_1.PerformClick()
                                       g._optResDCSurface_0.Checked = True
                                       Assert.Equal({"Design ESA = 2000000", "2000000"}, {g.lblResDCTraffic.Text, g.txtResNf.Text})
                                       Assert.Equal(Math.Round(ELPRO_Curves.AustFig103Inv(0.97, False) / 2000000, 6), Pts(g.tcResDC, 2).x(1))
                                   End Sub)
        Assert.Equal({"File not found", "File not found"}, shown.Where(Function(m) m = "File not found"))
    End Sub

    ' The form opens wide enough for every control shown under Mono's font scaling (the custom-lines
    ' panel stands beyond, for Show Custom Lines), and its maximise button still maximises at once;
    ' Restore, and Show then Hide Mouseover, come back to that width with nothing cut (Back included);
    ' Restore puts the Parameter Diag. chart and its X Log Scale box back where they opened, the box
    ' in the chart's lower right and the chart above the options row
    <Fact> Public Sub FormOpensWideEnoughForItsControls()
        InGraphsOfOne(Sub(g)
                          Dim all As Func(Of Control, IEnumerable(Of Control)) = Nothing
                          all = Function(c) c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(all(k)))
                          Dim cut = all(g).Where(Function(c) c.Visible AndAlso Not g.frmCustom.Contains(c) AndAlso c IsNot g.frmCustom AndAlso Not g.ClientRectangle.Contains(New Drawing.Rectangle(g.PointToClient(c.PointToScreen(Drawing.Point.Empty)), c.Size))).Select(Function(c) c.Name)
                          Assert.Empty(cut)
                          Dim w = g.Width
                          Dim layout = Function() {g.tcDiag.Top, g.chkLogScaleX.Top, g.tcDiag.Right - g.chkLogScaleX.Right}
                          Dim opened = layout()
                          g._butMaximise_1.PerformClick()
                          Assert.Equal(Screen.PrimaryScreen.WorkingArea.Width, g.Width)
                          g._butMaximise_1.PerformClick()
                          Assert.Equal({w, 0}, {g.Width, cut.Count()})
                          Assert.Equal(opened, layout())
                          Assert.True(g.tcDiag.Bounds.Contains(g.chkLogScaleX.Bounds) And g.tcDiag.Bottom <= g.frmOptions.Top)
                          g.menShowMouse.PerformClick() : g.menShowMouse.PerformClick()
                          Assert.Equal({w, 0}, {g.Width, cut.Count()})
                      End Sub)
    End Sub
End Class
