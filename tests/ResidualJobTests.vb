Imports System.Windows.Forms
Imports Xunit
Imports Common.lanneRio
Imports Tests.RoadFixture
Imports Tests.GraphsJobTests
Imports Tests.GraphsPanelTests
Imports WinPEGrapher

' The Residual Life pages on a road with subgrade strains, curvature and layers
' (RoadFixture strained:=True: strains 600-1350 microstrain, CBR strains / 100).
<Collection("Road")>
Public Class ResidualJobTests
    ' Post-Rehab, Supplementary Checks and Deflection and Curvature count the chosen road's list,
    ' Kauri's eight points while Totara's ten are open. GMP Nf 2,000,000 allows 841.58 microstrain,
    ' between Kauri's 750 and 900 (the 3rd and 4th of 8 at 28.6 and 42.9 %): 37 % achieved; 95 %
    ' takes 1332.5 microstrain, whose life (18 years) lies between those of 1300 and 1350. The
    ' supplementary final lives are those eight, the shortest exceeded by 100 % of the road. The
    ' eight deflection lives (after one spare zero) put 25 years between the two longest: 13.6 % of
    ' the road lives longer
    <Fact> Public Sub PostRehabSupplementaryAndDeflectionCountTheChosenRoad()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Kauri", strained:=True, points:=8) : WriteRoad(sched, "Totara")
        Dim shown = StartTests.OnUi(Sub()
                                        MainJobTests.Open(sched, gated:=True)
                                        InGraphs(Sub(g)
                                                     g.ssTabs.SelectedIndex = 3
                                                     g._butResCurrent_1.PerformClick()
                                                 End Sub)
                                        Forms.frmMain.butNextGraph_Click(Forms.frmMain.butNextGraph, EventArgs.Empty)
                                        Assert.Equal(10, Excel.numPoints)
                                        InGraphs(Sub(g)
                                                     g.ssTabs.SelectedIndex = 3
                                                     g.butWizard.PerformClick()
                                                     g.cbResOption.SelectedIndex = 3
                                                     g.ssRes.SelectedIndex = 2
                                                     Type(g.txtResGMPNf, "2000000")
                                                     Assert.Equal({"37", "18"}, {g.lblResAchRel.Text, g.lblResLife.Text})
                                                     Dim lives = Pts(g.tcResPost, 4).x
                                                     Assert.Equal(8, lives.Length)
                                                     g.ssRes.SelectedIndex = 5
                                                     Dim supp = Pts(g.tcSupp, 5)
                                                     Assert.Equal(lives.OrderBy(Function(v) v), supp.x)
                                                     Assert.Equal({100.0, 0.0}, {supp.y.First(), supp.y.Last()})
                                                     g.cbResOption.SelectedIndex = 4
                                                     g._optResDCSurface_2.Checked = True
                                                     Assert.Single(Pts(g.tcResDC, 2).x, 0.0)
                                                     Assert.StartsWith("13.6% of the Road", g.lblResDC.Text)
                                                 End Sub)
                                    End Sub)
        Assert.Equal({"This subroutine needs to be updated."}, shown)
    End Sub

    ' Pre-Rehab and GMP Precedent with no file chosen: the message, then nothing drawn
    <Fact> Public Sub PreRehabAndGMPWithoutAFileStopAfterTheMessage()
        Dim shown = InResidualLife(Sub(g)
                                       g.butWizard.PerformClick()
                                       g.cbResOption.SelectedIndex = 0
                                       g.ssRes.SelectedIndex = 0
                                       g.cbResOption.SelectedIndex = 1
                                       g.txtSections.Text = "2"
                                       Assert.All(Enumerable.Range(0, g.tcResPre.SeriesCount), Sub(k) Assert.Empty(Pts(g.tcResPre, k).x))
                                   End Sub)
        Assert.Equal({"File not found", "File not found"}, shown)
    End Sub

    ' The open road chosen for both pages is read once (its message); typing Past ESA on Pre-Rehab,
    ' then on GMP Precedent, reads it from memory and shows no message
    <Fact> Public Sub TypingPastESAReadsTheRoadHeld()
        Dim shown = InResidualLife(Sub(g)
                                       g._butResCurrent_0.PerformClick()
                                       g._butResCurrent_1.PerformClick()
                                       g.butWizard.PerformClick()
                                       g.cbResOption.SelectedIndex = 0
                                       g.ssRes.SelectedIndex = 0
                                       Type(g.txtResPreNp, "2000000")
                                       g.cbResOption.SelectedIndex = 1
                                       Type(g.txtResPreNp, "2000000")
                                       Assert.Equal(10, Pts(g.tcResPre).x.Length)
                                   End Sub, strained:=True)
        Assert.Equal({"This subroutine needs to be updated."}, shown)
    End Sub

    ' Testpit Information shows the post-rehab road's CBR at its slider's percentage (getParam's
    ' rank: 50 % of 10 is the 5th smallest, 9) and Na from it at depth 264; a custom 20 % (the 2nd,
    ' 6.5) redraws both: 120 * 10^(264 / (219 - 211 log 6.5 + 58 log² 6.5 = 85.80)) = 143,214
    <Fact> Public Sub TestpitTakesTheChosenRoadsCBR()
        InResidualLife(Sub(g)
                           g._butResCurrent_1.PerformClick()
                           g.butWizard.PerformClick()
                           g.ssRes.SelectedIndex = 1
                           Assert.Equal("9", g.txtResNoPreCBR.Text)
                           Type(g.txtResNoPreDepth, "264")
                           Assert.Equal("669178", g.txtResNoPreNa.Text)
                           MainJobTests.Modal("Form", Sub(b)
                                                          CType(b, Form).Controls.OfType(Of TextBox).Single().Text = "20"
                                                          b.AcceptButton.PerformClick()
                                                      End Sub, Sub() g.butResNoPreTermCustom.PerformClick())
                           Assert.Equal({"6.5", "143214"}, {g.txtResNoPreCBR.Text, g.txtResNoPreNa.Text})
                       End Sub, strained:=True)
    End Sub

    Private Shared ReadOnly Property Forms As WinPEGrapher.My.MyProject.MyForms
        Get
            Return WinPEGrapher.My.MyProject.Forms
        End Get
    End Property
End Class
