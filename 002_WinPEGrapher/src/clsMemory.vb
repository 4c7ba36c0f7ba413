''' <summary>
''' Stores three untyped values (window text, window handle and window procedure), each behind an
''' Object property that returns exactly what was last assigned. No member reads another, so the
''' properties can be set and read in any order, and an unset one returns Nothing.
''' </summary>
Friend Class clsMemory
	Private mvarWindowText As Object 'local copy
    Private mvarWindowHWnd As Object 'local copy
    Private mvarWindowProc As Object 'local copy

	Public Property WindowProc() As Object
		Get
			' Both branches return the field unchanged, so reference and value contents come back
			' the same way.
			If IsReference(mvarWindowProc) Then
				WindowProc = mvarWindowProc
			Else
				WindowProc = mvarWindowProc
			End If

		End Get
        Set(ByVal value As Object)
            ' Strings, other references and boxed values all end up stored as given; neither
            ' branch converts or copies the value.
            If IsReference(value) And Not TypeOf value Is String Then
                mvarWindowProc = value
            Else
                mvarWindowProc = value
            End If

        End Set
    End Property


    Public Property WindowHWnd() As Object
        Get
            If IsReference(mvarWindowHWnd) Then
                WindowHWnd = mvarWindowHWnd
            Else
                WindowHWnd = mvarWindowHWnd
            End If

        End Get
        Set(ByVal value As Object)
            If IsReference(value) And Not TypeOf value Is String Then
                mvarWindowHWnd = value
            Else
                mvarWindowHWnd = value
            End If

        End Set
    End Property


    Public Property WindowText() As Object
        Get
            If IsReference(mvarWindowText) Then
                WindowText = mvarWindowText
            Else
                WindowText = mvarWindowText
            End If

        End Get
        Set(ByVal value As Object)
            If IsReference(value) And Not TypeOf value Is String Then
                mvarWindowText = value
            Else
                mvarWindowText = value
            End If

        End Set
    End Property


End Class
