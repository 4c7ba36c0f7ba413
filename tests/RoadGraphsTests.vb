Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Tests.RoadFixture
Imports Tests.MainJobTests
Imports M = WinPEGrapher.modDecl
Imports LUV = Common.lanneRio.Excel_LUV

' frmMain and frmCustom: a move on an emptied chart, Shift+click at the road's end, Network from
' frmCustom, and the shortcut keys once a second window has closed.
<Collection("Road")>
Public Class RoadGraphsTests
    ''' <summary>
    ''' Returns the program's own My.Forms collection, so frmMain and frmView below are the same
    ''' default instances the program's code works with.
    ''' </summary>
    Private Shared ReadOnly Property Forms As WinPEGrapher.My.MyProject.MyForms
        Get
            Return WinPEGrapher.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Takes node n out of frmCustom c's selected list through its own button.</summary>
    Private Shared Sub Deselect(c As Object, n As TreeNode)
        ' c is late-bound (As Object), so these members are looked up at run time. nodeClick is
        ' called directly with the node so that frmCustom treats it as clicked before butDeselect
        ' acts on it.
        c.tvSelected.SelectedNode = n : c.nodeClick(c.tvSelected, n) : c.butDeselect.PerformClick()
    End Sub

    <Fact> Public Sub CustomWithChartsRemovedDrawsTheRestAndReadsOut()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         Modal("frmCustom", Sub(c)
                                                                ' Each pass takes whatever node is last at that
                                                                ' moment, so three passes remove the last three
                                                                ' entries one after another.
                                                                For i = 1 To 3 : Deselect(c, c.tvSelected.Nodes(c.tvSelected.Nodes.Count - 1)) : Next
                                                                c.butOK.PerformClick()
                                                            End Sub, Sub() f.menCustom.PerformClick())
                                         ' With 26 graphs in use, the zero-based tcChart(26) in
                                         ' the loop below lies past the charts now drawn.
                                         Assert.Equal(26, M.numGraphs)
                                         ' a move still reaching a chart the rebuild emptied, then one on D0s
                                         For Each c In {M.tcChart(26), ChartOf("D0s")}
                                             ' x is the same fraction of the chart's pixel width
                                             ' as 0.3 km is of the 0.9 km road. For example, a
                                             ' width of 900 gives 300.
                                             Handler("tcChart_MouseMove", c, New MouseEventArgs(MouseButtons.None, 0, CInt(0.3 / 0.9 * M.tcChart(0).Width), 10, 0))
                                         Next
                                         ' Point k = 3 lies at 0.3 km, and the fixture puts odd k
                                         ' on lane R.
                                         Assert.Equal("Station: 0.3 (R)", f.sbStatus.Items(4).Text)
                                     End Sub))
    End Sub

    <Fact> Public Sub ShiftClickAtTheRoadsEndDeletesNothing()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo", breaks:={0.25, 0.45})
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain
                                         ' The menu handler is called only while the menu is
                                         ' unchecked, so an edit mode that is already on stays as
                                         ' it is.
                                         If Not f.menEditMode.Checked Then f.menEditMode_Click(f.menEditMode, EventArgs.Empty)
                                         ' the road's end 0.9 is nearer than the break 0.45; next to 0.45 the break goes
                                         Press(MouseButtons.Left, 0.74, shift:=True)
                                         ' Nothing is deleted: 0.74 is 0.16 from the end at 0.9
                                         ' but 0.29 from the break at 0.45.
                                         Assert.Equal({"0-0.25", "0.25-0.45", "0.45-0.9"}, Sections())
                                         Press(MouseButtons.Left, 0.47, shift:=True)
                                         ' 0.47 is only 0.02 from 0.45. That break goes, and its
                                         ' two neighbours merge into 0.25-0.9.
                                         Assert.Equal({"0-0.25", "0.25-0.9"}, Sections())
                                         ' modDecl state is shared across tests, so the flag is
                                         ' reset here before leaving.
                                         M.sectionsMod = False
                                     End Sub))
    End Sub

    <Fact> Public Sub NetworkFromCustomSharesTheEditedSet()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA") : WriteRoad(sched, "RoadB")
        ' Every message box is answered Yes, and the last text shown must report the single other
        ' file that Network rewrote.
        Assert.Equal("1 file(s) updated.", StartTests.OnUi(Sub()
                                                               Open(sched)
                                                               Dim f = Forms.frmMain
                                                               f.menDisplay_Click(M.menDisplay(4), EventArgs.Empty)
                                                               Modal("frmCustom", Sub(c)
                                                                                      ' Nodes.Find with False searches only the top level
                                                                                      ' for the key "_" plus E2's Detail position. Its
                                                                                      ' first match is removed.
                                                                                      Deselect(c, c.tvSelected.Nodes.Find("_" & LUV.detailLUV.E2, False)(0))
                                                                                      c.butNetwork.PerformClick()
                                                                                      c.butCancel.PerformClick()
                                                                                  End Sub, Sub() f.menCustom.PerformClick())
                                                           End Sub, DialogResult.Yes).Last())
        ' Cfg is read from the road the edit was not made on.
        Dim b = Cfg(sched, "RoadB")
        Assert.Equal({"Custom", "11 ", "E1", "CBR"}, {b(0), b(1), b(2), b(4)}.Select(Function(l) Split(l, ",")(0)))
        ' RoadA's settings must match RoadB's line for line.
        Assert.Equal(Cfg(sched, "RoadA"), b)
    End Sub

    ' Mono focuses no window once the focused one closes, and takes keys only to the focused window: frmMain
    ' (its KeyPreview) must hold the focus again after View Data closed with Escape and after the Save dialog
    <Fact> Public Sub GraphsTakeTheKeysBackAfterASecondWindowCloses()
        ' The exported picture is written inside the temporary schedule folder.
        Dim sched = NewSchedule(), bmp = Path.Combine(sched, "pic.bmp")
        WriteRoad(sched, "Solo")
        Assert.Empty(StartTests.OnUi(Sub()
                                         Open(sched)
                                         Dim f = Forms.frmMain, v = Forms.frmView
                                         ' A right Shift+click at 0.3 km opens View Data, and that
                                         ' window takes the focus away from frmMain.
                                         Press(MouseButtons.Right, 0.3, shift:=True)
                                         Assert.False(f.ContainsFocus)
                                         ' frmView_KeyDown is private, so it is reached through
                                         ' reflection and given an Escape key event as if Escape
                                         ' had been pressed.
                                         v.GetType().GetMethod("frmView_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(v, {v, New KeyEventArgs(Keys.Escape)})
                                         Assert.True(v.IsDisposed AndAlso f.ContainsFocus)
                                         ' SaveTo clicks Export and answers the save dialog with
                                         ' the path in bmp.
                                         GraphsJobTests.SaveTo(Sub() f.menExport.PerformClick(), bmp)
                                         Assert.True(f.ContainsFocus)
                                     End Sub))
    End Sub
End Class
