''' <summary>
''' Each of the five public routines only displays the same modal message box through MsgBox and
''' then returns, so callers get no result and no shared state is changed.
''' </summary>
Module modRAMM

    Public Sub createRAMMFiles(ByRef reportDir As String)
        ' MsgBox blocks the calling thread until the user dismisses the dialog.
        MsgBox("This subroutine needs to be rewritten")
    End Sub

    Public Sub createBlankRAMMHeader(ByRef tFile As Object)
        MsgBox("This subroutine needs to be rewritten")
    End Sub

    Public Sub createBlankRAMMDetails(ByRef tFile As Object)
        MsgBox("This subroutine needs to be rewritten")
    End Sub

    Public Sub createdTIMSFiles(ByRef reportDir As String)
        MsgBox("This subroutine needs to be rewritten")
    End Sub

    Public Sub createdTIMSFilesByTL(ByRef reportDir As String)
        MsgBox("This subroutine needs to be rewritten")
    End Sub
End Module
