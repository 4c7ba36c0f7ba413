' Part of the graphs form covering the result-method selector and its rationale text,
' saved-setting lists, keyboard shortcuts, start-up state, and the network graph that overlays one
' series per road file. getNetworkList fills lstFiles, which drives createNetworkGraph's loop;
' each file's details are loaded into tempDetail and tempDev, the tables plotData reads values
' from. The noUpdate flag is held True through frmGraphs_Load so that handlers which test it, such
' as cbResOption's, do nothing while controls are being set. abortNetwork is shared: Escape sets
' it, and the network loop checks it after each file and then clears it.
Imports System.IO
Imports Common.lanneRio
Imports Steema.TeeChart
Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the rationale text shown for the chosen residual-life method, and whether the Generate
    ''' button can be used, from whether the matching detail workbook exists.
    ''' </summary>
    Private Sub cbResOption_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbResOption.SelectedIndexChanged
        If noUpdate Then Exit Sub
        ' This post-rehab workbook check is the default; only index 0 replaces it with the
        ' pre-rehab workbook.
        butResGenerate.Enabled = File.Exists(fileResPost + "_Detail.xls")
        ' The results tab strip is hidden here unless its fifth page is visible.
        If Not ssRes.TabPages.Item(4).Visible Then ssRes.Visible = False
        Select Case cbResOption.SelectedIndex
            Case 0
                butResGenerate.Enabled = File.Exists(fileResPre + "_Detail.xls")
                ' The first page's caption picks updateResPre's branch.
                ssRes.TabPages(0).Text = "Pre-Rehab"
                ' Each case rebuilds the label from scratch: the heading and a blank line first,
                ' then appended paragraphs.
                lblRationale.Text = "TNZ PRECEDENT" & vbNewLine & vbNewLine
                lblRationale.Text = lblRationale.Text & "This is the standard TNZ method and applies where deflection data are available both before and after rehabilitation, and good pavement profile data are recorded. The TNZ Supplement (Chapter 10, Ref. 3) documents the procedure. The allowable design strain (edes) is given by Eqn. 10.3 (Ref. 3) ie: " & "  edes =  ecvs (Nf/Np)-0.23 and Eqn 10.4 (Ref. 3) depending on the percentage of the road that is in a terminal serviceability condition." & "(Where adequate numbers of deflection tests, say 30 or more, have been obtained the relevant percentiles could be adopted, as there is then no need to rely on the theoretical distribution assumption of the Supplement.) The required inputs are the cumulative distributions of strains at the top of the subgrade (ecvs) from deflection bowl analyses (before and after rehabilitation), the percentage of the road in terminal condition and the Future/Past traffic ratio (Nf/Np)."
                lblRationale.Text = lblRationale.Text & "The calculations are straightforward and an example calculation with graphical output is shown in Figure B1 and B2."
                lblRationale.Visible = True
            Case 1
                ' Cases 2 to 4 leave the first page's caption as it was, so it keeps whichever of
                ' "Pre-Rehab" or "GMP Precedent" was set last.
                ssRes.TabPages(0).Text = "GMP Precedent"
                lblRationale.Text = "GMP PRECEDENT" & vbNewLine & vbNewLine
                lblRationale.Text = lblRationale.Text & "This may be applied where post rehabilitation deflections only are available. The post-construction deflection bowls are used with the as-built pavement layering to back-calculate the post construction strains at the top of the subgrade in the usual manner using layered elastic theory. The layering is then reduced by the known overlay thickness, to determine the subgrade strains prior to overlay, which in conjunction with the past traffic loading define the precedent strain criterion. The usual TNZ supplement method (Eqn 10.3 as given below) is then followed to determine allowable strains and hence residual life under the future traffic. A complication arises where the overlay thickness  (ho) is large compared to the pavement thickness after overlay (Hf), ie where ho/Hf is large. In this case non-linearity of the layer moduli may become significant and a strain correction factor (Fc) should be applied."
                lblRationale.Text = lblRationale.Text & "The strain correction factor must be found from precedent from similar forms of construction on similar subgrades (same geological formation), but is typically about 0.5-0.7. Higher values give more conservative results. A calibrated fit to the back-calculated strains prior to overlay is obtained by multiplying the nominally calculated strains by (1-Fc* ho/Hf)."
                lblRationale.Visible = True
            Case 2

                lblRationale.Text = "AUSTROADS STRAIN PRECEDENT" & vbNewLine & vbNewLine
                lblRationale.Text = lblRationale.Text & "This method uses the Austroads design chart and the Austroads subgrade strain criterion to calculate pavement life where deflection data after rehabilitation are available, but no pre-rehabilitation deflection results been obtained. Pre-rehabilitation deflections are not required by TNZ's specification, but without such data, the means of demonstrating pavement life has not been defined in the TNZ Supplement, which covers only those cases where both pre and post testing has been carried out. The parameters required using Austroads principles for assessing precedent are the percentage of the road in terminal condition, the past traffic (Np), future traffic (Nf), depth of granular layers before rehabilitation (D) and corresponding subgrade in situ CBR inferred from deflection measurements. A graphic illustration of the procedure is given in Figures A1 and A2 and the arrows show the sequence of the analysis."
                lblRationale.Text = lblRationale.Text & "Using Figure 8.4 of the Austroads Guide, the 'precedent' CBR is given by the intercept of D and Np. Some resilient subgrades (eg volcanic ash) can tolerate higher strains than 'typical' subgrades hence the precedent CBR can be higher than the in situ CBR inferred from deflection testing.  By entering Austroads Figure 8.4 with D and the inferred in situ CBR the inferred past traffic for a typical Austroads pavement  (NpA) may be determined. The Austroads subgrade strain criterion (eg Figure 9, Ref 4) may then be used to determine the allowable Austroads subgrade strain at NpA. (The reason is that this strain criterion was originally derived using Figure 8.4 specifically, as a basis.)  From precedent, the site allowable strain has the same value at Np. The allowable strain for the future traffic (Nf) is then given by the greater of Eqn 10.3 (Ref. 3), or the standard Austroads value."
                lblRationale.Visible = True
            Case 3
                lblRationale.Text = "AUSTROADS GMP" & vbNewLine & vbNewLine
                lblRationale.Text = lblRationale.Text & "This uses post-rehabilitation deflection bowls, back-analysed using as-built pavement layering and elastic theory, to determine vertical strains at the top of the subgrade (and elsewhere if preferred) comparing these with Austroads allowable values. A strain factor may be applied (eg for resilient volcanic soils) only where precedent has proven the basic Austroads relationship can be modified. If no direct precedent information is available, back-analysis of distressed sections in close proximity can be considered, provided the distress mode is subgrade fatigue (Rutting) and the past traffic is known."
                lblRationale.Visible = True
            Case 4
                lblRationale.Text = "AUSTROADS SIMPLIFIED DEFLECTION" & vbNewLine & vbNewLine
                lblRationale.Text = lblRationale.Text & "The most simple alternative uses only Benkelman Beam or central deflection from FWD. The curve relating future traffic loading to deflection is given in Figure 6.5 of Part 5 of the Austroads 2011 Guide (Ref. 1), which is unchanged from the 1992 Guide (Ref. 2a). The method has low reliability. It may well provide unconservative results if very stiff subgrades are present and results may be unduly conservative for very soft pavements or resilient soils which are resistant to permanent deformation (eg volcanic ashes). A scaling factor (Sd) may be applied to deflections in situations where precedent has proven the basic relationship requires modification (eg highly resilient unweathered volcanic ashes). A principal disadvantage is that no fundamental criteria, namely subgrade strains, are assessed to give a mechanistic appreciation, and there is no check that shallow shear deformation will not occur."
                lblRationale.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Fills the three saved-setting combos from a config file in which a name line starting with
    ''' "&lt;" is followed by a line whose last character (0, 1 or 2) picks the combo. For example
    ''' "&lt;Fast&gt;" followed by a line ending in "1" adds "Fast" to _cbPrevSettings_1.
    ''' </summary>
    Sub loadPrevSettings()
        'First. Load any previous settings options.
        Dim hFile As String, hFields() As String, i As Long
        prevSettings = Nothing
        ' Lists are emptied first, so calling this again after the file changes does not duplicate
        ' entries.
        _cbPrevSettings_0.Items.Clear()
        _cbPrevSettings_1.Items.Clear()
        _cbPrevSettings_2.Items.Clear()
        If File.Exists("c:/Temp/prevSettings.cfg") Then

            hFields = File.ReadAllLines("c:\Temp\prevSettings.cfg")
            For i = 0 To UBound(hFields)
                ' The i < UBound test makes sure a following line exists before it is read for the
                ' combo number.
                If Microsoft.VisualBasic.Left(hFields(i), 1) = "<" AndAlso i < UBound(hFields) Then
                    ' A last character that is not a digit makes CShort throw; digits other than 0
                    ' to 2 match no case and the name is skipped.
                    Select Case CShort(Microsoft.VisualBasic.Right(hFields(i + 1), 1))
                        Case 0
                            _cbPrevSettings_0.Enabled = True
                            _butPrevSettings_0.Enabled = True
                            ' Mid from position 2 with length Len-2 drops the first and last
                            ' characters, the angle brackets around the name.
                            _cbPrevSettings_0.Items.Add(Mid(hFields(i), 2, Len(hFields(i)) - 2))
                        Case 1
                            _cbPrevSettings_1.Enabled = True
                            _butPrevSettings_1.Enabled = True
                            _cbPrevSettings_1.Items.Add(Mid(hFields(i), 2, Len(hFields(i)) - 2))
                        Case 2
                            _cbPrevSettings_2.Enabled = True
                            _butPrevSettings_2.Enabled = True
                            _cbPrevSettings_2.Items.Add(Mid(hFields(i), 2, Len(hFields(i)) - 2))
                    End Select
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' KeyPreview, set on load, lets the form see these keys before the focused control.
    ''' </summary>
    Private Sub frmGraphs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Only one abort button is hidden per press, with butAbort checked first; either
                ' way the shared flag stops createNetworkGraph after its current file.
                If butAbort.Visible Then
                    abortNetwork = True
                    butAbort.Visible = False
                ElseIf butAbortNetwork.Visible Then
                    abortNetwork = True
                    butAbortNetwork.Visible = False
                End If
            Case Keys.F8 'Debug options launching
                ' Imports the same options file whose existence enables butLast on load.
                importOptions("c:\Temp\graphOptions.cfg")

        End Select
    End Sub

    ''' <summary>
    ''' Sets the form's starting state; noUpdate stays True until the last line so the SelectedIndex
    ''' assignments below do not trigger handler work that tests it.
    ''' </summary>
    Private Sub frmGraphs_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim hCrit As mouseoverVariable

        ' 673 is the width at the designed font; the form's scaling widens the controls by the
        ' same ratio when the font in use is wider (Mono's stand-in for Tahoma).
        Me.Width = scaledWidth(673)
        KeyPreview = True
        noUpdate = True
        graphsUpdating = False
        ' Remembers the road currently open, so createNetworkGraph can pick it out among the
        ' network files.
        currFileBase = Common.lanneRio.Excel.inFileBase
        ' Each slot gets new, empty lists; selectedVariables is indexed with the same bound, so it
        ' must be at least as long as selectedVariableNames.
        For i As Integer = 0 To UBound(selectedVariableNames)
            selectedVariableNames(i) = New List(Of String)
            selectedVariables(i) = New List(Of Integer)
        Next

        mouseoverVariables = New List(Of mouseoverVariable)
        ' Variables are added to mouseoverVariables and cbColourVar in the same order, so a combo
        ' index is also the list index; index 0 chosen below is stdDesignMESA.
        hCrit.add(detailLUV.stdDesignMESA) : mouseoverVariables.Add(hCrit) : cbColourVar.Items.Add(hCrit.title)
        hCrit.add(detailLUV.E5) : mouseoverVariables.Add(hCrit) : cbColourVar.Items.Add(hCrit.title)
        hCrit.add(detailLUV.n) : mouseoverVariables.Add(hCrit) : cbColourVar.Items.Add(hCrit.title)

        resetCharts()

        ' The requested read-only state applies to this opening only; the request is put back to
        ' True for the next one.
        readOnlyMode = openAsReadOnly
        openAsReadOnly = True

        butLast.Enabled = File.Exists("c:/Temp/graphOptions.cfg")

        loadPrevSettings()

        butRefresh.Visible = False
        butAbort.Visible = False
        butBinUpdate.Enabled = False
        lblResWarning.Visible = False
        lblResGMPWarn.Visible = False
        lblFilter.Visible = False
        ssRes.Visible = False
        ssTabs.SelectedIndex = 0
        cbDisplay.SelectedIndex = 0
        cbDisplayNet.SelectedIndex = 0
        cbRehab.Visible = False
        txtRehab.Visible = False
        frmResPostGMP.Left = 120
        lblRationale.Visible = False
        butResGenerate.Enabled = False
        chkLogScaleCh.Visible = False
        txtMouseover.Visible = False
        txtCustom.Visible = False
        waOption = -1
        pbNetworkCD.Visible = False
        butAbortNetworkCD.Visible = False
        pbNetwork.Visible = False
        butAbortNetwork.Visible = False
        pbTotal.Visible = False
        butAbort.Visible = False
        butApply.Enabled = False
        tcCum.Legend.Visible = False
        tcCum.Panel.MarginTop = 4
        ' Setting index 0 above and then selecting tab 1 leaves the second tab showing once
        ' loading ends.
        ssTabs.SelectTab(1)

        cbColourVar.SelectedIndex = 0
        '' initialise graph
        graphType = graphTypes.Charting
        ssMode.SelectTab(0)
        cbStatSection.SelectedIndex = 0
        noUpdate = False
    End Sub

    Sub updateTempDB()
    End Sub

    ''' <summary>
    ''' Draws every file in lstFiles as one series on the shared chart, with option and button
    ''' frames disabled and a progress bar shown until the loop ends or is aborted.
    ''' </summary>
    Sub createNetworkGraph()
        Dim dataString As String, i As Integer
        Dim tColour As Integer, overlayInUse As Boolean, fName As String
        Dim hRemain As Boolean
        Dim j As Boolean

        graphsUpdating = True
        butSwitchAxes.Enabled = False
        frmOptions.Enabled = False
        frmButtons.Enabled = False
        pbNetwork.Visible = True
        butAbortNetwork.Visible = True
        tcDiag.Header.Visible = False
        tcDiag.Refresh()

        For i = 0 To lstFiles.Count - 1
            tColour = rainbowColour(i, lstFiles.Count)

            ' Text after the first "|" is the file path; when there is no "|", InStr gives 0 and
            ' Mid keeps the whole string, as with the entries getNetworkList builds. "_Detail.xls"
            ' is 11 characters, the count chopped next.
            fName = Mid(lstFiles(i), InStr(lstFiles(i), "|") + 1)
            fName = RChop(fName, 11)
            dataString = fName + "_Data.xls"

            ' The match is case-insensitive; if several files match, the last one wins, and if
            ' none does, currFile keeps its earlier value.
            If InStr(UCase(dataString), UCase(currFileBase)) > 0 Then currFile = i
            ' Highlight draws the current road in green and every other road in grey: a rainbow
            ' colour can be green as well, and the points of one series share one size. The match
            ' itself is tested, as currFile still holds an earlier value before the current road.
            If chkHighlightDiag.Checked Then tColour = If(InStr(UCase(dataString), UCase(currFileBase)) > 0, vbEGreen, vbEDGray)

            ' dataString is reused, now holding the series title rather than the data file name.
            dataString = getGraphTitle(fName, 0, False)

            ' tempDetail and tempDev must be loaded before createGraph runs, as plotData reads
            ' those tables.
            loadExcelDetails(fName, tempDetail, tempDev)
            xlDetailFile = fName & "_Detail.xls"
            loadExcelData(fName, , , tempModel)

            createGraph(dataString, True, "", , , tColour)
            ' Progress is computed after file i is drawn, so with 3 files it shows 0, 33 and 67,
            ' and the bar is hidden before it reaches 100.
            pbNetwork.Value = i / lstFiles.Count * 100
            ' Abort takes effect only between files; the file already being drawn is finished.
            If abortNetwork Then Exit For
        Next

        If j Then chkLine.CheckState = CheckState.Checked
        ' Leaves inFileBase equal to the road captured at load, once the loop's per-file loads are
        ' done.
        inFileBase = currFileBase

        ' Without this reset the next run would stop after its first file.
        If abortNetwork Then abortNetwork = False

        pbNetwork.Visible = False
        butAbortNetwork.Visible = False
        frmOptions.Enabled = True
        frmButtons.Enabled = True
        butSwitchAxes.Enabled = True
        graphsUpdating = False

    End Sub

    ''' <summary>
    ''' Rebuilds lstFiles from the schedule tree: a single node means its parent directory is
    ''' scanned by buildFileList, and otherwise each node contributes one detail-workbook entry.
    ''' With no nodes the list is left empty.
    ''' </summary>
    Sub getNetworkList(Optional ByRef includePrevData As Boolean = True)
        Dim i As Integer, d As Short, fName As String
        d = frmSchedule.listSched.Nodes.Count
        If d = 1 Then
            fName = DirSearch.backNDirs(frmSchedule.listSched.Nodes.Item(0).Name, 1)
            buildFileList(fName)
        Else
            lstFiles.Clear()
            For i = 0 To d - 1
                fName = frmSchedule.listSched.Nodes(i).Name
                ' Each entry is the node name plus LChop of its last directory name joined with
                ' "_Detail.xls", so it ends in the 11 characters that createNetworkGraph chops
                ' off.
                lstFiles.Add(fName & LChop(lastNDirs(fName, 1) & "_Detail.xls", 1))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns one plotted value for row tRec: parameter numbers below 300 are tempDetail columns,
    ''' and 300 upward are tempDev columns offset by 300, so 305 reads tempDev column 5.
    ''' </summary>
    Function plotData(ByVal tRec As Integer,
                      ByVal tParam As Short,
                      ByVal tScale As Double) As Double

        Dim tData As Object
        If tParam < 300 Then
            tData = tempDetail.Rows(tRec)(tParam)
        Else
            tData = tempDev.Rows(tRec)(tParam - 300)
        End If

        ' Dates are turned into a year number by date2Year so they can be plotted on a numeric
        ' axis; any other cell is converted implicitly to Double, and a DBNull cell fails that
        ' conversion.
        If TypeOf tData Is Date Then
            plotData = date2Year(tData, False)
        Else
            plotData = tData
        End If
        ' The scale is applied last, after any date conversion, so dates are scaled as years.
        plotData = plotData * tScale
    End Function

End Class
