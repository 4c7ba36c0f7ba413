' Lists schedule folders in a tree view and hands the chosen one to the main graphing form.
' Browsing for a folder, or opening history, runs buildList, which turns each file found by
' DirSearch into a node keyed by its parent directory; loadRoadName then titles each node and sets
' its icon from that folder's _Data.xls through Excel.getGraphTitle. Selecting a node sets the
' shared Excel.inFileBase, loads the workbooks and checks the stage in getExcelInfo; if that
' passes, runModel loads the graph configuration and shows frmMain. State is shared through
' globals such as reportDir, currentDir, Excel.inFileBase and Excel.dlgError. The Remove button's
' caption doubles as its mode flag.
Imports System.ComponentModel
Imports Common
Imports Common.lanneRio

Partial Friend Class frmSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Anchor for Shift and Ctrl+Shift range clicks in listSched_NodeMouseClick; it is set on the
    ''' first node click and moved to the clicked node after every click.
    ''' </summary>
    Public previousNode As TreeNode

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Makes this form a child of mdiMain and shows the parent, so constructing the form is
        ' enough to put it on screen inside the main window.
        Me.MdiParent = mdiMain
        mdiMain.Show()
    End Sub
    ''' <summary>
    ''' Adds a node for each directory holding files that DirSearch.buildFileList finds under
    ''' reportDir, then titles it through loadRoadName. Nodes are keyed by full directory path and
    ''' the list is not cleared first, so browsing again appends to the existing nodes, while a
    ''' folder already present is reused rather than duplicated.
    ''' </summary>
    Public Sub buildList()
        Dim Ch As Boolean
        Dim i As Integer

        ' Disable while loading is taking place.
        Me.Enabled = False

        ' An empty reportDir means no folder has been chosen, so nothing is listed.
        If reportDir = "" Then
            ' Might want to check is reportDir is the same as that given in settings.
            Exit Sub
        End If

        ' The tree is hidden during loading and lblProgress is shown in its place; both are
        ' swapped back at the end.
        listSched.Visible = False
        lblProgress.Visible = True

        DirSearch.buildFileList(reportDir, lblProgress)

        lblProgress.Text = "Loading Road Names..."
        Application.DoEvents()

        Dim newNode As TreeNode, ChildDir As String, FoundSim As Boolean

        '  Init progress bar on form
        frmLoading.SetupLoad(0, DirSearch.lstFiles.Count, 0, "Please Wait - Obtaining Schedule Headers...", Nothing)


        ' numInFiles and currInFile are shared fields, not locals. UpdateLoad gets the 0-based
        ' index, so with 10 files the bar ends at 9 of a maximum of 10.
        numInFiles = DirSearch.lstFiles.Count
        For currInFile = 0 To numInFiles - 1

            FoundSim = False
            ' ChildDir is the directory one level above the file; it serves both as the node key
            ' and, in loadRoadName, as the prefix of the data file name.
            ChildDir = DirSearch.backNDirs(DirSearch.lstFiles(currInFile), 1)
            ' ***** We should use the directory that all of these files are located within as the "Road Name",
            '       instead of stripping off the part of the file name on the disk. Otherwise, it is possible that 
            '       a file set that the program uses can be renamed on the file system, and the program will not find
            '       files it can use. We should be referencing the parent directory, not the filename itself. 
            If reportDir = ChildDir Then
                ' Files lying directly inside reportDir get a node keyed by reportDir itself.
                If listSched.Nodes.ContainsKey(ChildDir) Then
                    newNode = listSched.Nodes(ChildDir)
                Else
                    newNode = listSched.Nodes.Add(ChildDir, StringFunctions.LChop(DirSearch.lastNDirs(ChildDir, 1), 1))
                End If
            Else
                ' Several files can share one directory. Only the first of them creates a node, so
                ' each road folder is listed once; a road already listed has its node reloaded.
                For i = 0 To listSched.Nodes.Count - 1
                    If listSched.Nodes.Item(i).Name = ChildDir Then
                        FoundSim = True
                        newNode = listSched.Nodes.Item(i)
                        Exit For
                    End If
                Next i

                If FoundSim = False Then
                    ' The text is the part of ChildDir after reportDir, passed through RChop: with
                    ' reportDir C:\Sched\ and ChildDir C:\Sched\RoadA\, Mid from position 10 gives
                    ' RoadA\. loadRoadName overwrites this text when the data file is found.
                    newNode = listSched.Nodes.Add(ChildDir, StringFunctions.RChop(Mid(ChildDir, Len(reportDir) + 1), 1))
                End If
            End If

            ' Runs once per file, not once per folder.
            loadRoadName(newNode)
            frmLoading.UpdateLoad(currInFile, "Please Wait - Obtaining Schedule Headers...", Nothing)
            Application.DoEvents()
        Next

        frmLoading.Hide()
        ' Counts all nodes, including any left from an earlier browse, so the message appears only
        ' when the whole tree is empty.
        If listSched.Nodes.Count = 0 Then
            MsgBox("No files found in this folder.", MsgBoxStyle.Information)
        End If
        ' Enable main form.
        ' Enable the treelist
        Me.Enabled = True
        lblProgress.Visible = False

        listSched.Refresh()
        listSched.Visible = True


    End Sub

    ''' <summary>
    ''' Builds the node caption and status icon from RoadDir &amp; RoadName &amp; _Data.xls, where
    ''' RoadDir is the node key. Because the key is used as a plain prefix, it must end with the
    ''' path separator. This also leaves Excel.xlDataFile and Excel.inFileBase pointing at this
    ''' road, so code that loads data later sets inFileBase again itself.
    ''' </summary>
    Public Sub loadRoadName(ByRef tNode As TreeNode,
        Optional ByVal forceRefresh As Boolean = False)
        Dim RoadDir As String, RoadName As String,
            Status As Integer

        ' Add road name to listSchedule
        RoadDir = tNode.Name
        RoadName = StringFunctions.LChop(DirSearch.lastNDirs(RoadDir, 1), 1)

        Excel.xlDataFile = RoadDir & RoadName & "_Data.xls"
        If IO.File.Exists(Excel.xlDataFile) Then

            Excel.inFileBase = RoadDir & RoadName

            tNode.Text = RoadName & " :- " & Excel.getGraphTitle(Excel.inFileBase,
                             Status, forceRefresh)
            ' Status is clamped to 1..3 and shifted to 0..2, so only keys Status0 to Status2 are
            ' used. Status 0 gives Status0, and 0 is also the value if getGraphTitle leaves it
            ' untouched. Status 2 gives Status1 and Status 7 gives Status2.
            tNode.ImageKey = "Status" & CStr(Math.Min(Math.Max(Status, 1), 3) - 1)
            tNode.SelectedImageKey = tNode.ImageKey
        Else
            ' A missing file only triggers a warning; the node stays in the list with whatever
            ' text it already had.
            MsgBox("Could not find " & Excel.xlDataFile &
                ". It is possible that the" & vbCrLf &
                "directory name is different from the prefix of the files stored within.")
        End If


    End Sub

    ''' <summary>
    ''' Re-titles every top-level node of tvList, passing forceRefresh on to getGraphTitle. An empty
    ''' list returns before the progress form is touched. The counter starts at 1, so the bar
    ''' reaches its maximum, the node count, on the last node.
    ''' </summary>
    Public Sub loadRoadNames(ByRef tvList As TreeView,
        Optional ByVal forceRefresh As Boolean = False)
        Dim newNode As TreeNode
        Dim numLoad As Long = 0

        If tvList.Nodes.Count = 0 Then Exit Sub

        '  Init progress bar on form
        frmLoading.pbLoad.Maximum = tvList.Nodes.Count
        frmLoading.WindowState = FormWindowState.Normal
        For Each newNode In tvList.Nodes
            numLoad = numLoad + 1
            loadRoadName(newNode, forceRefresh)
            Application.DoEvents()
            frmLoading.UpdateLoad(numLoad, "Please Wait - Obtaining Schedule Headers...", Nothing)
        Next

        frmLoading.Hide()

    End Sub


    ''' <summary>
    ''' Reads the first row of Excel.dataGeneral to build roadName and, unless JustGetTitle is set,
    ''' rejects roads whose Stage is below 2. The UpdateLoad values 100 and 400 are steps on the 0
    ''' to 1000 scale set up in butSelect_Click.
    ''' </summary>
    Public Sub getExcelInfo(Optional ByRef JustGetTitle As Boolean = False)
        Dim blah As String, Msg As String

        Application.DoEvents()
        frmLoading.UpdateLoad(100, Nothing, Nothing)

        'Code of processing data goes here.
        roadName = Excel.dataGeneral.Rows(0)("Road Name") &
            " (" & lanneRio.TypeFunctions.date2String(Excel.dataGeneral.Rows(0)("Date of Testing")) & ") " &
            Excel.dataGeneral.Rows(0)("Subtitle")

        If Not JustGetTitle Then
            ' Int truncates downward, so a Stage of 1.9 becomes 1 and is rejected, while 2 or more
            ' passes.
            currStep = Int(Excel.dataGeneral.Rows(0)("Stage"))

            If currStep < 2 Then
                Msg = "The analysis is not at the stage where this program can " & vbCrLf &
                    "be used. This road will be aborted."
                MsgBox(Msg, , DirSearch.lastNDirs(DirSearch.backNDirs(Excel.inFileBase, 1), 2))
                frmLoading.Close()
                Me.Show()
                ' This flag is how the caller learns of the abort: butSelect_Click checks it,
                ' clears it and reopens the folder browser instead of calling runModel.
                Excel.dlgError = True
                If QuitApplication = True Then
                    mdiMain.Close()
                End If
                Exit Sub
            End If
        End If

        frmLoading.UpdateLoad(400, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Loads the graph configuration, shows frmMain and copies the last chart's bottom-axis range
    ''' into minZ and maxZ. updateGraphs is held False for the whole setup and set True only at the
    ''' end.
    ''' </summary>
    Public Sub runModel()

        loadOptions()

        updateGraphs = False

        ' Must be called after path of report is given.
        frmMain.Show()
        frmLoading.Close()

        'Needs to be set after defaults are loaded.
        frmMain.Text = DirSearch.lastNDirs(Excel.inFileBase, 3) & "_Detail.xls"

        ' Indexing tcChart(numGraphs - 1) needs loadOptions to have left numGraphs at 1 or more.
        minZ = tcChart(numGraphs - 1).Axes.Bottom.Minimum
        maxZ = tcChart(numGraphs - 1).Axes.Bottom.Maximum
        frmMain.loadDisplayOptions()


        frmMain.Focus()

        updateGraphs = True
    End Sub

    ''' <summary>
    ''' Picks a surface type from Excel.dataModel, then configures the graphs from a program.cfg one
    ''' folder above inFileBase or, when there is none, from defaults for that surface type.
    ''' </summary>
    Public Sub loadOptions()

        Dim errMsg As String, cfgFile As String

        Dim surfType As String = CStr(Excel.dataModel.Rows(0)(Excel_LUV.modelLUV.SurfaceType))

        ' Fix 3a. Look for other SurfaceType on other rows.
        If surfType = "" OrElse InStr("AC|OG", surfType) = 0 Then
            ' The search runs when row 0's SurfaceType is empty or not a substring of AC|OG. AC on
            ' any later row wins and stops the search, while OG is kept but the search goes on, so
            ' rows 1 to 3 reading "", OG, AC give AC. If no row matches, row 0's value stays.
            For i As Integer = 1 To Excel.dataModel.Rows.Count - 1

                If Excel.dataModel.Rows(i)(Excel_LUV.modelLUV.SurfaceType) = "OG" Then
                    surfType = "OG"
                ElseIf Excel.dataModel.Rows(i)(Excel_LUV.modelLUV.SurfaceType) = "AC" Then
                    surfType = "AC"
                    Exit For
                End If

            Next
        End If


        ' surfType matters only in the default branch; a config file found here replaces it
        ' entirely.
        cfgFile = DirSearch.backNDirs(Excel.inFileBase, 1) & "program.cfg"
        ' Let's first load the options this way.
        If IO.File.Exists(cfgFile) Then
            CustomGraph(cfgFile)
            RunChoice()
            errMsg = checkOverlay(ELXD.overlayGraph)
        Else
            Call defaultConfig(surfType)
            RunChoice()
        End If

    End Sub

    ''' <summary>
    ''' Empties the whole list and returns the buttons to their no-selection state, including the
    ''' Remove caption that selects the removal mode.
    ''' </summary>
    Private Sub butClear_Click(eventSender As Object,
                               eventArgs As EventArgs) Handles butClear.Click
        ' Clear the current selection
        listSched.Visible = False
        listSched.Nodes.Clear()
        listSched.Visible = True
        butSelect.Enabled = False
        butRemove.Enabled = False
        butRemove.Text = "Remove Selected"
    End Sub

    Private Sub butRemove_Click(eventSender As Object,
                                eventArgs As EventArgs) Handles butRemove.Click
        Dim myNode As TreeNode

        ' The mode depends on the button caption, which listSched_AfterCheck and the checked removal set. These strings
        ' must stay identical to the ones used there.
        If butRemove.Text = "Remove Selected" Then
            If listSched.SelectedNode IsNot Nothing Then
                listSched.Nodes.RemoveAt(listSched.SelectedNode.Index)
            End If
        ElseIf butRemove.Text = "Remove Checked" Then
            Dim removed As Boolean

            removed = True
            ' Each pass removes at most one checked node and then leaves the For Each, since
            ' removing from listSched.Nodes while enumerating it would break the enumeration.
            ' Passes repeat until one removes nothing, so n checked nodes take n + 1 passes.
            Do While removed
                removed = False
                For Each myNode In listSched.Nodes
                    If IsNothing(myNode) Then GoTo nextNode
                    If myNode.Checked = True Then
                        removed = True
                        myNode.Remove()
                        Exit For
                    End If
nextNode:
                Next

            Loop
            butRemove.Text = "Remove Selected"

        End If


    End Sub

    ''' <summary>
    ''' Opens the selected road: sets the shared node fields and Excel.inFileBase, loads the
    ''' workbooks, validates the stage through getExcelInfo, then either runs the model or, if the
    ''' abort flag is set, sends the user back to the folder browser. butBrowse_Click,
    ''' ListSched_DoubleClick and menHistory_Click also call it directly once SelectedNode is set.
    ''' </summary>
    Public Sub butSelect_Click(ByVal eventSender As System.Object,
                               ByVal eventArgs As System.EventArgs) Handles butSelect.Click
        Dim cboExpt As System.Windows.Forms.TreeView

        If listSched.SelectedNode Is Nothing Then
            Exit Sub
        End If

        Me.Enabled = False

        specLane = 0
        cboExpt = listSched
        butSelect.Enabled = True

        nodeKey = cboExpt.SelectedNode.Name
        ' Every backslash is stripped from the last folder name, so if lastNDirs returns RoadA
        ' with separators for a key of C:\Sched\RoadA\, inFileBase becomes C:\Sched\RoadA\RoadA.
        nodeName = DirSearch.lastNDirs(nodeKey, 1)
        nodeName = Replace(nodeName, "\", "")
        nodeSel = cboExpt.SelectedNode.Index
        cboExpt = Nothing

        Excel.inFileBase = nodeKey & nodeName

        batchMode = True

        ' The schedule form stays hidden while the road opens; getExcelInfo shows it again if the
        ' stage check fails.
        Me.Visible = False

        Application.DoEvents()

        Me.Enabled = True
        numInFiles = 0

        '  Init progress bar on form
        frmLoading.SetupLoad(0, 1000, 0, "Please Wait - Loading Data...", Nothing)

        ' Fills the Excel tables that getExcelInfo reads from row 0; the 0 to 1000 bar set up
        ' above is the scale its UpdateLoad steps refer to.
        Excel.loadExcelFiles(Excel.inFileBase)

        currentDir = DirSearch.backNDirs(Excel.inFileBase, 1)

        Call getExcelInfo()
        changedConfig = False

        If Excel.dlgError Then
            Excel.dlgError = False
            butBrowse_Click(butBrowse, New EventArgs)
        Else
            runModel()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a schedule folder, starting from the one last saved in My.Settings, and lists it;
    ''' when exactly one road is found it is opened at once. Cancelling returns an empty string and
    ''' leaves the list as it was.
    ''' </summary>
    Public Sub butBrowse_Click(eventSender As Object,
                                eventArgs As EventArgs) Handles butBrowse.Click
        gbAbout.Visible = False
        currentDir = My.Settings.lastDir
        reportDir = DirSearch.BrowseForFolder("Select a Schedule of Projects", DirSearch.testDir(currentDir))
        Me.Refresh()

        If Len(reportDir) = 0 Then
            Exit Sub
        End If

        ' The trailing backslash matters: buildList compares reportDir with parent directories and
        ' cuts node text at Len(reportDir) + 1.
        If Strings.Right(reportDir, 1) <> "\" Then
            reportDir = reportDir & "\"
        End If

        ' Save last directory selected by user.
        Me.Enabled = False
        My.Settings.lastDir = reportDir
        My.Settings.Save()

        ' Load directory as current directory.
        currentDir = reportDir
        Call buildList()

        ' For a single road the selection is made in code; listSched_Click runs first so Select
        ' and Remove are enabled as after a real click.
        If listSched.Nodes.Count = 1 Then
            listSched.SelectedNode = listSched.Nodes.Item(0)
            listSched_Click(listSched, New System.EventArgs())
            butSelect_Click(butSelect, New System.EventArgs())
        End If

        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' End stops the program at once without closing the forms normally; only the last folder has
    ''' already been stored in My.Settings.
    ''' </summary>
    Private Sub butQuit_Click(eventSender As Object,
                              eventArgs As EventArgs) Handles butQuit.Click
        ' End Program
        End
    End Sub

    Private Sub frmSchedule_Load(eventSender As Object,
                                 eventArgs As EventArgs) Handles MyBase.Load

        ' This image list supplies the Status0 to Status2 keys that loadRoadName assigns.
        listSched.ImageList = mdiMain.imageList
        listSched.Visible = False
        lblProgress.Visible = False


        ' Shows Major.Minor.Revision, skipping Build, and appends the executable's file time when
        ' WinPEGrapher.exe is found in the application directory.
        lblBuild.Text = lblBuild.Text & My.Application.Info.Version.Major & "." &
                       My.Application.Info.Version.Minor & "." &
                       My.Application.Info.Version.Revision

        Dim curDate As Date, myTxt As String
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\WinPEGrapher.exe") Then
            curDate = FileDateTime(My.Application.Info.DirectoryPath & "\WinPEGrapher.exe")
            lblBuild.Text = lblBuild.Text & " (" & CStr(curDate) & ")"
        End If

        ' Centres the About box left of the button column: with mdiMain 1000 wide, butBrowse 100
        ' and gbAbout 300, Left = ((1000 - 100 - 10) - 300) / 2 = 295.
        gbAbout.Left = ((mdiMain.Width - butBrowse.Width - 10) - gbAbout.Width) / 2
        gbAbout.Top = (mdiMain.Height - gbAbout.Height) / 2

        Me.WindowState = FormWindowState.Maximized


    End Sub

    Private Sub frmSchedule_Resize(eventSender As Object,
                                   eventArgs As EventArgs) Handles MyBase.Resize
        Dim listOfs, butOfs As Short

        If mdiMain.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If
        ' The buttons share one column at the right edge and the tree fills the rest: with
        ' Me.Width 800 and butBrowse 100, listOfs is 104, the buttons go to Left 684 and the list
        ' is 800 - listSched.Left - 120 wide.
        listOfs = butBrowse.Width + 4
        butOfs = Me.Width - listOfs - 12

        butBrowse.Left = butOfs
        butRemove.Left = butOfs
        butClear.Left = butOfs
        butRefresh.Left = butOfs
        butSelect.Left = butOfs
        butQuit.Left = butOfs
        listSched.Width = Me.Width - listSched.Left - listOfs - 16
        listSched.Height = Me.Height - listSched.Top - 57

    End Sub

    ''' <summary>
    ''' Checking a node also selects it. The Remove caption reads Remove Checked while any top-level
    ''' node is checked and Remove Selected otherwise.
    ''' </summary>
    Private Sub listSched_AfterCheck(sender As Object,
                                     e As TreeViewEventArgs) Handles listSched.AfterCheck
        Dim myNode As TreeNode

        listSched.SelectedNode = e.Node

        For Each myNode In listSched.Nodes
            If myNode.Checked = True Then
                butRemove.Text = "Remove Checked"
                Exit Sub
            End If
        Next
        butRemove.Text = "Remove Selected"
        Exit Sub
    End Sub

    Private Sub listSched_Click(eventSender As Object,
                                eventArgs As EventArgs) Handles listSched.Click
        ' The buttons are enabled only once a node is selected; a click on empty space leaves them
        ' as they were.
        If IsNothing(listSched.SelectedNode) Then Exit Sub
        butSelect.Enabled = Not (listSched.SelectedNode Is Nothing)
        butRemove.Enabled = Not (listSched.SelectedNode Is Nothing)

    End Sub

    Public Sub ListSched_DoubleClick(eventSender As Object,
                                     eventArgs As EventArgs) Handles listSched.DoubleClick
        If IsNothing(listSched.SelectedNode) Then Exit Sub
        butSelect_Click(butSelect, New System.EventArgs())

    End Sub

    Public Sub menAbout_Click(eventSender As Object,
                              eventArgs As EventArgs) Handles menAbout.Click
        listSched.Visible = False
        gbAbout.Visible = True
        Shell.Wait(3)
        gbAbout.Visible = False
        listSched.Visible = True

    End Sub
    ''' <summary>
    ''' menCreate is a control array, so GetIndex picks createRAMMFiles for 0, createdTIMSFiles for
    ''' 1 and createdTIMSFilesByTL for 2; any other index does nothing. One trailing backslash is
    ''' dropped first, so C:\Sched\ becomes C:\Sched.
    ''' </summary>
    Public Sub menCreate_Click(eventSender As Object,
                               eventArgs As EventArgs) Handles menCreate.Click
        Dim Index As Short = menCreate.GetIndex(eventSender)

        If Strings.Right(currentDir, 1) = "\" Then
            reportDir = Strings.Left(currentDir, Len(currentDir) - 1)
        Else
            reportDir = currentDir
        End If
        Select Case Index
            Case 0 : createRAMMFiles(reportDir)
            Case 1 : createdTIMSFiles(reportDir)
            Case 2 : createdTIMSFilesByTL(reportDir)
        End Select
    End Sub

    Public Sub butRefresh_Click(eventSender As Object,
                                eventArgs As EventArgs) Handles butRefresh.Click
        Me.Enabled = False
        Call loadRoadNames(listSched, True)

        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Passing menCreate(1) as sender makes GetIndex in menCreate_Click return 1; mendTIMS_TL_Click
    ''' does the same with 2.
    ''' </summary>
    Public Sub mendTIMS_Std_Click(eventSender As Object,
                                  eventArgs As EventArgs) Handles mendTIMS_Std.Click
        menCreate_Click(menCreate(1), New System.EventArgs())

    End Sub

    Public Sub mendTIMS_TL_Click(eventSender As Object,
                                 eventArgs As EventArgs) Handles mendTIMS_TL.Click
        menCreate_Click(menCreate(2), New System.EventArgs())

    End Sub

    Public Sub menHelp_Click(eventSender As Object,
                             eventArgs As EventArgs) Handles menHelp.Click
        Dim cmdLine As String
        frmView.Show()
        ' The handler covers only the ExecFile call, since frmView.Show runs before it; any error
        ' there shows the missing-helpfile message.
        On Error GoTo ErrHandler

        cmdLine = My.Application.Info.DirectoryPath
        If Strings.Right(cmdLine, 1) <> "\" Then cmdLine = cmdLine & "\"
        Shell.ExecFile(cmdLine & "helpPEGrapher.rtf", AppWinStyle.NormalFocus) ' ## Ensure that TheInstaller copies this file into the directory.
        Exit Sub

ErrHandler:
        On Error GoTo 0
        MsgBox("The helpfile (helpPEGrapher.rtf) could not be located in the application directory.")
    End Sub

    ''' <summary>
    ''' Reopens the road given by nextELPLOT: the list is cleared, rebuilt from the folder above
    ''' nextELPLOT, and its first node is opened through butSelect_Click.
    ''' </summary>
    Public Sub menHistory_Click(eventSender As Object,
                                eventArgs As EventArgs) Handles menHistory.Click
        Me.Hide()
        frmHistory.Show()
        Call butClear_Click(butClear, New System.EventArgs())
        currentDir = nextELPLOT
        reportDir = DirSearch.backNDirs(nextELPLOT, 1)
        Call buildList()
        ' Item(0) throws if buildList added no nodes, so an empty list returns to this form
        ' instead.
        If listSched.Nodes.Count = 0 Then
            Me.Enabled = True
            Me.Show()
            Exit Sub
        End If
        listSched.SelectedNode = listSched.Nodes.Item(0)
        Call butSelect_Click(butSelect, New System.EventArgs())
    End Sub

    Public Sub menOpen_Click(eventSender As Object,
                             eventArgs As EventArgs) Handles menOpen.Click
        butBrowse_Click(butBrowse, New System.EventArgs())

    End Sub

    Public Sub menOptDef_Click(ByVal eventSender As System.Object,
                               ByVal eventArgs As System.EventArgs) Handles MenOptDef.Click
        Call loadDefaultDisplayOptions()
    End Sub
    Public Sub menQuit_Click(eventSender As Object,
                             eventArgs As EventArgs) Handles menQuit.Click
        ' End Program
        End
    End Sub

    Public Sub menRefresh_Click(ByVal eventSender As System.Object,
                                ByVal eventArgs As System.EventArgs) Handles menRefresh.Click
        butRefresh_Click(butRefresh, New System.EventArgs())
    End Sub

    Public Sub menUpdate_Click(ByVal eventSender As System.Object,
                               ByVal eventArgs As System.EventArgs) Handles menUpdate.Click

    End Sub

    ''' <summary>
    ''' Shift+click checks every top-level node between the anchor and the clicked node inclusive,
    ''' Ctrl+Shift+click unchecks that range, and Ctrl+click toggles one node. With the anchor at
    ''' index 2, Shift+clicking index 5 checks nodes 2 to 5. Each Checked change raises AfterCheck,
    ''' which keeps the Remove caption in step.
    ''' </summary>
    Private Sub listSched_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles listSched.NodeMouseClick
        Dim myNode As TreeNode

        ' The first click anchors to itself, so a first Shift+click affects only that node.
        If previousNode Is Nothing Then previousNode = e.Node

        If My.Computer.Keyboard.CtrlKeyDown Then
            ' Toggle node check status
            If My.Computer.Keyboard.ShiftKeyDown Then
                For Each myNode In listSched.Nodes
                    If myNode.Index >= Math.Min(e.Node.Index, previousNode.Index) _
                        And myNode.Index <= Math.Max(e.Node.Index, previousNode.Index) Then
                        myNode.Checked = False
                    End If
                Next
            Else
                e.Node.Checked = Not (e.Node.Checked)
            End If
        Else
            If My.Computer.Keyboard.ShiftKeyDown Then
                ' Shift + Click = Check all between "Previous Check and Check"
                For Each myNode In listSched.Nodes
                    If myNode.Index >= Math.Min(e.Node.Index, previousNode.Index) _
                        And myNode.Index <= Math.Max(e.Node.Index, previousNode.Index) Then
                        myNode.Checked = True
                    End If
                Next
            End If
        End If
        ' The anchor moves on every click, plain ones included.
        previousNode = e.Node
    End Sub
    ''' <summary>
    ''' Pumping messages whenever the text changes lets lblProgress repaint while buildList keeps
    ''' the UI thread busy.
    ''' </summary>
    Private Sub lblProgress_TextChanged(sender As Object, e As EventArgs) Handles lblProgress.TextChanged
        Application.DoEvents()
    End Sub
End Class
