' Shows a progress window for loading input files, with an optional message list. SetupLoad sets
' the per-file bar range and the file count, then shows the form; UpdateLoad moves the per-file
' bar and, for runs of more than one file, a total bar. addOutput grows the form and appends
' messages, skipping any that are already listed. State is shared through module-level variables
' (batchMode, numInFiles, currInFile, inFileBase, abortBatch). Closing with OK, or with Abort in
' batch mode, shrinks the form back to 80 pixels, clears the messages and hides it.
Imports Common.lanneRio.DBFunctions
Imports Common.lanneRio.LogFile
Imports Common.lanneRio.DirSearch
Imports Common.lanneRio.StringFunctions
Imports Common.lanneRio.Excel
Imports Common.lanneRio.FileAttr
Imports Common.lanneRio.Shell
Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmLoading
    Inherits System.Windows.Forms.Form

    Private Sub butAbort_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles butAbort.MouseUp

        'EDIT FOR BATCHMODE
        If batchMode = True Then
            Dim msg As String
            msg = "Do you wish to abort processing?" & vbCrLf
            msg = msg & "Processing will abort after current operation has finished."
            If MsgBox(msg, MsgBoxStyle.YesNo) = vbYes Then
                ' Only sets the shared flag; as the message says, the current operation still runs
                ' to its end, so the form is reset now rather than when processing stops.
                abortBatch = True

                'Reset and hide the form when aborting, as after Continue
                Me.Height = 80
                lbOutput.Items.Clear()
                Me.Hide()

            End If
        End If
    End Sub


    Private Sub butOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butOK.Click
        Me.Height = 80
        lbOutput.Items.Clear()
        Me.Hide()
    End Sub


    Private Sub frmLoading_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Visible = False
        Me.Width = 500
        Me.Height = 80
        ' Centres over mdiMain; the extra 50 lifts it slightly, e.g. a main height of 800 gives a
        ' top offset of (800-80-50)/2 = 335.
        Me.Left = mdiMain.Left + (((mdiMain.Width) - Me.Width) / 2)
        Me.Top = mdiMain.Top + (((mdiMain.Height) - Me.Height - 50) / 2)

        'Load file number info
        currInFile = 0
        ' UpdateLoad turns this 0 into 1 in either branch.
        UpdateLoad(0," ")

    End Sub


    Sub SetupLoad(ByRef Minimum As Object, ByRef Maximum As Object, ByRef InitialValue As Object, ByRef InitialCaption As Object, Optional ByRef numFiles As Object = Nothing)

        'Set up multi-file progress setting
        If (numInFiles > 1) Then
            'Do nothing at present
        ElseIf (IsNothing(numFiles)) Then
            ' When a multi-file run is already set up, its counters are left alone so per-file
            ' calls don't restart the total; with no count given, the run is treated as one file.
            currInFile = 1
            numInFiles = 1
        Else
            currInFile = 1
            numInFiles = numFiles
        End If

        Me.Width = 500
        If lbOutput.Items.Count > 0 Then
            ' Stays tall while messages exist so earlier output remains visible; the form is only
            ' recentred when it is small.
            Me.Height = 300
        Else
            Me.Height = 80
            Me.Left = mdiMain.Left + (((mdiMain.Width) - Me.Width) / 2)
            Me.Top = mdiMain.Top + (((mdiMain.Height) - Me.Height - 50) / 2)
        End If

        butAbort.Enabled = batchMode
        With pbLoad
            .Minimum = Minimum
            .Maximum = Maximum
        End With

        UpdateLoad(InitialValue, InitialCaption)

        Me.Visible = True
        ShowForm(Me, , mdiMain)

    End Sub

    Sub addOutput(ByVal addOutput As String)

        Me.Visible = True
        Me.Height = 310
        butOK.Enabled = False

        Dim validLine As String

        'EDIT FOR BATCHMODE
        validLine = If(batchMode = True, LChop(lastNDirs(inFileBase, 1), 1) & ": ", "")

        validLine = validLine & addOutput

        Dim ii As Integer
        ' Matching is on the full line, prefix included, so in batch mode the same message from
        ' different files is still listed.
        For ii = 0 To lbOutput.Items.Count - 1
            If CStr(lbOutput.Items.Item(ii)) = validLine Then
                Exit Sub
            End If
        Next

        lbOutput.Items.Add(validLine)
        lbOutput.SelectedIndex = lbOutput.Items.Count - 1

        ' Lets the list repaint during long processing.
        Application.DoEvents()

    End Sub

    Sub UpdateLoad(ByRef filePos As Object, Optional ByRef frmCaption As Object = Nothing, Optional ByRef updateFileName As Object = Nothing)

        'Set handle to main form
        Dim formHandle As Integer
        Dim fileNameToUpdate As String
        butAbort.Enabled = batchMode
        If IsNothing(updateFileName) Then updateFileName = True
        If CBool(updateFileName) Then
            If inFileBase <> "" Then
                ' The label shows the parent path from backNDirs, minus its last character,
                ' uppercased and cut to two levels by lastNDirs.
                fileNameToUpdate = backNDirs(inFileBase, 1)
                fileNameToUpdate = Microsoft.VisualBasic.Left(fileNameToUpdate, Len(fileNameToUpdate) - 1)
                fileNameToUpdate = lastNDirs(UCase(fileNameToUpdate), 2)
            Else
                lblCurrFile.Text = ""
            End If
            ' With no inFileBase, fileNameToUpdate is Nothing, which VB treats as equal to "", so
            ' the label stays blank.
            If lblCurrFile.Text <> fileNameToUpdate Then
                lblCurrFile.Text = fileNameToUpdate
            End If
        End If
        lblCurrProg.Visible = (numInFiles > 1)
        If numInFiles > 1 Then
            ' Keeps the counter in 1..numInFiles for the "n/total" text.
            If (currInFile = 0) Or (currInFile > numInFiles) Then currInFile = 1
            lblCurrProg.Text = Trim(Str(currInFile)) & "/" & Trim(Str(numInFiles))
            pbTotal.Visible = True
        Else
            currInFile = 1
            lblCurrProg.Text = "1/1"
            pbTotal.Visible = False
        End If
        If Not IsNothing(frmCaption) Then Me.Text = CStr(frmCaption)

        ' Rounds and caps at Maximum: 99.6 gives 100 and 120 gives 100 when Maximum is 100.
        pbLoad.Value = Math.Min(Math.Round(filePos, 0), pbLoad.Maximum)

        'Update the total progress bar
        If numInFiles > 1 Then
            pbTotal.Maximum = (pbLoad.Maximum - pbLoad.Minimum) * numInFiles
            ' E.g. range 0-100, three files, file 2 at 40: total Maximum 300, Value 100*1+40 =
            ' 140.
            pbTotal.Value = (pbLoad.Maximum - pbLoad.Minimum) * (currInFile - 1) + pbLoad.Value
        End If

        formHandle = mdiMain.Handle.ToInt32

        ' The form is brought forward only while the main window is active, so it does not take
        ' focus from other windows.
        If Form.ActiveForm Is Nothing OrElse Form.ActiveForm.Handle.ToInt32 <> formHandle Then Exit Sub

        'Bring loading form to front if main loading form is in focus
        Me.Visible = True
        Me.Show()
        Me.BringToFront()

        Application.DoEvents()
    End Sub

End Class
