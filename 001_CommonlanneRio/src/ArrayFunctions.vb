''' <summary>
''' Offers stateless shared helpers for copying, sorting and converting arrays, lists and
''' DataTables, so each call works only on its arguments. The two-dimensional sorts build a key
''' array of (value, original index) pairs and sort it with the recursive quicksort QuickSort2 on
''' column 0. They then copy whole rows or columns back from a snapshot of the input in the new
''' order. arraySort2D takes its snapshot through copyObject's serialization round trip, and
''' QuickSort2a takes it through Array.Clone. The one-dimensional sort is a separate bubble sort,
''' and the list/array converters and min/max helpers are plain loops.
''' </summary>
Public Class ArrayFunctions

    ''' <summary>
    ''' Returns a deep copy by serializing the whole object graph into a memory stream with
    ''' BinaryFormatter and reading it back; every object reachable from tObject must be
    ''' serializable or Serialize throws, and any failure is rethrown to the caller.
    ''' </summary>
    Public Shared Function copyObject(tObject As Object) As Object
        copyObject = Nothing
        Try
            Dim MemStream As New System.IO.MemoryStream()
            Dim MemoryFormaT As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            MemoryFormaT.Serialize(MemStream, tObject)
            ' Rewinds after writing; without this Deserialize would start at the end of the stream
            ' and find no data.
            MemStream.Position = 0
            copyObject = MemoryFormaT.Deserialize(MemStream)
            MemStream.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Single-key overload that wraps the column name in a one-element array for the ParamArray
    ''' overload.
    ''' </summary>
    Public Shared Function SortDataTable(ByVal tDataTable As Data.DataTable, ByVal sortColumn As String) As Data.DataTable
        Return SortDataTable(tDataTable, {sortColumn})
    End Function 'SortDataTable

    ''' <summary>
    ''' Sorts ascending by the first named column, with each later column breaking ties left by
    ''' those before it; the result is a new DataTable built from a DataView over the ordered rows.
    ''' </summary>
    Public Shared Function SortDataTable(ByVal tDataTable As Data.DataTable, ByVal ParamArray sortColumns As String()) As Data.DataTable

        ' With no keys the input table itself is returned, not a copy, so changes to the result
        ' also change the caller's table.
        If sortColumns.Length = 0 Then Return tDataTable

        Dim firstColumn As String = sortColumns.First()
        Dim sortedDataTable = From r As Data.DataRow In tDataTable Order By r(firstColumn)

        For Each column As String In sortColumns.Skip(1)
            Dim subcolumn As String = column ' subcolumn needs to be scoped local to method to be used in the lambda expression.
            sortedDataTable = sortedDataTable.ThenBy(Function(r) r(subcolumn))
        Next

        SortDataTable = sortedDataTable.AsDataView().ToTable()

    End Function 'SortDataTable

    ''' <summary>
    ''' Shrinks a zero-based 2D array to upper bounds newX and newY, keeping the top-left block; -1
    ''' keeps a dimension and larger values are clamped to the current bound, so the array never
    ''' grows. For example bounds (4,3) with newX 2 become (2,3), keeping rows 0 to 2.
    ''' </summary>
    Public Shared Sub arrayResize2d(ByRef iArray As Object(,), Optional ByVal newX As Integer = -1, Optional ByVal newY As Integer = -1)
        Dim k1 As Long
        Dim k2 As Long
        Dim newArray As Object(,)
        If newX = -1 Then
            newX = UBound(iArray, 1)
        Else
            newX = Math.Min(newX, UBound(iArray, 1))
        End If
        If newY = -1 Then
            newY = UBound(iArray, 2)
        Else
            newY = Math.Min(newY, UBound(iArray, 2))
        End If

        ' When neither bound changes, the original array is kept and no copy is made.
        If newX = UBound(iArray, 1) And newY = UBound(iArray, 2) Then Exit Sub

        ReDim newArray(newX, newY)
        For k1 = 0 To newX
            For k2 = 0 To newY
                newArray(k1, k2) = iArray(k1, k2)
            Next
        Next
        ' Replaces the caller's reference through ByRef; other references to the old array still
        ' see the full-size array.
        iArray = newArray
    End Sub


    '***************************************************************
    '
    ' arraySort
    '
    ' Sorts a two-dimensional array in either ascending or
    ' descending order by row or column. Sorting is performed
    ' on either a selected whole row or whole column.
    '
    '  Argument Type Description
    '  -------- ---- -----------
    ' pvarArray  IN/
    '   OUT       Array to be sorted.
    ' sortCol    IN Column (if sorting on a row) or row (if sorting
    '               on a column) by which to sort.
    ' sortRows   IN False to sort by column, True to sort by row.
    '               Optional; default is False (column sort).
    ' orderDescending
    '            IN True to sort in descending order, False to sort
    '               in ascending order. Optional; default is False.
    ' plngLeft   IN Column (if sorting by row) or row (if sorting
    '               by column) at which to start sort. Optional;
    '               default is 0.
    ' plngRight  IN Column (if sorting by row) or row (if sorting
    '               by column) at which to end sort. Optional;
    '               default is UBound.
    '***************************************************************
    '
    Public Shared Sub arraySort2D(ByRef pvarArray As Object(,),
      ByVal sortCol As Long,
      Optional sortRows As Boolean = False,
      Optional orderDescending As Boolean = False,
      Optional plngLeft As Long = 0,
      Optional plngRight As Long = 0)

        ' The input is copied first so rows or columns can be overwritten in pvarArray while their
        ' original contents are still read from tArray.
        Dim tArray As Object
        Dim lngCtr As Long
        Dim lngMinCtr As Long
        Dim lngDummy As Long
        Dim i As Long
        Dim arrSort As Object(,)
        'copy the main array
        tArray = copyObject(pvarArray)

        'Populate a temporary sort array
        'Column 0 holds the values that will be sorted and column 1 hold
        'the corresponding row/column positions
        If (sortRows = True) Then
            ' A right bound of 0 means the last index, so a range ending at index 0 cannot be
            ' requested. With sortRows True the keys come from row sortCol and the columns (second
            ' dimension) are reordered.
            If (plngRight = 0) Then
                plngRight = UBound(pvarArray, 2)
            End If
            If (plngLeft > plngRight) Then
                Exit Sub
            End If
            ' arrSort is rebased to 0: entry i - plngLeft holds the key and original index of
            ' position i, so with plngLeft 2, position 2 lands in entry 0.
            ReDim arrSort(0 To plngRight - plngLeft, 0 To 1)
            For i = plngLeft To plngRight
                arrSort(i - plngLeft, 0) = tArray(sortCol, i)
                arrSort(i - plngLeft, 1) = i
            Next i
        Else 'sort on column
            If (plngRight = 0) Then
                plngRight = UBound(pvarArray, 1)
            End If
            If (plngLeft > plngRight) Then
                Exit Sub
            End If
            ' Same layout, but keys come from column sortCol and the rows (first dimension) are
            ' reordered.
            ReDim arrSort(0 To plngRight - plngLeft, 0 To 1)
            For i = plngLeft To plngRight
                arrSort(i - plngLeft, 0) = tArray(i, sortCol)
                arrSort(i - plngLeft, 1) = i
            Next i
        End If
        '
        ' ' Sort the temporary array by column 0 (the array values), but make sure
        ' ' column 1 (array positions) follow along with the same sort.
        '
        QuickSort2(arrSort, 2, 0, 0, plngRight - plngLeft)

        ' QuickSort2 always leaves arrSort ascending; descending order is produced below by
        ' writing the k-th smallest key's slice to the mirrored position.
        If (sortRows = True) Then
            'Resequence the rows
            For lngCtr = plngLeft To plngRight
                ' In ascending order a slice that kept its place is skipped, since pvarArray
                ' already holds it; in descending order every slice is written because its target
                ' is the mirror position.
                If (orderDescending = True) OrElse (lngCtr <> arrSort(lngCtr - plngLeft, 1)) Then
                    'Row has moved, resequence the array
                    If (orderDescending = True) Then
                        ' Mirror within the range: with plngLeft 1 and plngRight 3, the smallest
                        ' key (lngCtr 1) goes to column 3 and the largest (lngCtr 3) to column 1.
                        lngDummy = plngRight + plngLeft - lngCtr
                        For lngMinCtr = LBound(pvarArray, 1) To UBound(pvarArray, 1)
                            ' The whole column is copied from the snapshot, so every other row's
                            ' value moves with its key.
                            pvarArray(lngMinCtr, lngDummy) = tArray(lngMinCtr, arrSort(lngCtr - plngLeft, 1))
                        Next lngMinCtr
                    Else
                        For lngMinCtr = LBound(pvarArray, 1) To UBound(pvarArray, 1)
                            pvarArray(lngMinCtr, lngCtr) = tArray(lngMinCtr, arrSort(lngCtr - plngLeft, 1))
                        Next lngMinCtr
                    End If
                End If
            Next lngCtr
        Else
            'Resequence the columns
            For lngCtr = plngLeft To plngRight
                If (orderDescending = True) OrElse (lngCtr <> arrSort(lngCtr - plngLeft, 1)) Then
                    'Column has changed, resequence the array
                    If (orderDescending = True) Then
                        ' Same mirroring for rows: with plngLeft 0 and plngRight 4, lngCtr 1 is
                        ' written to row 3.
                        lngDummy = plngRight + plngLeft - lngCtr
                        For lngMinCtr = LBound(pvarArray, 2) To UBound(pvarArray, 2)
                            pvarArray(lngDummy, lngMinCtr) = tArray(arrSort(lngCtr - plngLeft, 1), lngMinCtr)
                        Next lngMinCtr
                    Else
                        For lngMinCtr = LBound(pvarArray, 2) To UBound(pvarArray, 2)
                            pvarArray(lngCtr, lngMinCtr) = tArray(arrSort(lngCtr - plngLeft, 1), lngMinCtr)
                        Next lngMinCtr
                    End If
                End If
            Next lngCtr
        End If
    End Sub

    ''' <summary>
    ''' Sorts ascending in place with a recursive quicksort that moves whole slices: plngDim 2
    ''' reorders rows by column plngCol, and plngDim 1 reorders columns by row plngCol. A plngRight
    ''' of 0 means the whole dimension and also resets plngLeft. Keys are compared with late-bound
    ''' &lt; on Object, so they must be mutually comparable.
    ''' </summary>
    Public Shared Sub QuickSort2(ByRef pvarArray As Object(,), Optional plngDim As Long = 2, Optional plngCol As Long = 1, Optional plngLeft As Long = 0, Optional plngRight As Long = 0)
        Dim i, j, lngMinCtr, lngMaxCtr As Long
        Dim varMid, varTemp As Object
        lngMinCtr = LBound(pvarArray, plngDim)
        lngMaxCtr = UBound(pvarArray, plngDim)
        Select Case plngDim
            Case 1  'column sort
                If plngRight = 0 Then
                    plngLeft = LBound(pvarArray, 2)
                    plngRight = UBound(pvarArray, 2)
                End If
                i = plngLeft
                j = plngRight
                ' The pivot is read from the middle position into varMid before any swap, so
                ' partitioning compares against one fixed value.
                varMid = pvarArray(plngCol, (plngLeft + plngRight) \ 2)
                Do
                    'Search up to find element >= Mid
                    Do While pvarArray(plngCol, i) < varMid And i < plngRight
                        i = i + 1
                    Loop
                    'Search down to find element <= Mid
                    Do While varMid < pvarArray(plngCol, j) And j > plngLeft
                        j = j - 1
                    Loop
                    ' Swapping when i equals j as well moves both indexes past each other so the
                    ' loop ends; afterwards plngLeft..j holds values not above the pivot and
                    ' i..plngRight values not below it.
                    If i <= j Then
                        'Swap elements
                        For lngMinCtr = LBound(pvarArray) To UBound(pvarArray)
                            varTemp = pvarArray(lngMinCtr, i)
                            pvarArray(lngMinCtr, i) = pvarArray(lngMinCtr, j)
                            pvarArray(lngMinCtr, j) = varTemp
                        Next lngMinCtr
                        i = i + 1
                        j = j - 1
                    End If
                Loop While i <= j
                ' A side is recursed into only if it spans two or more positions; since j exceeds
                ' plngLeft, the right bound passed is never 0 and the whole-range default is not
                ' retriggered.
                If plngLeft < j Then QuickSort2(pvarArray, plngDim, plngCol, plngLeft, j)
                If i < plngRight Then QuickSort2(pvarArray, plngDim, plngCol, i, plngRight)
            Case 2  'row sort
                If plngRight = 0 Then
                    plngLeft = LBound(pvarArray, 1)
                    plngRight = UBound(pvarArray, 1)
                End If
                i = plngLeft
                j = plngRight
                varMid = pvarArray((plngLeft + plngRight) \ 2, plngCol)
                Do
                    'Search up to find element >= Mid
                    Do While pvarArray(i, plngCol) < varMid And i < plngRight
                        i = i + 1
                    Loop
                    'Search down to find element <= Mid
                    Do While varMid < pvarArray(j, plngCol) And j > plngLeft
                        j = j - 1
                    Loop
                    If i <= j Then
                        'Swap elements
                        For lngMinCtr = LBound(pvarArray, 2) To UBound(pvarArray, 2)
                            varTemp = pvarArray(i, lngMinCtr)
                            pvarArray(i, lngMinCtr) = pvarArray(j, lngMinCtr)
                            pvarArray(j, lngMinCtr) = varTemp
                        Next lngMinCtr
                        i = i + 1
                        j = j - 1
                    End If
                Loop While i <= j
                If plngLeft < j Then QuickSort2(pvarArray, plngDim, plngCol, plngLeft, j)
                If i < plngRight Then QuickSort2(pvarArray, plngDim, plngCol, i, plngRight)
        End Select
    End Sub

    ''' <summary>
    ''' Sorts ascending in place by plngCol, reordering columns for plngDim 1 or rows for plngDim 2,
    ''' between plngLeft and plngRight, where -1 means the dimension's lower or upper bound. It uses
    ''' the same key-array and snapshot scheme as arraySort2D, without descending order.
    ''' </summary>
    Public Shared Sub QuickSort2a(ByRef pvarArray As Object, ByVal plngDim As Long, ByVal plngCol As Long, Optional ByVal plngLeft As Long = -1, Optional ByVal plngRight As Long = -1)
        Dim i As Long
        Dim tArray As Object
        Dim j As Long
        Dim arrSort As Object(,)
        ' A shallow clone is enough: only slots of pvarArray are reassigned, and the clone keeps
        ' each slice at its original position.
        tArray = CType(pvarArray, Array).Clone()
        If plngDim = 1 Then  'column sort
            If plngLeft = -1 Then
                plngLeft = LBound(pvarArray, 2)
            End If
            If plngRight = -1 Then
                plngRight = UBound(pvarArray, 2)
            End If
            If (plngLeft > plngRight) Then Exit Sub
            ' arrSort is indexed by absolute position, not rebased, so entries below plngLeft stay
            ' Nothing and are kept out of the sort by passing plngLeft and plngRight to
            ' QuickSort2.
            ReDim arrSort(0 To plngRight, 0 To 1)
            For i = plngLeft To plngRight
                arrSort(i, 0) = tArray(plngCol, i)
                arrSort(i, 1) = i
            Next i
        Else  'row sort
            If plngLeft = -1 Then
                plngLeft = LBound(pvarArray, 1)
            End If
            If plngRight = -1 Then
                plngRight = UBound(pvarArray, 1)
            End If
            If (plngLeft > plngRight) Then Exit Sub
            ReDim arrSort(0 To plngRight, 0 To 1)
            For i = plngLeft To plngRight
                arrSort(i, 0) = tArray(i, plngCol)
                arrSort(i, 1) = i
            Next i
        End If
        ' If plngRight is 0, QuickSort2 falls back to the whole key array, which then is only
        ' entry 0.
        QuickSort2(arrSort, 2, 0, plngLeft, plngRight)
        Select Case plngDim
            Case 1  'column sort
                For j = plngLeft To plngRight
                    ' Position j receives the column originally at index arrSort(j, 1); columns
                    ' that did not move are skipped.
                    If j <> arrSort(j, 1) Then
                        For i = LBound(pvarArray, 1) To UBound(pvarArray, 1)
                            pvarArray(i, j) = tArray(i, arrSort(j, 1))
                        Next i
                    End If
                Next j
            Case 2  'row sort
                For i = plngLeft To plngRight
                    If i <> arrSort(i, 1) Then
                        For j = LBound(pvarArray, 2) To UBound(pvarArray, 2)
                            pvarArray(i, j) = tArray(arrSort(i, 1), j)
                        Next j
                    End If
                Next i
        End Select
    End Sub

    ''' <summary>
    ''' Bubble-sorts from index startRow over numRows elements. startRow defaults to 1, so index 0
    ''' is left out unless 0 is passed. numRows 0 means the upper bound, which with startRow 1
    ''' reaches exactly the last index.
    ''' </summary>
    Public Shared Sub arraySort1D(ByRef tArray As Double(), Optional startRow As Integer = 1, Optional numRows As Integer = 0, Optional descending As Boolean = False)
        Dim firstRow As Integer
        Dim i As Integer
        Dim itemp As Integer
        Dim lastchange As Integer
        Dim dummy As Object
        If numRows = 0 Then
            numRows = tArray.GetUpperBound(0)
        End If
        firstRow = startRow
        '   bubble sort algorithm
        Do
            ' Clamping to the last index keeps an oversized numRows from reading past the array.
            itemp = Math.Min(numRows - 1 + firstRow, tArray.GetUpperBound(0))
            ' lastchange holds the index of the pass's last swap; the loop repeats while it
            ' converts to True, that is while it is nonzero.
            lastchange = 0
            For i = firstRow To itemp - 1
                dummy = tArray(i)
                ' Equal neighbours never swap, and Xor flips the test so descending swaps when the
                ' left value is smaller. Ascending {_,3,1,2}: the first pass swaps 3 with 1, then
                ' 3 with 2, giving {_,1,2,3} with lastchange 2; the next pass swaps nothing and
                ' ends.
                If dummy <> tArray(i + 1) AndAlso (dummy > tArray(i + 1) Xor descending) Then
                    tArray(i) = tArray(i + 1)
                    tArray(i + 1) = dummy
                    lastchange = i
                End If
            Next i
        Loop While lastchange
    End Sub
    ''' <summary>
    ''' Copies the list in order into a new array of equal length; an empty list gives upper bound
    ''' -1, a zero-length array.
    ''' </summary>
    Public Shared Function list2array(tCollection As List(Of Object)) As Object()
        Dim i As Integer
        ReDim list2array(tCollection.Count - 1)
        For i = 0 To tCollection.Count - 1
            list2array.SetValue(tCollection(i), i)
        Next
    End Function
    ''' <summary>
    ''' Same copy for Double lists, giving a Double array.
    ''' </summary>
    Public Shared Function list2array(tCollection As List(Of Double)) As Double()
        Dim i As Integer
        ReDim list2array(tCollection.Count - 1)
        For i = 0 To tCollection.Count - 1
            list2array.SetValue(tCollection(i), i)
        Next
    End Function
    ''' <summary>
    ''' Copies the array in order into a new list; an empty array has upper bound -1, so nothing is
    ''' added.
    ''' </summary>
    Public Shared Function array2list(tArray As Object()) As List(Of Object)
        Dim i As Integer
        array2list = New List(Of Object)
        For i = 0 To tArray.GetUpperBound(0)
            array2list.Add(tArray(i))
        Next
    End Function
    ''' <summary>
    ''' Same copy for Double arrays.
    ''' </summary>
    Public Shared Function array2list(tArray As Double()) As List(Of Double)
        Dim i As Integer
        array2list = New List(Of Double)
        For i = 0 To tArray.GetUpperBound(0)
            array2list.Add(tArray(i))
        Next
    End Function
    ''' <summary>
    ''' Seeds with the first element, so an empty list throws from the indexer; Math.Min makes the
    ''' result NaN if any element is NaN.
    ''' </summary>
    Shared Function listMin(tList As List(Of Double)) As Double
        Dim i As Integer
        listMin = tList(0)
        For i = 1 To tList.Count - 1
            listMin = Math.Min(listMin, tList(i))
        Next
    End Function
    ''' <summary>
    ''' Same scheme with Math.Max: an empty list throws, and any NaN element makes the result NaN.
    ''' </summary>
    Shared Function listMax(tList As List(Of Double)) As Double
        Dim i As Integer
        listMax = tList(0)
        For i = 1 To tList.Count - 1
            listMax = Math.Max(listMax, tList(i))
        Next
    End Function


End Class 'ArrayFunctions
