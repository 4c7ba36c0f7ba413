' Starts the program. The load handler reads an optional start-up folder from an ini file in the
' temp folder and fills the window to the screen's working area. It shows the schedule form and
' prepares shared colours, the variables sheet and the configuration names. When the ini held a
' path, the schedule form builds and loads its list and opens a lone entry by itself. Closing this
' window ends the program, and newBrowse goes from the chart form back to the schedule's browse
' step.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Friend Class mdiMain
	Inherits System.Windows.Forms.Form
    '****************************************************************
    '***  WinPEGrapher.mdiMain
    '***    Opening form which handles file choice and general
    '***    program options.
    '****************************************************************

    Private Sub mdiMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim configBuffer, cwDir As String
        Dim tDateEXE, tDateRepFmt As Date
        Dim defaultConfig As Integer
        Dim scrWorkArea As System.Drawing.Rectangle
        Dim dumObj As Object

        ' If the ini is missing, configBuffer stays Nothing, which VB compares as equal to an
        ' empty string, so both start-up blocks below are skipped.
        If File.Exists("c:/Temp/WinPEGrapher.ini") Then
            configBuffer = File.ReadAllText("c:\Temp\WinPEGrapher.ini")
        End If

        quitApplication = False
        If configBuffer <> "" Then
            ' Line breaks are stripped and forward slashes become backslashes, so the ini can hold
            ' one path in either style. A trailing backslash is added so file names can be
            ' appended directly, and a folder that does not exist clears currentDir.
            currentDir = Replace(Replace(Replace(configBuffer, vbCrLf, ""), vbLf, ""), "/", "\")
            quitApplication = True
            If Strings.Right(currentDir, 1) <> "\" Then
                currentDir = currentDir + "\"
            End If
            If Not Directory.Exists(currentDir) Then
                currentDir = ""
            End If
            ' quitApplication was set True just above, so reportDir takes currentDir; the flag is
            ' only a short-lived switch here and is reset to False further down.
            reportDir = If(quitApplication,
                currentDir,
                Common.lanneRio.DirSearch.backNDirs(currentDir, 1))
        End If

        scrWorkArea = Screen.GetWorkingArea(scrWorkArea)
        Me.Top = scrWorkArea.Top
        Me.Left = scrWorkArea.Left
        Me.Height = scrWorkArea.Height
        Me.Width = scrWorkArea.Width

        Me.Show()
        Me.WindowState = Windows.Forms.FormWindowState.Maximized
        frmSchedule.Show()

        moduliPlot = False

        ' editMode is on only when a companion executable sits in the program's own folder.
        editMode = File.Exists(My.Application.Info.DirectoryPath + "\WinPave.exe")
        If Not Directory.Exists("c:/Temp") Then
            Directory.CreateDirectory("c:/Temp")
        End If
        FWDTempFile = "c:\temp\TEMPOUT.ZZZ"
        System.Windows.Forms.Application.DoEvents()

        Common.lanneRio.Colours.setupColours()

        prepProg()

        dumObj = Nothing
        Call setDefaultConstants(dumObj)

        quitApplication = False
        If configBuffer <> "" Then
            With frmSchedule
                .gbAbout.Visible = False
                Call .buildList()
                Call .loadRoadNames(.listSched, False)
                ' With exactly one entry the node is selected and the Select button handler is
                ' called directly, so the user never has to choose.
                If .listSched.Nodes.Count = 1 Then
                    .listSched.SelectedNode = .listSched.Nodes(0)
                    .butSelect_Click(VariantType.Null, New System.EventArgs())
                End If
            End With
        End If

    End Sub
    Sub prepProg()

        Dim dataStr, tDateEXE, s As String

        Me.Text = "ElvoVio Ltd - Pavement Evaluation Grapher"

        Common.lanneRio.Excel.dataCols = Common.lanneRio.Excel.GetVariablesSheet

    End Sub
    Public Sub newBrowse()
        frmMain.Close()
        frmSchedule.butBrowse_Click(Nothing, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' End stops the process at once, so every other open form closes with this one.
    ''' </summary>
    Private Sub mdiMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub
End Class
