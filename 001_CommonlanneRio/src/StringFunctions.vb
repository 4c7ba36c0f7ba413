''' <summary>
''' Helpers for delimited text: filterTextFile keeps the split lines of a file whose chosen field
''' matches a filter, the chop functions cut strings by character position, and rtDel splits a
''' string into the shared arrays arrayStr and arrayNum, with the element count in numEls. Read
''' those arrays only after calling rtDel or one of its wrappers, because each call overwrites them.
''' </summary>
Public Class StringFunctions
    Public Shared arrayStr() As String
    Public Shared arrayNum() As Double
    Public Shared arrayStr2() As String
    Public Shared arrayNum2() As Double
    Public Shared numEls As Integer
    Public Shared Function filterTextFile(ByVal tFileName As String, ByVal tFilter As String, _
                                   Optional ByVal tField As Integer = 0, Optional ByVal tDelimiter As String = "|") As Collection
        Dim myFileArray
        Dim myFilterResultsColl As New Collection
        Dim i As Long
        Dim myLineArray
        myFileArray = IO.File.ReadAllLines(tFileName)
        For i = 0 To UBound(myFileArray)
            myLineArray = Split(myFileArray(i), tDelimiter)
            ' Lines with fewer than tField+1 fields are skipped instead of raising an index error.
            ' A match is an exact string comparison, so field 1 with filter "B" keeps the line
            ' "a|B|c".
            If tField <= UBound(myLineArray) Then
                If tFilter = myLineArray(tField) Then
                    myFilterResultsColl.Add(myLineArray)
                End If
            End If
        Next i
        filterTextFile = myFilterResultsColl

    End Function
    Public Shared Function numdp(ByRef a As Object, ByRef b As Integer) As String
        numdp = Format(a, "F" & b)
    End Function
    ''' <summary>
    ''' Removes the character at 1-based position n and returns the parts before and after it, so
    ''' "ab,cd" with n 3 gives "ab" and "cd".
    ''' </summary>
    Public Shared Function SplitString(tStr As String, n As Integer) As String()
        Dim strArray(1) As String
        strArray(0) = Left(tStr, n - 1)
        strArray(1) = Mid(tStr, n + 1)
        SplitString = strArray
    End Function
    Public Shared Function LChop(tStr As String, p As Integer) As String
        LChop = Mid$(tStr, p + 1)
    End Function
    Public Shared Function RChop(tStr As String, p As Integer) As String
        RChop = Left$(tStr, Len(tStr) - p)
    End Function
    Public Shared Sub rtSpace(tStr As String, Optional ByRef TreatConsecutiveAsOne As Boolean = True)
        rtDel(tStr, " ", TreatConsecutiveAsOne)
    End Sub
    Public Shared Sub rtComma(tStr As String, Optional ByRef TreatConsecutiveAsOne As Boolean = True)
        rtDel(tStr, ",", TreatConsecutiveAsOne)
    End Sub
    Public Shared Sub rtDel(ByRef tStr As String, ByRef Delimiter As String, Optional ByRef TreatConsecutiveAsOne As Boolean = True)
        'input string tStr, return array of 
        numEls = 0
        Dim i As Integer
        Dim dd As String
        Dim rtStr As String
        rtStr = Trim(tStr)
        ' Blank input returns with numEls 0 but leaves the arrays from the previous call in place.
        If rtStr = "" Then Exit Sub
        'consecutive delimiters treated as one
        If TreatConsecutiveAsOne = True Then
            ' The replacement has to repeat because one pass over ",,," only reduces it to ",,",
            ' so "a,,,b" becomes "a,,b" and then "a,b".
            Do While InStr(rtStr, Delimiter & Delimiter) <> 0
                rtStr = Replace(rtStr, Delimiter & Delimiter, Delimiter)
            Loop
        End If
        Dim myArray() As String
        myArray = Split(rtStr, Delimiter)
        numEls = myArray.GetUpperBound(0) + 1
        ' Each array gets numEls+1 slots so that elements are stored from index 1 and slot 0 stays
        ' unused.
        ReDim arrayStr(numEls), arrayNum(numEls)
        'suppresses non-string-no errors
        On Error Resume Next 'faster, both with and without err obj
        For i = 1 To numEls
            arrayStr(i) = myArray(i - 1)
            ' Val reads the leading number and gives 0 for text that does not start with one, so
            ' "12kg" gives 12 and "x" gives 0.
            arrayNum(i) = Val(myArray(i - 1))
        Next i

        On Error GoTo 0

    End Sub

End Class
