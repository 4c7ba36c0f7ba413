''' <summary>
''' Returns a list's final element; an empty list raises an out-of-range exception.
''' </summary>
Module Extensions
    Public Function Last(Of T)(ByVal tList As List(Of T)) As T
        Return tList(tList.Count - 1)
    End Function
End Module
