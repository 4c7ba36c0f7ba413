Imports Common.StringFunctions
Imports Ookii.Dialogs.Wpf

Public Class DirSearch
    Public Shared lstDirs, lstFiles As List(Of String)
    Public Shared recurseFolder As Boolean
    Public Shared Function BrowseForFolder(ByVal strTitle As String, ByVal startDir As String) As String
        Dim myDialog As New VistaFolderBrowserDialog
        myDialog.SelectedPath = startDir
        myDialog.ShowNewFolderButton = False
        Dim retVal As String = ""
        Dim myDialogRes As Boolean? = myDialog.ShowDialog
        If myDialogRes Then
            ' Returns "" when the dialog is cancelled or the chosen folder no longer exists.
            If (IO.Directory.Exists(myDialog.SelectedPath)) Then retVal = Replace(myDialog.SelectedPath, "/", "\")
        End If
        BrowseForFolder = retVal
    End Function
    ''' <summary>
    ''' Walks up to the deepest existing ancestor: for "C:\A\Missing" with "C:\A" existing, i stops
    ''' at 3 and "C:\A\" is returned; "C:\" is used when even the first segment is missing.
    ''' </summary>
    Public Shared Function testDir(ByVal tDir As String) As String
        If Not IO.Directory.Exists(tDir) Then
            If Not IO.Directory.Exists(firstNDirs(tDir, 1)) Then Return "C:\"
            Dim i As Int16 = 2
            While IO.Directory.Exists(firstNDirs(tDir, i))
                i += 1
            End While
            Return firstNDirs(tDir, i - 1)
        Else
            Return tDir
        End If
    End Function
    ''' <summary>
    ''' "C:\A\B" with 2 gives "C:\A\" with a trailing backslash, 0 gives "", and a count above the
    ''' last index returns the input unchanged; "\\srv\share" splits as ["\\srv", "share"].
    ''' </summary>
    Public Shared Function firstNDirs(ByVal inputStr As String, Optional ByVal numDirs As Integer = 2) As String
        If numDirs < 0 Then Return inputStr
        If Right(inputStr, 1) = "\" Then inputStr = RChop(inputStr, 1)
        Dim Items() As String
        If Left(inputStr, 2) = "\\" Then
            Items = Split(Mid(inputStr, 3), "\")
            Items(0) = "\\" & Items(0)
        Else
            Items = Split(inputStr, "\")
        End If
        Select Case numDirs
            Case Is > UBound(Items)
                firstNDirs = inputStr
            Case Else
                Dim i As Integer
                firstNDirs = ""
                For i = 0 To numDirs - 1
                    firstNDirs = firstNDirs & Items(i) & "\"
                Next i
        End Select
    End Function
    ''' <summary>
    ''' "C:\A\B" with 1 gives "\B": the result has a leading backslash and no trailing one.
    ''' </summary>
    Public Shared Function lastNDirs(ByVal inputStr As String, Optional ByVal numDirs As Integer = 2) As String
        If numDirs < 0 Then Return inputStr
        If Right(inputStr, 1) = "\" Then inputStr = RChop(inputStr, 1)
        Dim Items() As String
        If Left(inputStr, 2) = "\\" Then
            Items = Split(Mid(inputStr, 3), "\")
            Items(0) = "\\" & Items(0)
        Else
            Items = Split(inputStr, "\")
        End If
        Select Case numDirs
            Case Is > UBound(Items)
                lastNDirs = inputStr
            Case Else
                Dim i As Integer
                lastNDirs = ""
                For i = 0 To numDirs - 1
                    lastNDirs = "\" & Items(UBound(Items) - i) & lastNDirs
                Next i
        End Select
    End Function
    ''' <summary>
    ''' Drops the last numDirs segments: "C:\A\B" with 1 gives "C:\A\", with 2 gives "C:\", with 3
    ''' gives "".
    ''' </summary>
    Public Shared Function backNDirs(ByVal inputStr As String, Optional ByVal numDirs As Integer = 1) As String
        If numDirs < 0 Then Return inputStr
        If Right(inputStr, 1) = "\" Then inputStr = RChop(inputStr, 1)
        Dim Items() As String
        If Left(inputStr, 2) = "\\" Then
            Items = Split(Mid(inputStr, 3), "\")
            Items(0) = "\\" & Items(0)
        Else
            Items = Split(inputStr, "\")
        End If
        Select Case numDirs
            Case Is > UBound(Items)
                backNDirs = ""
            Case Else
                backNDirs = firstNDirs(inputStr, UBound(Items) - numDirs + 1)
        End Select
    End Function

    Public Shared Sub buildFileList(ByVal rootDir As String, Optional ByVal progressLabel As Object = Nothing)
        lstDirs = New List(Of String)
        lstFiles = New List(Of String)
        If Not IO.Directory.Exists(rootDir) Then Exit Sub
        Dim i As Integer
        Dim excelFilename, parentDirName, relativePath As String
        If IsNothing(progressLabel) Then
            searchDirs(rootDir, lstFiles, "_Detail.xls")
        Else
            searchDirs(rootDir, lstFiles, "_Detail.xls", progressLabel)
        End If
        ' tidyList takes rootDir ByRef and may move it up a level, which changes the prefix
        ' stripped below.
        tidyList(rootDir)
        ' Runs backwards so that RemoveAt does not shift entries that have not been visited yet.
        For i = lstFiles.Count - 1 To 0 Step -1
            relativePath = Mid(lstFiles(i), Len(rootDir) + 1)
            parentDirName = RChop(backNDirs(relativePath, 1), 1)
            ' With rootDir "C:\Root\" and file "C:\Root\Job\Job_Detail.xls", this gives "Job" (11
            ' is the length of "_Detail.xls") and parentDirName gives "Job".
            excelFilename = RChop(LChop(lastNDirs(relativePath, 1), 1), 11)
            ' Keeps a file that sits one folder below rootDir, or any file when recursion was
            ' chosen.
            If InStr(parentDirName, "\") = 0 Or recurseFolder Then
                If UCase(Mid(parentDirName, InStrRev(parentDirName, "\") + 1)) <> UCase(excelFilename) Then
                    MsgBox("The code for rogue files in folders needs to be rewritten!", MsgBoxStyle.Critical)
                End If
            Else
                lstFiles.RemoveAt(i)
            End If
        Next
    End Sub

    Public Shared Sub tidyList(ByRef tempDir As String)
        If lstFiles.Count = 0 Then Exit Sub
        Dim Opt As Boolean
        Dim i As Integer
        Dim relativePath As String
        Dim parentDirName As String
        lstFiles.Sort()
        Opt = False
        recurseFolder = False
        i = 0
        ' i advances only when an entry is kept, because a removal brings the next entry to index
        ' i.
        While True
            If InStr(LCase(lstFiles(i)), "client report") Then
                lstFiles.RemoveAt(i)
            ElseIf InStr(LCase(lstFiles(i)), "obsolete") Then
                lstFiles.RemoveAt(i)
            Else
                relativePath = Mid(lstFiles(i), Len(tempDir) + 1)
                ' A file directly in tempDir moves tempDir up one level, e.g. "C:\Root\" becomes
                ' "C:\", so every relative path includes a parent folder.
                If InStr(relativePath, "\") = 0 Then
                    tempDir = backNDirs(tempDir)
                    relativePath = Mid(lstFiles(i), Len(tempDir) + 1)
                End If
                parentDirName = RChop(backNDirs(relativePath, 1), 1)
                ' Opt makes the user be asked at most once per call.
                If InStr(parentDirName, "\") And (Not Opt) Then
                    recurseFolder = MsgBox("The are subfolders with valid files in this folder. Do you wish to recurse subfolders?", vbYesNo) = vbYes
                    Opt = True
                End If
                i += 1
            End If
            If i = lstFiles.Count Then Exit While
        End While
    End Sub
    Public Shared Sub searchDirs(ByVal startDir As String, ByRef tempFiles As List(Of String), ByVal extension As String, Optional ByVal progressLabel As Object = Nothing)
        startDir = Trim(startDir)
        extension = UCase(extension)
        If Not Right(startDir, 1) = "\" Then startDir = startDir & "\"
        ' Used as a FIFO queue, so folders are visited breadth-first.
        Dim searchDirs2 As New List(Of String)
        ' Because tempFiles is ByRef, the caller's list is replaced, not appended to.
        tempFiles = New List(Of String)
        searchDirs2.Add(startDir)
        Do While searchDirs2.Count > 0
            searchDirs2.AddRange(IO.Directory.GetDirectories(searchDirs2(0)).Select(Function(d) Replace(Replace(d, "\/", "\"), "/", "\")))
            ' Folders named exactly "ELMOD" are still descended into, but their own files are
            ' skipped.
            If lastNDirs(searchDirs2(0), 1) <> "\ELMOD" Then
                ' Both sides are upper-cased, so the extension match ignores case.
                tempFiles.AddRange(IO.Directory.GetFiles(searchDirs2(0)).Where(Function(f) UCase(f).EndsWith(extension)).Select(Function(f) Replace(Replace(f, "\/", "\"), "/", "\")))
                ' progressLabel is late-bound, so any object with a settable Text property works.
                If Not IsNothing(progressLabel) Then progressLabel.Text = "Files found: " & tempFiles.Count & ", Searching Folder: " & searchDirs2(0)
            End If
            searchDirs2.RemoveAt(0)
        Loop
    End Sub
End Class
