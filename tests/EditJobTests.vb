Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Common.lanneRio
Imports Tests.RoadFixture
Imports Tests.MainJobTests
Imports M = WinPEGrapher.modDecl

' Edit > Sections as text, Edit > Test Pits, Locate Test Pit Sites and Auto Section by overlay,
' through frmMain's menus on RoadFixture roads; frmView and the InputBox are answered inside their modal loops.
<Collection("Road")>
Public Class EditJobTests
    Private Shared ReadOnly Property Forms As WinPEGrapher.My.MyProject.MyForms
        Get
            Return WinPEGrapher.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Clicks item; its frmView shows text (returned) and is left with edit, or Escape when edit is Nothing.</summary>
    Private Shared Function View(item As ToolStripMenuItem, edit As String) As String
        Dim seen = ""
        Modal("frmView", Sub(v)
                             seen = v.rtbOutput.Text
                             If edit Is Nothing Then
                                 v.GetType().GetMethod("frmView_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(v, {v, New KeyEventArgs(Keys.Escape)})
                             Else
                                 v.rtbOutput.Text = edit : v.Close()
                             End If
                         End Sub, Sub() item.PerformClick())
        Return seen
    End Function

    <Fact> Public Sub SectionsAsTextLeaveExactlyTheListedBreaks()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo", breaks:={0.25, 0.45})
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' Escape drops the edit and gives frmMain back
                                         Assert.Equal(".25" & vbCrLf & ".45" & vbCrLf, View(f.menEditSections, Nothing))
                                         Assert.True(f.Enabled AndAlso Forms.mdiMain.Enabled)
                                         Assert.Equal({"0-0.25", "0.25-0.45", "0.45-0.9"}, Sections())
                                         ' the first dropped, two added after the last (lines typed under Mono end in LF)
                                         View(f.menEditSections, "0.45" & vbLf & "0.65" & vbLf & "0.85")
                                         Assert.Equal({"0-0.45", "0.45-0.65", "0.65-0.85", "0.85-0.9"}, Sections())
                                         ' those before and after the one listed dropped
                                         View(f.menEditSections, "0.65")
                                         Assert.Equal({"0-0.65", "0.65-0.9"}, Sections())
                                         M.sectionsMod = False
                                     End Sub))
        LoadRoad(LibPath(Path.Combine(sched, "Solo", "Solo")))
        Assert.Equal({"0-0.65", "0.65-0.9"}, Sections())
    End Sub

    <Fact> Public Sub TestPitsEditOpensAndSavesTheFile()
        Dim sched = NewSchedule(), tp = Path.Combine(sched, "Solo", "Solo_TPCores.txt")
        WriteRoad(sched, "Solo")
        File.WriteAllText(tp, "2,0.3,R" & vbCrLf)
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         Assert.Equal("2,0.3,R" & vbCrLf, View(f.menEditTestPits, "2,0.5,R" & vbLf & "1,0.7,R"))
                                         Assert.Equal({0.5, 0.5, 0.5, 0.7, 0.7, 0.7}, Enumerable.Range(0, 6).Select(Function(i) M.tcChart(0).Series(3).XValues(i)))
                                     End Sub))
        Assert.Equal({"2,0.5,R", "1,0.7,R"}, File.ReadAllLines(tp))
    End Sub

    <Fact> Public Sub LocateTestPitsWritesTheSites()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo", split:=True)
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         Modal("frmOverlay", Sub(o)
                                                                 o.tvOverlays.SelectedNode = o.tvOverlays.Nodes("_" & Excel_LUV.detailLUV.overlayGranularRPP)
                                                                 o.butOK.PerformClick()
                                                             End Sub, Sub() f.menOverlay.PerformClick())
                                         Modal("Form", Sub(b)
                                                           CType(b, Form).Controls.OfType(Of TextBox).Single().Text = "2"
                                                           b.AcceptButton.PerformClick()
                                                       End Sub, Sub() f.menTestpits.PerformClick())
                                     End Sub))
        ' the best scores: overlay 60 at 0.6 and 0.8
        Assert.Equal({"2,0.6,L", "2,0.8,L"}, File.ReadAllLines(Path.Combine(sched, "Solo", "Solo_TPCores.txt")))
    End Sub

    <Fact> Public Sub AutoSectionByOverlayDrawsTheSections()
        Dim sched = NewSchedule()
        ' the surfacing changes at 0.45: a locked break inserted without overlays
        WriteRoad(sched, "Solo", surface2:="AC")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Forms.frmMain.menAutoOverlay.PerformClick()
                                         Assert.Equal({"0-0.45L", "0.45-0.9"}, Sections())
                                         Assert.Equal(0.45, M.tcChart(0).Series(1).XValues(0))
                                         ' overlays 40 40 100 100 100 after 0.45: no three-part split, the two-part one breaks at 0.65
                                         For k = 5 To 9
                                             Excel.dataDetail.Rows(k)(ELXD.overlayGraph) = If(k < 7, 40.0, 100.0)
                                         Next
                                         Forms.frmMain.drawSections()
                                         Forms.frmMain.menAutoOverlay.PerformClick()
                                         Assert.Equal({"0-0.45L", "0.45-0.65", "0.65-0.9"}, Sections())
                                         M.sectionsMod = False
                                     End Sub))
    End Sub

    <Fact> Public Sub LockedModelEndSplitsARoadWithNoSections()
        ' no construction rows yet: one over the road's 0-0.9 is made, then split at the locked model end
        LoadRoad(WriteRoad(NewSchedule()))
        Excel.dataConstruction.Rows.Clear() : Excel.numConstruct = 0
        Excel.dataModel.Rows(0)(Excel_LUV.modelLUV.LockConst) = "True"
        NoMsgBox(Sub() ELXD.checkLockedSections())
        Assert.Equal({0.0, 0.45, 0.9}, Bounds())
    End Sub

    <Fact> Public Sub CriticalLayerAndDeviationCoverEveryPoint()
        LoadRoad(WriteRoad(NewSchedule()))
        ' layer 2 at every point but the first, which has 4: the highest over all ten points
        Excel.dataDetail.Rows(0)(Excel_LUV.detailLUV.criticalLayerRPP) = 4.0
        Assert.Equal(4, ELXD.getCriticalLayer(CShort(Excel_LUV.detailLUV.criticalLayerRPP)))
        ' d0s at even spacing, interior points 1..8: root mean square of the larger of value / mean of
        ' neighbours and its inverse = 1.567
        Assert.Equal(1.567, CDbl(ELXD.calcDeviation(CShort(Excel_LUV.detailLUV.d0s))), 3)
    End Sub
End Class
