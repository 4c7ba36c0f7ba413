' Handles the three export buttons on the graphs form. One saves a screen capture of the window as
' a bitmap. The graph and data buttons share a handler that builds a suggested folder and file
' name from the selected tab, the saved-settings combo boxes and the chart axis titles, then shows
' a save dialog. It deletes any file already at the chosen path and passes the tab's chart to
' ExportData, then offers to open the result through Shell.ExecFile.
Imports System.Windows.Forms.MouseButtons
Imports System.windows.forms.DialogResult
Imports System.windows.forms.Form
Imports Steema.TeeChart
Imports Microsoft.Office.Interop

Imports System.drawing

Imports System.IO
Imports System.Windows.Forms

Imports Common.PPGMODULEFile
Imports Common.INIFiles
Imports Common.ErrMsgModule
Imports DirSearch = Common.lanneRio.DirSearch
Imports FileType = Common.lanneRio.Identify.FileType
Imports Excel = Common.lanneRio.Excel
Imports Common.lanneRio.Identify
Imports WindowState = Common.lanneRio.Tools.WindowState
Imports ensureLshape = Common.lanneRio.Tools.ensureLshape
Imports Shell = Common.lanneRio.Shell
Imports System

Imports WinPEGrapher.modDecl

Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Export Data"

    Private Sub butExport_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles butExport.Click
        'Take a screenshot of this window, as Alt+PrntScn does, and save it as a bitmap
        Dim shot As New Bitmap(Me.Width, Me.Height)
        ' CopyFromScreen copies whatever is on screen inside the form's outer bounds, including
        ' the title bar and any window overlapping it at that moment.
        Graphics.FromImage(shot).CopyFromScreen(Me.Location, Point.Empty, shot.Size)
        With cdExportSave
            .Title = "Save Picture As... "
            .Filter = "Windows Bitmap Files (*.bmp)|*.bmp"
            ' Nothing is written unless the user confirms; GetFullPath resolves a relative name
            ' against the current directory.
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then shot.Save(Path.GetFullPath(.FileName), System.Drawing.Imaging.ImageFormat.Bmp)
        End With
    End Sub

    Private Sub butExportData_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles butExportGraph.Click, butExportData.Click
        ' eventSender is read late-bound, so forceName is true only when butExportGraph raised the
        ' event.
        Dim forceName As Boolean = (eventSender.name = "butExportGraph")
        ' The default folder is two directory levels above currFileBase, as computed by backNDirs.
        Dim startPath As String = DirSearch.backNDirs(currFileBase, 2)
        Dim startFile As String = ""

        If ssTabs.SelectedIndex = 1 Then
            If _cbPrevSettings_1.Text = "STL Overlay and LDEs" Then
                startPath = "X:\1PaveNetwork\- REPORTSETS (ARCHIVE2)\"
                ' Only colour indices 2 to 4 pick a template workbook; any other index leaves
                ' startFile empty, so the default naming below runs with the archive folder as the
                ' start path.
                If cbColourVar.SelectedIndex = 2 Then startFile = "STL Overlay.xlsm" _
                Else If cbColourVar.SelectedIndex = 3 Then startFile = "STL_LDE BC.xlsm" _
                Else If cbColourVar.SelectedIndex = 4 Then startFile = "STL_LDE SG.xlsm"

            ElseIf _cbPrevSettings_1.Text = "STL Drainage" Then
                startPath = "X:\1PaveNetwork\- REPORTSETS (ARCHIVE2)\"
                If cbColourVar.SelectedIndex = 2 Then startFile = "STL Drainage_local.xlsm" _
                Else If cbColourVar.SelectedIndex = 3 Then startFile = "STL Drainage_network.xlsm"
            End If
        End If

        ' Set-up the CommonDIalog control for save
        Dim Filt As String = "Comma Delimited Files (*.csv)|*.csv"
        ' Filter indices are 1-based: 1 csv, 2 xlsx, 3 xlsm, 4 xls.
        Filt = Filt & "|Excel Workbook (*.xlsx)|*.xlsx"
        Filt = Filt & "|Excel Workbook (Macro Enabled) (*.xlsm)|*.xlsm"
        Filt = Filt & "|Excel 97-2003 Workbook (*.xls)|*.xls"

        With cdExport
            .initialdirectory = startPath
            .filter = Filt
            If startFile = "" Then   'if this hasn't been set preset by STL_LDE etc
                ' Preselects xlsx for ordinary exports, while template workbooks preselect xlsm at
                ' index 3.
                .filterindex = 2

                If ssTabs.SelectedIndex = 1 Then
                    ' An empty diagnosis chart ends the export before any dialog appears.
                    If tcDiag.SeriesCount = 0 Then Exit Sub
                    If _cbPrevSettings_1.SelectedIndex > -1 Then
                        .FileName = _cbPrevSettings_1.SelectedItem
                    Else
                        If tcDiag.Axes.Left.Title.Caption = "Percentage of samples < X" Then
                            .FileName = "Cumulative Plot - " & tcDiag.Axes.Bottom.Title.Caption
                        Else
                            .FileName = "Parameter Diagnosis - " & tcDiag.Axes.Bottom.Title.Caption _
                             & " vs. " & tcDiag.Axes.Left.Title.Caption
                        End If
                    End If

                ElseIf ssTabs.SelectedIndex = 2 Then
                    If _cbPrevSettings_2.SelectedIndex > -1 Then
                        .FileName = _cbPrevSettings_2.SelectedItem
                    Else
                        ' On the network tab the empty-chart check runs only when no saved setting
                        ' is selected.
                        If tcTotal.SeriesCount = 0 Then Exit Sub
                        .FileName = "Network Data - " & tcTotal.Axes.Bottom.Title.Caption
                    End If

                Else
                    If tcCum.SeriesCount = 0 Then Exit Sub
                    If _cbPrevSettings_0.SelectedIndex > -1 Then
                        .FileName = _cbPrevSettings_0.SelectedItem
                    Else
                        If graphType = 0 Then
                            ' Mid from position 2 drops the first character of the folder text
                            ' returned by lastNDirs. A graphType outside 0 to 2 leaves FileName as
                            ' the dialog last held it.
                            .FileName = "Cumulative Plot - " & Mid(DirSearch.lastNDirs(Excel.inFileBase, 1), 2)
                        ElseIf graphType = 1 Then
                            .FileName = "Chainage Plot - " & Mid(DirSearch.lastNDirs(Excel.inFileBase, 1), 2)
                        ElseIf graphType = 2 Then
                            .FileName = "Histogram - " & Mid(DirSearch.lastNDirs(Excel.inFileBase, 1), 2)
                        End If
                    End If
                End If

                ' Axis captions may contain characters that Windows forbids in file names, so
                ' these are replaced with underscores.
                .FileName = Replace(.FileName, "/", "_")
                .FileName = Replace(.FileName, "*", "_")
            Else
                .filterindex = 3
                .filename = startFile
            End If
            If .ShowDialog = DialogResult.Cancel Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the export starts.
            Application.DoEvents()

            ' Removing the old file first means the existence check after export only succeeds for
            ' a newly written file. If the file is locked, the IOException is shown and the export
            ' stops with the cursor restored.
            If File.Exists(.FileName) Then
                Try
                    File.Delete(.FileName)
                Catch ex As IOException
                    Me.Cursor = Cursors.Default
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                Application.DoEvents()
            End If

            If ssTabs.SelectedIndex = 0 Then
                ExportData(tcCum, .filename, forceName, "")
            ElseIf ssTabs.SelectedIndex = 1 Then
                ExportData(tcDiag, .filename, forceName, "")
            ElseIf ssTabs.SelectedIndex = 2 Then
                ' Only the network tab passes a non-empty final argument to ExportData.
                ExportData(tcTotal, .filename, forceName, "Network Data - " & tcTotal.Axes.Bottom.Title.Caption)
            End If
            Me.Cursor = Cursors.Default

            ' Success is judged only by the file now existing at the chosen path.
            If File.Exists(.FileName) Then
                If MsgBox("Data exported successfully. Do you wish to see the file you have just created?", vbYesNo) = vbYes Then Call Shell.ExecFile(.FileName, vbNormalFocus)
            End If
        End With
    End Sub
#End Region

End Class
