''' <summary>
''' Converts loosely typed values, such as database fields that may be DBNull, into dates, booleans,
''' strings and year numbers. A date can arrive as text, as an OLE Automation day serial or as a
''' decimal year, and string2Date, date2String and year2Date separate the two numeric forms by one
''' rule: a number below 2500 is a year and anything else is a day serial. date2Year works the other
''' way, turning a date into its year plus the fraction of the year that has passed.
''' </summary>
Public Class TypeFunctions
    Public Shared Function convert2Date(t) As DateTime
        ' DBNull and Nothing both map to DateTime.MinValue, and string2Date also returns MinValue
        ' for unreadable text, so MinValue marks a missing date.
        If IsDBNull(t) Then
            Return DateTime.MinValue
        ElseIf IsNothing(t) Then
            Return DateTime.MinValue
        Else
            Return string2Date(t)
        End If
    End Function
    Public Shared Function convert2Bool(t) As Boolean
        Dim tt As String
        If IsDBNull(t) Then
            Return False
        ElseIf IsNothing(t) Then
            Return False
        Else
            ' The text is upper-cased before the comparison, so "true", "True" and "TRUE" all give
            ' True.
            tt = UCase(t)
            Select Case tt
                Case Is = "0", "FALSE"
                    Return False
                Case Is = "1", "TRUE"
                    Return True
                Case Else
                    Debug.Print("Unexpected boolean detected, set to default value")
            End Select
        End If
    End Function
    Public Shared Function convert2StringValue(t As Object, Optional defaultValue As String = "") As String
        convert2StringValue = convert2String(t, defaultValue)
        ' Empty or non-numeric text becomes "0", so callers always get text that IsNumeric
        ' accepts.
        If convert2StringValue = "" Then
            convert2StringValue = "0"
        ElseIf Not IsNumeric(convert2StringValue) Then
            convert2StringValue = "0"
        End If
    End Function
    Public Shared Function convert2String(t As Object, Optional defaultValue As String = "") As String
        If IsDBNull(t) Then
            Return defaultValue
        Else
            Return CStr(t)
        End If
    End Function
    Public Shared Function string2Date(ByVal tDate As String) As DateTime
        If IsNumeric(tDate) Then
            Dim numTDate As Double
            numTDate = CDbl(tDate)
            ' For example, "2020" goes to year2Date and gives 1 January 2020, while "43831" is
            ' read as an OLE Automation serial, which is also 1 January 2020.
            If CDbl(tDate) < 2500 Then
                Return year2Date(CDbl(tDate))
            Else
                Return DateTime.FromOADate(CDbl(tDate))
            End If
        ElseIf IsDate(tDate) Then
            Return CDate(tDate)
        Else
            Return DateTime.MinValue
        End If
    End Function
    Public Shared Function date2String(ByVal tDate As Double) As String
        If tDate < 2500 Then 'year first
            Return year2Date(tDate).ToString("dd/MM/yyyy")
        Else
            Return DateTime.FromOADate(tDate).ToString("dd/MM/yyyy")
        End If
    End Function
    Public Shared Function date2String(ByVal tDate As String) As String
        If IsNumeric(tDate) Then
            date2String = date2String(CDbl(tDate))
        Else
            Return CDate(tDate).ToString("dd/MM/yyyy")
        End If
    End Function
    Public Shared Function date2Year(ByVal tDate As DateTime, Optional ByRef takeInt As Boolean = True) As Double
        date2Year = date2Year(tDate.ToString, takeInt)
    End Function
    Public Shared Function date2Year(ByVal tDate As String, Optional ByRef takeInt As Boolean = True) As Double
        Dim dayPart As Double

        'if blank or zero return blank or zero
        If tDate = "" Then
            date2Year = 0
            Exit Function
        ElseIf IsDate(tDate) Then 'This conversion does not take into fraction of year, month and day beyond year
            Dim dateOrigin As Date = CDate(tDate)
            Dim doubleVersion As Double = dateOrigin.ToOADate
            Dim janOrigin As Date = CDate("1/1/" & Year(CDate(tDate)))
            dayPart = doubleVersion - CDate(janOrigin).ToOADate
            date2Year = Year(CDate(tDate)) + dayPart / 365
        ElseIf Val(tDate) > 1910 Then 'return year as number
            date2Year = CInt(Val(tDate))
        Else
            date2Year = 0 ' Val(item) wasn't a valid number
        End If
        If takeInt = True Then
            date2Year = Int(date2Year)
        End If
    End Function
    Public Shared Function year2Date(ByVal tDate As Double) As DateTime
        If tDate > 0 And tDate < 2500 Then
            'takes in year as though the date  - originally designed for taking integer years
            Dim intYear As Integer
            intYear = CInt(Int(tDate))
            Dim dayPart As Double
            Dim int2 As Double
            int2 = tDate - intYear
            ' The fractional part becomes days at 365 per year, the inverse of date2Year, so
            ' 2020.5 gives 182.5 days after 1 January 2020.
            dayPart = int2 * 365
            ' The string "1/1/year" is converted to a date implicitly; because day and month are
            ' both 1, it means 1 January whichever order the culture reads them in.
            year2Date = "1/1/" & intYear
            year2Date = year2Date.AddDays(dayPart)
        Else  'designed for a double representing days, whatever year
            ' Zero, negative values and values of 2500 or more are read as OLE Automation day
            ' serials.
            year2Date = DateTime.FromOADate(tDate)
        End If
    End Function
    Public Shared Function dataTable2Array(tTable As DataTable)
        ' Builds a zero-based object array indexed by row and then column that holds the raw cell
        ' values, including any DBNull.
        Dim myArray(tTable.Rows.Count - 1, tTable.Columns.Count - 1)
        Dim i As Integer
        Dim j As Integer
        For i = 0 To tTable.Rows.Count - 1
            For j = 0 To tTable.Columns.Count - 1
                myArray(i, j) = tTable.Rows(i).Item(j)
            Next
        Next
        Return myArray
    End Function
End Class
