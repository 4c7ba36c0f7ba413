Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Tests.RoadFixture
Imports Tests.StartTests

' Add Files, the schedule list, Refresh Road Names and Defaults through frmSchedule's own handlers, on roads
' written by RoadFixture and listed by the start (ini naming the folder).
<Collection("Road")>
Public Class ScheduleJobTests
    ''' <summary>
    ''' Suffix of every listed node's text after the road name; {0} takes the road's name, so
    ''' "RoadA" is listed as "RoadA" followed by this suffix with "RoadA" in it.
    ''' </summary>
    Private Const Title = " :- {0} (15/03/2023)"

    ''' <summary>
    ''' Looked up on every access rather than cached, so after the forms are reset each test gets
    ''' the frmSchedule created for its own run.
    ''' </summary>
    Private Shared ReadOnly Property Sched As WinPEGrapher.frmSchedule
        Get
            Return WinPEGrapher.My.MyProject.Forms.frmSchedule
        End Get
    End Property

    ''' <summary>Holds Ctrl/Shift down as Mono's X11 keyboard state records it (Control.ModifierKeys,
    ''' read by My.Computer.Keyboard).</summary>
    Private Shared Sub Hold(ctrl As Boolean, shift As Boolean)
        ' Works only under Mono's X11 backend: elsewhere GetType returns Nothing and the next line
        ' throws.
        Dim x11 = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim kb = x11.GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' The table is an array, so writing into it changes the state the driver reports to
        ' Control.ModifierKeys without any real key event.
        Dim keys = CType(kb.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb), Byte())
        ' Indexed by virtual-key code (&H10 Shift, &H11 Control); the high bit &H80 marks the key
        ' as down and 0 as released.
        keys(&H10) = If(shift, &H80, 0) : keys(&H11) = If(ctrl, &H80, 0)
    End Sub

    ''' <summary>A left click on node i as the tree sends it: selection at mouse down, NodeMouseClick, Click.</summary>
    Private Shared Sub ClickNode(i As Integer, Optional ctrl As Boolean = False, Optional shift As Boolean = False)
        ' Selection is set before the handlers run because the tree selects at mouse down, and the
        ' handlers read the selected node and the modifier keys.
        Dim t = Sched.listSched, n = t.Nodes(i)
        Hold(ctrl, shift)
        Try
            t.SelectedNode = n
            ' A single left click placed at the node's top-left corner, as the tree would report
            ' it.
            Handler("listSched_NodeMouseClick", t, New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, n.Bounds.X, n.Bounds.Y))
            Handler("listSched_Click", t, EventArgs.Empty)
        Finally
            ' Released in Finally so that a failing assertion or handler cannot leave Ctrl or
            ' Shift down for later clicks and tests.
            Hold(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Calls the form's event handler by name, whether or not it is public, on the current Sched
    ''' instance; an exception the handler throws comes back wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Sub Handler(name As String, ParamArray args As Object())
        GetType(WinPEGrapher.frmSchedule).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Sched, args)
    End Sub

    ''' <summary>
    ''' One character per node in list order, "x" for checked and "-" for unchecked; "x-x" means the
    ''' first and third roads are checked.
    ''' </summary>
    Private Shared Function Checked() As String
        Return String.Concat(Sched.listSched.Nodes.Cast(Of TreeNode).Select(Function(n) If(n.Checked, "x", "-")))
    End Function

    <Fact> Public Sub ListClicksCheckRangesAndRemove()
        Dim s = NewSchedule()
        ' The three roads are listed in the order A, B, C, so node indexes 0 to 2 map to them.
        WriteRoad(s, "RoadA") : WriteRoad(s, "RoadB") : WriteRoad(s, "RoadC")
        Assert.Empty(OnUi(Sub()
                              Start(s)
                              With Sched
                                  ' A plain click only selects A and makes it the anchor: nothing
                                  ' is checked, but Select and Remove become enabled.
                                  ClickNode(0)
                                  Assert.True(.butSelect.Enabled AndAlso .butRemove.Enabled)
                                  Assert.Equal("---", Checked())
                                  ClickNode(2, shift:=True)              ' range from the anchor A
                                  Assert.Equal("xxx", Checked())
                                  Assert.Equal("Remove Checked", .butRemove.Text)
                                  ClickNode(1, ctrl:=True)               ' toggle B
                                  Assert.Equal("x-x", Checked())
                                  ' Ctrl+Shift from the last clicked node B back to A clears both,
                                  ' and C stays checked.
                                  ClickNode(0, ctrl:=True, shift:=True)  ' uncheck the range B..A
                                  Assert.Equal("--x", Checked())
                                  ' With checks present, Remove deletes only the checked node C
                                  ' and keeps the selected one.
                                  .butRemove.PerformClick()
                                  Assert.Equal({"RoadA" & String.Format(Title, "RoadA"), "RoadB" & String.Format(Title, "RoadB")}, Listed())
                                  ' none is checked now: Remove takes the selected node again
                                  Assert.Equal("Remove Selected", .butRemove.Text)
                                  ClickNode(1)
                                  .butRemove.PerformClick()
                                  Assert.Equal({"RoadA" & String.Format(Title, "RoadA")}, Listed())
                                  ' A Ctrl click checks A, and Clear then empties the whole list,
                                  ' so the buttons go back to disabled and the Remove caption
                                  ' resets.
                                  ClickNode(0, ctrl:=True)
                                  .butClear.PerformClick()
                                  Assert.Empty(Listed())
                                  Assert.False(.butSelect.Enabled OrElse .butRemove.Enabled)
                                  Assert.Equal("Remove Selected", .butRemove.Text)
                              End With
                          End Sub))
    End Sub

    <Fact> Public Sub RefreshRereadsTitlesStatusAndScheduleFile()
        Dim s = NewSchedule(), txt = Path.Combine(s, "schedule.txt")
        WriteRoad(s, "RoadA") : WriteRoad(s, "RoadB")
        Assert.Empty(OnUi(Sub()
                              Start(s)
                              ' RoadB drops to stage 1; the schedule file is stale but newer than every workbook
                              WriteRoad(s, "RoadB", stage:=1)
                              ' The file is written after the workbooks, so it is the newest
                              ' source, yet its titles and its stage for RoadB must not survive
                              ' the refresh.
                              File.WriteAllLines(txt, {"\RoadA|Stale|1", "\RoadB|Old|3"})
                              Sched.menRefresh.PerformClick()
                              Assert.Equal({"RoadA" & String.Format(Title, "RoadA"), "RoadB" & String.Format(Title, "RoadB")}, Listed())
                              ' Status images follow the stage reread from the workbooks: stage 3
                              ' for RoadA gives Status2, and stage 1 for RoadB gives Status0.
                              Assert.Equal({"Status2", "Status0"}, Sched.listSched.Nodes.Cast(Of TreeNode).Select(Function(n) n.ImageKey))
                              Assert.True(Sched.Enabled)
                              Assert.False(WinPEGrapher.My.MyProject.Forms.frmLoading.Visible)
                          End Sub))
        ' Checked after the UI work: the rewritten file holds one "\name|title|stage" line per
        ' road, taken from the workbooks.
        Assert.Equal({"\RoadA|RoadA (15/03/2023)|3", "\RoadB|RoadB (15/03/2023)|1"}, File.ReadAllLines(txt))
    End Sub

    <Fact> Public Sub DefaultsResetTheDisplayOptions()
        Assert.Empty(OnUi(Sub()
                              Start(Nothing)
                              ' Every option from 1 to 7 is set to 9, a value the defaults never
                              ' use, so each reset shows in the result.
                              For i = 1 To 7 : WinPEGrapher.modDecl.displayOpt(i) = 9 : Next
                              Sched.MenOptDef.PerformClick()
                              ' Skip(1) leaves out index 0, which the loop never set, so the
                              ' expected values line up with options 1 to 7.
                              Assert.Equal({1, 1, 0, 1, 0, 1, 0}, WinPEGrapher.modDecl.displayOpt.Skip(1))
                          End Sub))
    End Sub

    <Fact> Public Sub AddFilesOnAFolderWithoutRoadsThenTwiceOnTheSameRoads()
        ' The saved lastDir is kept so that Finally can put it back after Browse overwrites it.
        Dim s = NewSchedule(), empty = NewSchedule(), cfg = WinPEGrapher.My.MySettings.Default, last = cfg.lastDir
        WriteRoad(s, "RoadA") : WriteRoad(s, "RoadB")
        Try
            ' The only message box comes from the folder with no roads; every later Browse must
            ' show none.
            Assert.Equal({"No files found in this folder."}, OnUi(Sub()
                                                                      Start(Nothing)
                                                                      cfg.lastDir = LibPath(empty) & "\"
                                                                      Folders(Sub() Sched.butBrowse.PerformClick(), DialogResult.OK)
                                                                      Assert.True(Sched.listSched.Visible AndAlso Sched.Enabled)
                                                                      Assert.False(Sched.lblProgress.Visible)
                                                                      ' the second time every road is listed already
                                                                      cfg.lastDir = LibPath(s) & "\"
                                                                      ' The second pass over the same folder must add no
                                                                      ' duplicate nodes.
                                                                      For i = 1 To 2
                                                                          Folders(Sub() Sched.butBrowse.PerformClick(), DialogResult.OK)
                                                                          Assert.Equal({"RoadA" & String.Format(Title, "RoadA"), "RoadB" & String.Format(Title, "RoadB")}, Listed())
                                                                      Next
                                                                      ' RoadA's own folder: the road listed already keeps its one node
                                                                      cfg.lastDir = LibPath(Path.Combine(s, "RoadA")) & "\"
                                                                      Folders(Sub() Sched.butBrowse.PerformClick(), DialogResult.OK)
                                                                      Assert.Equal({"RoadA" & String.Format(Title, "RoadA"), "RoadB" & String.Format(Title, "RoadB")}, Listed())
                                                                  End Sub))
        Finally
            ' Saved again so that the persisted settings do not keep a test folder for later runs.
            cfg.lastDir = last : cfg.Save()
        End Try
    End Sub
End Class
