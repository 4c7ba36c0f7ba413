''' <summary>
''' Describes one plot: its profile, name, type and optional sub-type, two keyed collections of x
''' and y series strings, and public Boolean flags for axis scaling and display options. The string
''' setters refuse empty input with error 5 before storing anything. The type and sub-type are
''' stored in lowercase, so callers must compare them against lowercase text. The sub-type check
''' reads the stored type, so plot_type should be assigned before plot_sub_type.
''' </summary>
Friend Class clsPlot
    Private col_x_plots As New Collection
    Private col_y_plots As New Collection

    Private prop_profile_name As String
    Private prop_plot_name As String
    Private prop_plot_type As String
    Private prop_plot_sub_type As String

    Public x_is_log As Boolean
    Public y_is_log As Boolean
    Public disjoint_axes As Boolean
    Public network_data As Boolean
    Public one_to_one_line As Boolean
    Public individual As Boolean
    Public composite As Boolean
    Public default_extents As Boolean


    ''' <summary>
    ''' The key is passed through CStr before Collection.Add; adding a key that is already present
    ''' raises an error and the series is not added.
    ''' </summary>
    Sub AddXPlot(ByRef newXPlot As String, Optional ByRef Key As Object = Nothing)
        col_x_plots.Add(newXPlot, CStr(Key))
    End Sub

    Sub AddYPlot(ByRef newYPlot As String, Optional ByRef Key As Object = Nothing)
        col_y_plots.Add(newYPlot, CStr(Key))
    End Sub

    Public ReadOnly Property XPlotsCount() As Integer
        Get
            XPlotsCount = col_x_plots.Count
        End Get
    End Property


    Public ReadOnly Property YPlotsCount() As Integer
        Get
            YPlotsCount = col_y_plots.Count
        End Get
    End Property


    Public Property profile_name() As String
        Get
            profile_name = prop_profile_name
        End Get
        Set(ByVal Value As String)
            ' An empty string raises error 5 (invalid procedure call or argument), so the stored
            ' name keeps its previous value.
            If Len(Value) = 0 Then
                Err.Raise(5)
                Exit Property
            End If
            prop_profile_name = Value
        End Set
    End Property

    Public Property plot_name() As String
        Get
            plot_name = prop_plot_name
        End Get
        Set(ByVal Value As String)
            If Len(Value) = 0 Then
                Err.Raise(5)
                Exit Property
            End If
            prop_plot_name = Value
        End Set

    End Property


    Public Property plot_type() As String
        Get
            plot_type = prop_plot_type
        End Get
        Set(ByVal Value As String)
            If Len(Value) = 0 Then
                Err.Raise(5)
                Exit Property
            End If
            ' For example, "Cumulative" is stored and later returned as "cumulative".
            prop_plot_type = LCase(Value)
        End Set
    End Property


    Public Property plot_sub_type() As String
        Get
            plot_sub_type = prop_plot_sub_type
        End Get
        Set(ByVal Value As String)
            ' Empty is refused only when the stored type is "cumulative", so setting type
            ' "Cumulative" first still enforces this check; any other type accepts an empty
            ' sub-type.
            If prop_plot_type = "cumulative" And Len(Value) = 0 Then
                Err.Raise(5)
                Exit Property
            End If
            prop_plot_sub_type = LCase(Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the same collection the class holds, so callers' additions or removals change this
    ''' plot and its counts directly.
    ''' </summary>
    Public ReadOnly Property x_plots() As Collection
        Get
            x_plots = col_x_plots
        End Get
    End Property


    Public ReadOnly Property y_plots() As Collection
        Get
            y_plots = col_y_plots
        End Get
    End Property

    ''' <summary>
    ''' Empties the x series while leaving y series, names and flags untouched.
    ''' </summary>
    Public Sub XPlotsClear()
        col_x_plots.Clear()
    End Sub
    Public Sub YPlotsClear()
        col_y_plots.Clear()
    End Sub


End Class
