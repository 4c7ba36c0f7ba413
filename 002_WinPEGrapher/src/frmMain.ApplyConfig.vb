' Builds the readout panel's layer description and copies the current input's program.cfg to other
' inputs in the same schedule. getLayers combines the current section's row in Excel.dataModel
' with a chosen row of Excel.dataDetail. The mouse-move handlers only refresh the readout panel.
' applyNetwork finds every _Data.xls under the schedule folder and overwrites each other input's
' program.cfg with the current one. When likeSurfacing is set, only inputs whose overlay type
' matches the open graph's overlay are overwritten.
#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports TeeChart
Imports TeeChart.Tools
Imports TeeChart.Styles
Imports TeeChart.Functions
Imports Common.lanneRio.Excel_LUV
Imports Common.lanneRio
Imports System.Data.OleDb
Imports Common.wpControls
Imports System.IO
#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'END: Form Control
    'BEGIN: Readout Panel
    Function getLayers(ByRef currRec As Long) As String
        Dim i As Integer
        Dim surfaceThickness As Integer
        Dim thickness1 As Integer

        ' The section number from getCurrSect is reduced by one so it can be used as a zero-based
        ' row index into dataModel; currRec indexes dataDetail directly.
        i = Excel.getCurrSect(-1, Nothing, False, False) - 1
        surfaceThickness = Excel.dataModel.Rows(i).Item(modelLUV.SurfaceThickness)
        thickness1 = Excel.dataDetail.Rows(currRec).Item(detailLUV.h1)

        ' Wrapping the type in pipes makes the match exact, so only AC or OG qualify and a
        ' fragment such as "A" does not. For those types the first layer is split into surfacing
        ' plus base: thickness 40, type AC and h1 150 give "(40 AC+110 " followed by L1Type and
        ' ")".
        If surfaceThickness > 0 And InStr("|AC|OG|", "|" & Excel.dataModel.Rows(i).Item(modelLUV.SurfaceType) & "|") > 0 Then
            getLayers = "(" & surfaceThickness & " " + Excel.dataModel.Rows(i).Item(modelLUV.SurfaceType) + "+" + CStr(thickness1 - surfaceThickness) + " " + Excel.dataModel.Rows(i).Item(modelLUV.L1Type) + ")"
        Else
            ' Any other surface type, or a zero surface thickness, is shown in brackets with the
            ' full h1 thickness.
            getLayers = "(" + Excel.dataModel.Rows(i).Item(modelLUV.SurfaceType) + ") " + CStr(thickness1) + " " + Excel.dataModel.Rows(i).Item(modelLUV.L1Type)
        End If

        ' Layers 2 to 4 are appended only when their detail thickness is positive. The subgrade
        ' type is always appended last, followed by "SG".
        If Excel.dataDetail.Rows(currRec).Item(detailLUV.h2) > 0 Then getLayers = getLayers & ", " & CStr(Excel.dataDetail.Rows(currRec).Item(detailLUV.h2)) & " " + Excel.dataModel.Rows(i).Item(modelLUV.L2Type)
        If Excel.dataDetail.Rows(currRec).Item(detailLUV.h3) > 0 Then getLayers = getLayers & ", " & CStr(Excel.dataDetail.Rows(currRec).Item(detailLUV.h3)) & " " + Excel.dataModel.Rows(i).Item(modelLUV.L3Type)
        If Excel.dataDetail.Rows(currRec).Item(detailLUV.h4) > 0 Then getLayers = getLayers & ", " & CStr(Excel.dataDetail.Rows(currRec).Item(detailLUV.h4)) & " " + Excel.dataModel.Rows(i).Item(modelLUV.L4Type)
        getLayers = getLayers & ", " & CStr(Excel.dataModel.Rows(i).Item(modelLUV.SubgradeType)) & " SG"
    End Function

    Private Sub lblMax_MouseMove(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles _lblMax_24.MouseMove, _lblMax_23.MouseMove, _lblMax_22.MouseMove, _lblMax_21.MouseMove, _lblMax_20.MouseMove, _lblMax_19.MouseMove, _lblMax_18.MouseMove, _lblMax_17.MouseMove, _lblMax_16.MouseMove, _lblMax_15.MouseMove, _lblMax_14.MouseMove, _lblMax_13.MouseMove, _lblMax_12.MouseMove, _lblMax_11.MouseMove, _lblMax_10.MouseMove, _lblMax_9.MouseMove, _lblMax_8.MouseMove, _lblMax_7.MouseMove, _lblMax_6.MouseMove, _lblMax_5.MouseMove, _lblMax_4.MouseMove, _lblMax_3.MouseMove, _lblMax_2.MouseMove, _lblMax_1.MouseMove, _lblMax_0.MouseMove, _lblMax_25.MouseMove, _lblMax_26.MouseMove, _lblMax_27.MouseMove, _lblMax_28.MouseMove, _lblMax_29.MouseMove, _lblMax_30.MouseMove, _lblMax_31.MouseMove, _lblMax_32.MouseMove, _lblMax_33.MouseMove, _lblMax_34.MouseMove, _lblMax_35.MouseMove, _lblMax_36.MouseMove
        ' All 37 max labels, the min labels, the title and the form surface refresh the panel in
        ' the same way.
        refreshPanel(False)
    End Sub

    Private Sub lblMin_MouseMove(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles _lblMin_24.MouseMove, _lblMin_23.MouseMove, _lblMin_22.MouseMove, _lblMin_21.MouseMove, _lblMin_20.MouseMove, _lblMin_19.MouseMove, _lblMin_18.MouseMove, _lblMin_17.MouseMove, _lblMin_16.MouseMove, _lblMin_15.MouseMove, _lblMin_14.MouseMove, _lblMin_13.MouseMove, _lblMin_12.MouseMove, _lblMin_11.MouseMove, _lblMin_10.MouseMove, _lblMin_9.MouseMove, _lblMin_8.MouseMove, _lblMin_7.MouseMove, _lblMin_6.MouseMove, _lblMin_5.MouseMove, _lblMin_4.MouseMove, _lblMin_3.MouseMove, _lblMin_2.MouseMove, _lblMin_1.MouseMove, _lblMin_0.MouseMove, _lblMin_25.MouseMove, _lblMin_26.MouseMove, _lblMin_27.MouseMove, _lblMin_28.MouseMove, _lblMin_29.MouseMove, _lblMin_30.MouseMove, _lblMin_31.MouseMove, _lblMin_32.MouseMove, _lblMin_33.MouseMove, _lblMin_34.MouseMove, _lblMin_35.MouseMove, _lblMin_36.MouseMove
        refreshPanel(False)
    End Sub

    Private Sub lblTitle_MouseMove(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles lblTitle.MouseMove
        refreshPanel(False)
    End Sub

    Private Sub frmMain_MouseMove(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles Me.MouseMove
        refreshPanel(False)
    End Sub
    'END: Readout Panel
    '---------------------------------------------------------------------------
    'BEGIN: Top Menu
    Sub menTXT_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menTXT.Click
        ' Opens the text file that shares the input's base name.
        ExecFile(inFileBase & ".txt")
    End Sub

    Sub menUpdate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles menUpdate.Click
    End Sub
    ''' <summary>
    ''' Sets configuration to other inputs in the same schedule
    ''' </summary>
    ''' <param name="likeSurfacing">If true only configuration having surfacing arrangement will be updated, if false all configuration will be updated</param>
    Public Sub applyNetwork(ByRef likeSurfacing As Boolean)
        Dim currentSchedule As String
        Dim counter As Integer
        Dim i As Short
        Dim j As Integer
        Dim identifier, test, XLSConfigFile As String
        Dim XLSSurfaceType, CFGSurfaceType, message As String
        Dim lstFiles As List(Of String)
        Dim XLSoverlay As Integer

        counter = 0

        'ACTION: Save the customized layout
        modCommon.saveDisplayOptions()

        ' DoEvents lets the wait cursor show before the directory search and file copying block
        ' the UI.
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' The shared directory list is emptied so that folders from an earlier search do not mix
        ' into this one.
        DirSearch.lstDirs.Clear()

        'ACTION: Get Config file of the current input
        message = backNDirs(Excel.inFileBase, 1) & "program.cfg"

        'ACTION: Search for all input folders in the same schedule
        currentSchedule = backNDirs(Excel.inFileBase, 2)
        ' lstFiles is expected to come back holding every workbook ending in _Data.xls under the
        ' schedule folder.
        searchDirs(currentSchedule, lstFiles, "_Data.xls", Nothing)

        'ACTION: Get the configuration of the opened workbook
        For i = 0 To lstFiles.Count - 1
            XLSConfigFile = backNDirs(lstFiles(i), 1) & "program.cfg"
            ' message holds the current input's config path, which is the copy source. A target
            ' with the same path is the current input itself and is skipped. The comparison is a
            ' plain string match, so any difference in spelling counts as another file.
            If message <> XLSConfigFile Then
                If likeSurfacing Then
                    'LOGIC: True - only config files having the same surface type will be updated
                    If File.Exists(XLSConfigFile) Then
                        ' Only the first line of the target's config is read to find its overlay.
                        FileOpen(1, XLSConfigFile, OpenMode.Input)
                        test = LineInput(1)
                        FileClose(1)
                        ' The overlay title is the second comma-separated field of the file's first
                        ' line; a line with no comma throws here.
                        XLSoverlay = Excel.LUV_id(Split(test, ",")(1), "Detail")
                    Else
                        ' A workbook with no config has its overlay inferred from its own model.
                        ' The suffix is removed to get the input base, so "Run1_Data.xls" gives
                        ' "Run1".
                        Dim XLSFolder As String = Strings.Left(lstFiles(i), Len(lstFiles(i)) - Len("_Data.xls"))
                        Call Excel.loadExcelData(XLSFolder, Nothing, Nothing, Excel.tempModel, Nothing, False)
                        ' The granular overlay is the default. A single section with AC or OG
                        ' surfacing switches the whole input to the AC overlay.
                        XLSoverlay = detailLUV.overlayGranularGMP
                        For j = 0 To Excel.tempModel.Rows.Count - 1
                            If InStr("|AC|OG|", "|" & Excel.tempModel.Rows(j).Item(modelLUV.SurfaceType) & "|") > 0 Then XLSoverlay = detailLUV.overlayACAustroads2011Mod
                        Next j
                    End If
                    ' Overlays are compared through checkOverlay, not by raw id, so different ids
                    ' that checkOverlay maps to the same value still count as a match.
                    If checkOverlay(XLSoverlay) = checkOverlay(ELXD.overlayGraph) Then
                        If File.Exists(XLSConfigFile) Then File.Delete(XLSConfigFile)
                        File.Copy(message, XLSConfigFile, True)
                        counter = counter + 1
                    End If

                Else
                    'LOGIC: False - all files will be updated
                    If File.Exists(XLSConfigFile) Then File.Delete(XLSConfigFile)
                    File.Copy(message, XLSConfigFile, True)
                    ' Without likeSurfacing, every other input's config is replaced
                    ' unconditionally.
                    counter = counter + 1
                End If

            End If
        Next i

        Me.Cursor = Cursors.Default
        Application.DoEvents()
        ' counter counts the config files that were overwritten. The "no other files" message also
        ' appears when likeSurfacing is false and the schedule holds no other input.
        If counter > 0 Then
            MsgBox(counter & " file(s) updated.")
        Else
            MsgBox("No other files with the same surfacing exist in the schedule.")
        End If
    End Sub
    'END: Top Menu
End Class
