' Shows previously opened data folders from k:\fileHistory.txt as a tree and hands the clicked one
' back to the caller. The constructor makes the form a child of mdiMain. Load sizes the form,
' calls LoadHistory, expands every folder that has entries and selects the first node. A click on
' an entry rebuilds a path from the folder and entry texts into nextELPLOT, sets newMode to 1 and
' closes the form.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Common.lanneRio
Friend Class frmHistory
    Inherits System.Windows.Forms.Form

    Private Sub frmHistory_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Top = 0
        Me.Left = 0
        Me.Height = mdiMain.Height - 65
        tvHistory.Height = (Me.Height - 8)
        LoadHistory()
        If tvHistory.Nodes.Count = 0 Then
            Exit Sub
        End If

        Dim nodeIndex As Integer
        For nodeIndex = 0 To tvHistory.Nodes.Count - 1
            If tvHistory.Nodes.Item(nodeIndex).GetNodeCount(False) <> 0 Then
                tvHistory.Nodes.Item(nodeIndex).Expand()
            End If
        Next nodeIndex
        tvHistory.SelectedNode = tvHistory.Nodes.Item(0)

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = mdiMain
        ' set it as child of mdi form
        mdiMain.Show()
        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub tvHistory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvHistory.Click

        Dim clickedNode As TreeNode

        clickedNode = tvHistory.SelectedNode
        ' Only entries carry a path; folder nodes and clicks with nothing selected are ignored.
        If clickedNode Is Nothing OrElse clickedNode.Parent Is Nothing Then
            Exit Sub
        End If

        Dim currentParentDir As String
        Dim currentRecord As String
        Dim currentSubDir As String

        currentParentDir = clickedNode.Parent.Text
        currentRecord = clickedNode.Text
        ' Entry text is a 10-character label, a space, then the subfolder, so position 12 onward
        ' is the subfolder as LoadHistory stored it.
        currentSubDir = Mid(currentRecord, 12)

        nextELPLOT = currentParentDir & currentSubDir & lastNDirs(currentSubDir, 1)
        newMode = 1
        Me.Close()

    End Sub
    Public Sub LoadHistory()

        Dim badDataFile As Integer
        Dim currentFile As String
        Dim currentParentDir As String
        Dim currentSubDir As String
        Dim dataDirs() As String
        Dim dirConnect1 As String
        Dim fileArray() As String
        Dim inFile As String
        Dim parentList As String
        Dim recCnt As Integer
        Dim parentNo As Short
        Dim subdirCnt As Integer
        Dim subdirList As String
        Dim subdirNo As Short
        Dim uBound As Integer
        Dim uBound1 As Integer

        If File.Exists("k:/fileHistory.txt") = False Then
            Exit Sub
        End If
        parentNo = 0
        FileOpen(1, "k:\fileHistory.txt", OpenMode.Input)
        Try
        Do While Not EOF(1)
            ' Once more than 40 folder nodes exist, reading stops at the next line, so at most 41
            ' folders are created.
            If parentNo > 40 Then
                Exit Do
            End If
            inFile = LineInput(1)
            currentFile = VB.Left(inFile, 10)
            dirConnect1 = Mid(inFile, 12)
            If Directory.Exists(dirConnect1) = True Then
                ' A line is listed only if its folder exists and holds the file built from
                ' lastNDirs and "_Detail.xls"; other lines are skipped.
                dirConnect1 = dirConnect1 & lastNDirs(dirConnect1, 1) & "_Detail.xls"
                If File.Exists(dirConnect1) = True Then
                    dataDirs = Split(dirConnect1, "\")
                    ' Finds the first path component that splits on spaces into exactly two parts
                    ' with a numeric first part; for "X:\a\12 b\c" the loop stops at "12 b" with
                    ' recCnt = 2.
                    For recCnt = 0 To dataDirs.GetUpperBound(0)
                        fileArray = Split(dataDirs(recCnt), " ")
                        If fileArray.GetUpperBound(0) = 1 Then
                            If IsNumeric(fileArray(0)) Then
                                Exit For
                            End If
                        End If
                    Next recCnt
                    ' With no such component, the parent is a fixed count of leading components
                    ' chosen by drive; a UNC path starts with two empty components, so four of
                    ' them give "\\server\share".
                    If recCnt > dataDirs.GetUpperBound(0) Then
                        If InStr(dirConnect1, "K:\") Then
                            currentParentDir = dataDirs(0) & "\" & dataDirs(1)
                        ElseIf InStr(dirConnect1, "T:\") Then
                            currentParentDir = dataDirs(0) & "\" & dataDirs(1) & "\" & dataDirs(2) & "\" & dataDirs(3)
                        ElseIf InStr(dirConnect1, "\\") Then
                            currentParentDir = dataDirs(0) & "\" & dataDirs(1) & "\" & dataDirs(2) & "\" & dataDirs(3)
                        Else
                            currentParentDir = dataDirs(0) & "\" & dataDirs(1)
                        End If
                    Else
                        ' Otherwise the parent ends with the numbered component plus a backslash,
                        ' giving "X:\a\12 b\" in the example.
                        currentParentDir = ""
                        For subdirCnt = 0 To recCnt
                            currentParentDir = currentParentDir & dataDirs(subdirCnt) & "\"
                        Next subdirCnt
                    End If
                    currentSubDir = RChop(backNDirs(Mid(dirConnect1, Len(currentParentDir) + 1), 1), 1)
                    ' Folders are matched by their text; an unseen one gets key Folder_NN from the
                    ' counter, so the third new folder is Folder_03.
                    For uBound = 0 To tvHistory.Nodes.Count - 1
                        If tvHistory.Nodes.Item(uBound).Text = currentParentDir Then
                            parentList = tvHistory.Nodes.Item(uBound).Name
                            Exit For
                        End If
                    Next uBound
                    If uBound >= tvHistory.Nodes.Count Then
                        parentNo = CShort(parentNo + 1)
                        parentList = "Folder_" & parentNo.ToString("00")
                        tvHistory.Nodes.Add(parentList, currentParentDir)
                    End If
                    Dim parentNode As TreeNode = tvHistory.Nodes.Find(parentList, False)(0)
                    subdirNo = 1
                    ' subdirNo counts entries with a different subfolder; a match ends the loop,
                    ' so a repeated subfolder keeps its first label and is not added again.
                    For uBound1 = 0 To parentNode.Nodes.Count - 1
                        If parentNode.Nodes.Item(uBound1).Parent Is Nothing Then
                            Continue For
                        End If
                        If parentNode.Nodes.Item(uBound1).Parent.Text = currentParentDir Then
                            If Mid(parentNode.Nodes.Item(uBound1).Text, 12) = currentSubDir Then
                                Exit For
                            Else
                                subdirNo = CShort(subdirNo + 1)
                            End If
                        End If
                    Next uBound1
                    ' New entries are keyed from their folder, such as Folder_03_File_02, and
                    ' subdirNo must stay below 40, capping each folder at 39 entries.
                    If uBound1 >= parentNode.Nodes.Count And subdirNo < 40 Then
                        subdirList = parentList & "_File_" & subdirNo.ToString("00")
                        tvHistory.Nodes.Find(parentList, True)(0).Nodes.Add(subdirList, currentFile & " " & currentSubDir)
                    End If
                End If
            End If
        Loop
        Finally
        ' File number 1 is closed even if reading throws.
        badDataFile = 1
        FileClose(badDataFile)
        End Try

    End Sub

End Class
