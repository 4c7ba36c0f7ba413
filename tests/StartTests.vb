Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit
Imports Common.lanneRio
Imports Tests.RoadFixture
Imports Settings = WinPEGrapher.My.MySettings

' The start, Browse and opening a road through the program's own forms on roads written by
' RoadFixture. VB's default form instances are per thread, so all UI work runs on one long-lived thread;
' each test starts from fresh forms whose End handlers (mdiMain.FormClosed, frmMain.FormClosing ->
' unloadCurrent) are removed first, so disposing them cannot end the test process.
<Collection("Road")>
Public Class StartTests
    Private Shared ReadOnly Work As New BlockingCollection(Of Action)
    Private Shared ReadOnly Ui As Thread = StartUi()
    Private Const Aborted = "The analysis is not at the stage where this program can " & vbCrLf & "be used. This road will be aborted."

    Friend Shared Function StartUi() As Thread
        Dim t As New Thread(Sub()
                                For Each a In Work.GetConsumingEnumerable() : a() : Next
                            End Sub) With {.IsBackground = True}
        t.Start()
        Return t
    End Function

    Private Shared ReadOnly Property Forms As WinPEGrapher.My.MyProject.MyForms
        Get
            Return WinPEGrapher.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Runs body on the UI thread from fresh forms (current folder restored after) and
    ''' returns the texts of the message boxes it showed, each answered (Cancel unless given) by RoadFixture.MsgBoxes.</summary>
    Friend Shared Function OnUi(body As Action, Optional answer As DialogResult = DialogResult.Cancel) As List(Of String)
        Dim err As Exception = Nothing, shown As List(Of String) = Nothing, done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Dim dir = Environment.CurrentDirectory
                     Try
                         Fresh()
                         shown = MsgBoxes(body, answer)
                     Catch ex As Exception
                         err = ex
                     Finally
                         Environment.CurrentDirectory = dir
                         done.Set()
                     End Try
                 End Sub)
        Assert.True(done.Wait(TimeSpan.FromSeconds(120)), "UI thread blocked")
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
        Return shown
    End Function

    Friend Shared Sub Unhook(f As Form, handler As String, evt As String)
        If f Is Nothing Then Return
        Dim e = GetType(Form).GetEvent(evt)
        e.RemoveEventHandler(f, [Delegate].CreateDelegate(e.EventHandlerType, f, f.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance)))
    End Sub

    Friend Shared Sub Fresh()
        Unhook(Forms.m_frmMain, "frmMain_FormClosing", "FormClosing")
        Unhook(Forms.m_mdiMain, "mdiMain_FormClosed", "FormClosed")
        Forms.frmMain = Nothing : Forms.frmSchedule = Nothing : Forms.frmLoading = Nothing : Forms.mdiMain = Nothing
        Application.DoEvents()
        WinPEGrapher.modDecl.quitApplication = False : Excel.dlgError = False
        WinPEGrapher.modDecl.fileResPre = Nothing : WinPEGrapher.modDecl.fileResPost = Nothing
    End Sub

    ''' <summary>The start: mdiMain shown (its Load runs) from a new current folder holding
    ''' c:/Temp/WinPEGrapher.ini that names sched (no ini if sched is Nothing).</summary>
    Friend Shared Sub Start(sched As String)
        Dim cwd = NewSchedule(), ini = Path.Combine(cwd, "c:", "Temp")
        Directory.CreateDirectory(ini)
        If sched IsNot Nothing Then File.WriteAllText(Path.Combine(ini, "WinPEGrapher.ini"), sched)
        Environment.CurrentDirectory = cwd
        Forms.mdiMain.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Runs action while a timer (its ticks run inside the modal loop) answers the folder
    ''' dialog, Mono's CommonDialog form "DialogForm", with result; returns how many it answered.</summary>
    Friend Shared Function Folders(action As Action, result As DialogResult) As Integer
        Dim n = 0
        Using t As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "DialogForm" AndAlso x.Visible).ToList()
                                       f.DialogResult = result : n += 1
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return n
    End Function

    Friend Shared Function Listed() As String()
        Return Forms.frmSchedule.listSched.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    ''' <summary>frmMain's chart headed title: its first series as (x, y) rounded.</summary>
    Friend Shared Function Chart(title As String) As (x As Double(), y As Double())
        Dim s = Forms.m_frmMain.Controls.OfType(Of Steema.TeeChart.TChart).Single(Function(c) c.Header.Text = title).Series(0)
        Dim r = Enumerable.Range(0, s.XValues.Count)
        Return (r.Select(Function(i) Math.Round(s.XValues(i), 6)).ToArray(), r.Select(Function(i) Math.Round(s.YValues(i), 6)).ToArray())
    End Function

    ' square-wave charts: point k (at k/10 km) holds from halfway to its neighbours, the last value closes at 0.9
    Private Shared ReadOnly Steps As Double() = {0.0}.Concat(Enumerable.Range(1, 9).Select(Function(k) k / 10 - 0.05)).Concat({0.9}).Select(Function(x) Math.Round(x, 6)).ToArray()

    <Fact> Public Sub StartListsTheRoadsOfTheIniFolder()
        Dim sched = NewSchedule()
        WriteRoad(sched, "RoadA") : WriteRoad(sched, "RoadB", stage:=1)
        Assert.Empty(OnUi(Sub()
                              Start(sched)
                              Assert.Equal({"RoadA :- RoadA (15/03/2023)", "RoadB :- RoadB (15/03/2023)"}, Listed())
                              Assert.True(Forms.frmSchedule.Visible)
                              Assert.Null(Forms.m_frmMain)
                          End Sub))
    End Sub

    <Fact> Public Sub StartOpensTheOnlyRoadAtOnce()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Solo")
        Assert.Empty(OnUi(Sub()
                              Start(sched)
                              Assert.True(Forms.m_frmMain?.Visible)
                              Assert.Equal(LibPath("/" & Path.GetFileName(sched) & "/Solo/Solo_Detail.xls"), Forms.frmMain.Text)
                              Assert.Equal(D0s.Concat({D0s(9)}), Chart("D0s").y)
                          End Sub))
    End Sub

    <Fact> Public Sub BrowseListsTheRoadsOfTheChosenFolder()
        Dim sched = NewSchedule(), last = Settings.Default.lastDir
        WriteRoad(sched, "RoadA") : WriteRoad(sched, "RoadB")
        Try
            Assert.Empty(OnUi(Sub()
                                  Start(Nothing)
                                  Assert.Empty(Listed())
                                  ' the dialog starts at lastDir (as Browse saves it) and is accepted there
                                  Settings.Default.lastDir = LibPath(sched) & "\"
                                  Assert.Equal(1, Folders(Sub() Forms.frmSchedule.butBrowse.PerformClick(), DialogResult.OK))
                                  Assert.Equal({"RoadA :- RoadA (15/03/2023)", "RoadB :- RoadB (15/03/2023)"}, Listed())
                                  Assert.Null(Forms.m_frmMain)
                              End Sub))
        Finally
            Settings.Default.lastDir = last : Settings.Default.Save()
        End Try
    End Sub

    <Fact> Public Sub OpeningARoadChartsItsPoints()
        Dim sched = NewSchedule()
        WriteRoad(sched, "Even") : WriteRoad(sched, "Split", split:=True)
        Assert.Empty(OnUi(Sub()
                              Start(sched)
                              With Forms.frmSchedule
                                  .listSched.SelectedNode = .listSched.Nodes(1)
                                  .ListSched_DoubleClick(.listSched, EventArgs.Empty)
                                  Assert.False(.Visible)
                              End With
                              Assert.EndsWith(LibPath("/Split/Split_Detail.xls"), Forms.frmMain.Text)
                              Assert.Equal(Steps, Chart("D0s").x)
                              Assert.Equal(D0s.Concat({D0s(9)}), Chart("D0s").y)
                              ' overlays: first half 0 40 0 0 0, second half (split) 50 60 50 60 50
                              Assert.Equal(Steps, Chart("Overlay Granular RPP").x)
                              Assert.Equal({0.0, 40, 0, 0, 0, 50, 60, 50, 60, 50, 50}, Chart("Overlay Granular RPP").y)
                          End Sub))
    End Sub

    <Fact> Public Sub RoadAtStageOneIsRefused()
        Dim sched = NewSchedule(), answered = 0
        WriteRoad(sched, "RoadA") : WriteRoad(sched, "Early", stage:=1)
        ' refused with its message, then Browse's folder dialog opens: cancelled, the list stays
        Assert.Equal({Aborted}, OnUi(Sub()
                                         Start(sched)
                                         With Forms.frmSchedule
                                             .listSched.SelectedNode = .listSched.Nodes(0)
                                             Assert.StartsWith("Early :- ", .listSched.SelectedNode.Text)
                                             answered = Folders(Sub() .ListSched_DoubleClick(.listSched, EventArgs.Empty), DialogResult.Cancel)
                                             Assert.True(.Visible)
                                             Assert.Equal(2, .listSched.Nodes.Count)
                                         End With
                                         Assert.Null(Forms.m_frmMain)
                                         Assert.False(Excel.dlgError)
                                     End Sub))
        Assert.Equal(1, answered)
    End Sub
End Class
