Option Strict Off
Option Explicit On

Module modDeclConstants

    '********************************************************************
    '******************* Public Constant Declarations ******************* 
    '********************************************************************
    Public Const fileHistory = "k:\fileHistory.txt"
    Public Const fileHistoryStorage As Short = 40
    Public Const FWKPreLines As Short = 37

    '***  Constant Declarations ***
    Public Const numQA As Short = 44             '=== Maximum Number of QA
    Public Const numFields As Short = 25         '=== Maximum Number of data fields for each measurement location
    ''' <summary>
    ''' Matches the 10000 upper bounds of the data arrays in modDecl.
    ''' </summary>
    Public Const dataMax As Short = 10000        '=== Maximum number of datapoints to be graphed
    Public Const excelMax As Integer = 65000     '=== Maximum number of datapoints to be analysed
    Public Const detailsMax As Short = 255
    Public Const maxNumDefl As Short = 9
    ' If True then move the data files to a resticted access directory
    Public Const moveFiles As Boolean = False
    Public showDevVariables As Boolean
    Public configTypes(0 To 10) As String
    ''' <summary>
    ''' justDefault is not used. Indices 0 to 10 follow the Configuration menu items.
    ''' </summary>
    Public Sub setDefaultConstants(Optional ByRef justDefault As Object = Nothing)
        configTypes(0) = "Moduli"
        configTypes(1) = "OverlayGranular"
        configTypes(2) = "OverlayAC"
        configTypes(3) = "OverlayACMod"
        configTypes(4) = "NZPrecedent"
        configTypes(5) = "NewConstruction"
        configTypes(6) = "Reconstruction"
        configTypes(7) = "LifePredictionTotalMESA"
        configTypes(8) = "LifePredictionRemainingMESA"
        configTypes(9) = "LifePredictionTotalLife"
        configTypes(10) = "LifePredictionRemainingLife"
    End Sub
End Module
