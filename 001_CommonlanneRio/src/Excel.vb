' Reads a road survey stored as Excel workbooks that share one base path with the suffixes
' _Header, _Data and _Detail. It converts each sheet into typed DataTables, repairs and defaults
' the pavement model, and writes the workbooks back. It also provides the traffic (ESA/AADT),
' roughness (IRI/NAASRA/PSR) and modulus calculations used on those tables. ExcelToDataSet parses
' a workbook, then getData conforms each sheet to the column schema held in dataCols, matched by
' varname or old aliases. loadExcelFiles fills the shared tables and counts, and checkData then
' fixes section boundaries and defaults before saving through saveExcelFiles and
' GenerateExcelFile. dataCols must be loaded before any load, lookup or save.
Imports System.IO
Imports Excel
Imports OfficeOpenXml
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports System.Reflection

''' <summary>
''' Every member is Shared, so the class works as one program-wide store. The loaded tables, the
''' counts and cursors such as currRec and currSect are the same for every caller, and several
''' calculations read whichever record or section was set last rather than taking it as an argument.
''' </summary>
Public Class Excel
    ''' <summary>
    ''' Working tables, one per sheet. loadExcelFiles replaces them through ByRef arguments with the
    ''' tables getData builds. dataRaw and dataFTH are only replaced when the Detail workbook has
    ''' Raw or FTH sheets; otherwise they keep what they held before.
    ''' </summary>
    Public Shared dataHeader As DataTable = New DataTable()
    Public Shared dataGeneral As DataTable = New DataTable()
    Public Shared dataCoring As DataTable = New DataTable()
    Public Shared dataModel As DataTable = New DataTable()
    Public Shared dataConstruction As DataTable = New DataTable()
    Public Shared dataDetail As DataTable = New DataTable()
    Public Shared dataDev As DataTable = New DataTable()
    Public Shared dataRaw As DataTable = New DataTable()
    Public Shared dataFTH As DataTable = New DataTable()
    'Common variable names
    Public Const minimumTraffic As Double = 10000
    Public Shared defaultGranularOverlay As Integer
    Public Shared defaultACOverlay As Integer
    ''' <summary>
    ''' Column schema, one DataTable per sheet name, with a row per variable giving varname, Title,
    ''' Type, oldname and, for General, group. The loaders, getData, formatGeneralTable and the LUV
    ''' lookups all index into it without checking, so it must be assigned first.
    ''' </summary>
    Public Shared dataCols As DataSet

    'File constants
    Public Shared inFileBase As String
    Public Shared xlDetailFile As String
    Public Shared xlDataFile As String
    Public Shared xlHeaderFile As String

    'Temporary records
    Public Shared tempDetail As DataTable = New DataTable
    Public Shared tempDev As DataTable = New DataTable
    Public Shared tempModel As DataTable = New DataTable
    Public Shared tempConstruction As DataTable = New DataTable

    'General variables
    Public Shared numPoints As Integer
    Public Shared numDrops As Integer
    Public Shared numFTH As Integer
    Public Shared numCoring As Integer
    Public Shared numSects As Integer
    Public Shared numConstruct As Integer
    ''' <summary>
    ''' Row of dataDetail whose location getCurrSect uses when it is called without a chainage.
    ''' </summary>
    Public Shared currRec As Integer
    ''' <summary>
    ''' One-based section number: calcESALife and calcAdditionalTraffic read dataModel row currSect
    ''' - 1, so it must be set before they run.
    ''' </summary>
    Public Shared currSect As Integer
    Public Shared prevSect As Integer
    Public Shared currDrop As Integer
    Public Shared constSect As Integer
    Public Shared currStat As Double
    ''' <summary>
    ''' Written by getCurrSect only when updateOverlayModulus is True; otherwise it keeps the value
    ''' from an earlier call.
    ''' </summary>
    Public Shared currentOverlayModulus As Double
    ''' <summary>
    ''' Overwritten on every getCurrSect call with the surface code of the matched section.
    ''' </summary>
    Public Shared currSurfType As String
    Public Shared dlgError As Boolean

    'Constants for reusable parameters
    Public Const TermDefault As Short = 50

    ''' <summary>
    '''  Default parameters used by the WinPAVE analysis.
    ''' </summary>
    ''' <remarks></remarks>
    Structure winPAVEConstants

        ''' <summary>
        ''' Shared fields inside a Structure act as mutable program-wide settings and are read
        ''' without creating an instance. checkData and createDefaultModel take the AC shift factors
        ''' from here, and getCurrSect takes the overlay moduli.
        ''' </summary>
        Public Shared granularShift As Double = 1.75     'Granular rut shift
        Public Shared fwdRate As Double = 12.5           'FWD test rate
        Public Shared fwdBaseCost As Double = 480        'FWD base rate
        Public Shared fwdLaneRate As Double = 250        'FWD rate added for each additional lane

        Public Shared standardDPSR As Double = 2.2       'Standard deflection PSR based on 2002 model.

        Public Shared shiftFactorThickAC As Double = 5       'Shift factor >= 100mm AC
        Public Shared shiftFactorThinAC As Double = 3        'Shift factor <= 50mm AC
        Public Shared shiftFactorCementedBase As Double = 2.5  'Shift factor from cemented base layer
        Public Shared shiftFactorFBS As Double = 1           'Shift factor from FBS
        Public Shared projectReliability As Double = 0.95    'Project reliability
        Public Shared damageFactorAC As Double = 0.5         'Fraction of life that AC is considered to be producing as I win-pave damage

        Public Shared modulusAC As Integer = 2890         'Default asphaltic concrete modulus used by WinPave
        Public Shared modulusOGPA As Integer = 1500       'Default OGPA modulus used by WinPave
        Public Shared modulusM4Max As Integer = 450       'default M4 modulus used by WinPave
        Public Shared modulusM4 As Integer = 330         'Default M4 modulus reported by WinPave
        Public Shared modulusUnsealed As Integer = 330     'Default modulus for unsealed material assumed under M4
        Public Shared modulusUnsealedWet As Integer = 500   'Default modulus for unseal (Wet) in WinPave
        Public Shared modulusGranularMax As Integer = 1500   'Default maximum granular modulus used by WinPave
        Public Shared modulusTensileMax As Integer = 1200    'Default maximum stabilised modulus specified by WinPave
        Public Shared modulusBCMixedMin As Integer = 100     'Default minimum basecourse mixed modulus allowed by WinPave
        Public Shared UCM As Integer = 2000               'Unconstrained granular modulus below unbound stabilised material
        Public Shared modulusStab As Integer = 3500       'Default facture modulus significant for stabilised material.
        Public Shared modulusFBS As Integer = 800         'Default FBS modulus
        Public Shared fosModRatio As Double = 1            'Factor to apply to Subgrade modulus when predicting FOS
        Public Shared depthStabMin As Integer = 200          'Minimum depth of stabilised material for a cement stabilised material (drier)
        Public Shared depthStabMax As Integer = 300          'Maximum depth of stabilised material for a cement stabilised material (drier)
        Public Shared depthAC As Integer = 30                'Default depth of AC in pavement material composition if AC not included.
        Public Shared depthOGPA As Integer = 30              'Default depth of OGPA in pavement material composition if OGPA not included.
        Public Shared depthFBS As Integer = 50               'Minimum FBS thickness required in a WinPAVE pavement section.

        Public Shared stdTemp As Double = 20               'Standard temperature for the pavement
        Public Shared poisson As Double = 0.35             'Poisson ratio for all WinPAVE analyses
        Public Shared poissonAC As Double = 0.35           'Poisson ratio for unbound granular materials
        Public Shared poissonStab As Double = 0.2          'Poisson ratio for stabilised materials
        Public Shared pp As Double = 20111                'Loading pressure for flexibles in kPa
        Public Shared so As Integer = 1                    'Standard offset for WinPave at= 0mm
        Public Shared dw As Double = 330                  'Assumed deflection for estimating interface below chip seal under stabilised materials below 350 mm thick.
        Public Shared strFacFBS As Double = 3              'Structural factor applied to strong FBS materials (modulus > 1600 MPa)

        Public Shared rateOVLA As Double = 540            'Deep White Capseal Rate
        Public Shared rateOVLG As Double = 260            'Open Graded Surfacing Rate
        Public Shared rateFBS As Double = 398            'Foamed bitumen stabilisation rate
        Public Shared rateRCN As Double = 331            'Road conditioning rate
        Public Shared rateSTAB As Double = 75             'Road base stabilisation rate
        Public Shared rateMILL As Double = 100             'Pavement milling rate
        Public Shared rateSEAL As Double = 6             'Chip seal rate
    End Structure

    'Global Materials LDF Information (1) - AadtLanes, (2-4) LDF percentage 
    Public Shared LDF(3, 4) As String
    ''' <summary>
    ''' Region table read by checkData from row 1 upward. Column 1 holds a region name compared with
    ''' General's Region, and a 1 in column 3 sets the Volcanic Subgrade Factor. The lookup is
    ''' skipped while WMAPT(1, 1) is empty.
    ''' </summary>
    Public Shared WMAPT(100, 3)
    Public Shared deflSpac(9) As Long

    ''' <summary>
    ''' Parses the workbook embedded in the assembly under the manifest name Common.Variables.xlsm,
    ''' with the first row of every sheet used as column names.
    ''' </summary>
    Public Shared Function GetVariablesSheet() As DataSet
        Dim excelStream As Stream
        Dim filename As String = "Common.Variables.xlsm"
        excelStream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(filename)

        ' Any extension other than ".xls" selects the Open XML reader, which is the format of this
        ' macro-enabled workbook.
        Return ExcelToDataSet(excelStream, True, ".xlsx")
    End Function

    ''' <summary>
    ''' Only the exact lowercase ".xls" picks the binary reader; the path overload lowercases the
    ''' file's extension before calling here. With headerRow True the first row of each sheet
    ''' becomes column names. The loaders then find sheets by table name, e.g. Tables("General").
    ''' </summary>
    Public Shared Function ExcelToDataSet(stream As Stream, Optional ByVal headerRow As Boolean = True, Optional ByVal extension As String = ".xls") As DataSet
        Dim excelReader As IExcelDataReader
        Dim isBinary As Boolean = False
        If extension = ".xls" Then
            isBinary = True
            excelReader = ExcelReaderFactory.CreateBinaryReader(stream)
        Else
            excelReader = ExcelReaderFactory.CreateOpenXmlReader(stream)
        End If

        excelReader.IsFirstRowAsColumnNames = headerRow

        Dim tDataSet As DataSet = excelReader.AsDataSet()
        ' AsDataSet has already copied every sheet into memory, so the DataSet stays usable once
        ' the reader is closed.
        excelReader.Close()

        Return tDataSet
    End Function
    Public Shared Function ExcelToDataSet(path As String, Optional ByVal headerRow As Boolean = True) As DataSet
        ' FileShare.ReadWrite lets a workbook that is still open in another program be read.
        Dim stream As FileStream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Dim fi As New FileInfo(path)
        Return ExcelToDataSet(stream, headerRow, fi.Extension.ToLower())
    End Function
    ''' <summary>
    ''' The writer is chosen from the last four characters of outputPath. "xlsx" in any case uses
    ''' EPPlus; anything else, including an empty path, produces legacy .xls bytes through NPOI.
    ''' Each DataTable becomes a worksheet named after its TableName. The bytes are always returned,
    ''' and they are also written to outputPath, replacing any existing file, when a path is given.
    ''' </summary>
    Public Shared Function GenerateExcelFile(tDataSet As DataSet, Optional ByVal outputPath As String = "", Optional ByVal headerRow As Boolean = True) As Byte()

        Dim pass As Boolean = False
        Dim lenfile As Long
        If LCase(Right(outputPath, 4)) = "xlsx" Then
            Dim memstr As MemoryStream
            Dim xlsx = New ExcelPackage

            For Each dt As DataTable In tDataSet.Tables
                Dim sheetname = dt.TableName
                Dim worksheet = xlsx.Workbook.Worksheets.Add(sheetname)
                ' Row 1 receives the column names when headerRow is True, and the data follows
                ' beneath.
                worksheet.Cells(1, 1).LoadFromDataTable(dt, headerRow)
                pass = True
            Next

            memstr = New IO.MemoryStream
            xlsx.SaveAs(memstr)
            lenfile = memstr.Length

            If outputPath <> "" Then
                Using fs As New FileStream(outputPath, FileMode.Create)
                    ' lenfile is the whole stream length, so the full workbook is written. ToArray
                    ' copies the stream's contents regardless of its position after SaveAs.
                    fs.Write(memstr.ToArray, 0, lenfile)
                End Using
            End If

            Return memstr.ToArray
        Else

            Dim memstr As MemoryStream
            Dim xls = New NPOI.HSSF.UserModel.HSSFWorkbook()

            For Each dt As DataTable In tDataSet.Tables
                Dim sheetname = dt.TableName
                Dim Sheet1 As HSSFSheet = xls.CreateSheet(sheetname)
                Dim row1 As IRow
                ' The header row occupies sheet row 0, which pushes every data row down by one.
                If headerRow Then
                    row1 = Sheet1.CreateRow(0)
                    For i = 0 To dt.Columns.Count - 1
                        row1.CreateCell(i).SetCellValue(dt.Columns(i).ColumnName)
                    Next
                End If

                For r As Long = 0 To dt.Rows.Count - 1
                    ' Example: with a header, data row 0 goes to sheet row 1; without one it goes
                    ' to row 0.
                    Dim thisRow As Long = r + IIf(headerRow, 1, 0)
                    Dim row = Sheet1.CreateRow(thisRow)
                    For c = 0 To dt.Columns.Count - 1
                        Dim t = dt.Columns(c).DataType
                        ' The cell type follows the column's DataType. Numeric columns go through
                        ' convert2StringValue and CDbl so they are stored as numbers; unrecognised
                        ' types are written as text.
                        If t Is GetType(String) Then
                            row.CreateCell(c).SetCellValue(TypeFunctions.convert2String(dt.Rows(r)(c), ""))
                        ElseIf t Is GetType(Integer) OrElse t Is GetType(Double) OrElse t Is GetType(Decimal) Then
                            row.CreateCell(c).SetCellValue(CDbl(TypeFunctions.convert2StringValue(dt.Rows(r)(c), "")))
                        ElseIf t Is GetType(DateTime) OrElse t Is GetType(Date) Then
                            row.CreateCell(c).SetCellValue(TypeFunctions.convert2Date(dt.Rows(r)(c)))
                        ElseIf t Is GetType(Boolean) Then
                            row.CreateCell(c).SetCellValue(TypeFunctions.convert2Bool(dt.Rows(r)(c)))
                        Else
                            row.CreateCell(c).SetCellValue(TypeFunctions.convert2String(dt.Rows(r)(c), ""))
                        End If
                    Next
                Next
                pass = True
            Next

            memstr = New IO.MemoryStream
            xls.Write(memstr)
            lenfile = memstr.Length

            If outputPath <> "" Then
                Using fs As New FileStream(outputPath, FileMode.Create)
                    fs.Write(memstr.ToArray, 0, lenfile)
                End Using
            End If

            Return memstr.ToArray
        End If


    End Function

    ''' <summary>
    ''' Looks for the legacy _Header.xls first and only then for _Header.xlsx. The legacy file may
    ''' be either columnar or a vertical name/value list, and the list form is transposed before
    ''' getData types it.
    ''' </summary>
    Public Shared Sub loadExcelHeader(tFilebase As String, Optional ByRef tHeader As DataTable = Nothing, Optional createXLSX As Boolean = False)
        Dim tDataSet As DataSet
        Dim remapData As Boolean
        'Load the Excel data.

        If File.Exists(tFilebase & "_Header.xls") Then
            tDataSet = ExcelToDataSet(tFilebase & "_Header.xls")
            ' A header sheet whose column count equals the number of Header schema rows is taken
            ' as already columnar. Otherwise the file is read again without a header row and
            ' treated as a two-column list. Column 0 supplies the column names and column 1 the
            ' values of a single row. Example: rows (A, 1) and (B, 2) become columns A and B
            ' holding 1 and 2.
            If tDataSet.Tables("Header").Columns.Count = dataCols.Tables("Header").Rows.Count Then
                remapData = False
            Else
                tDataSet = ExcelToDataSet(tFilebase & "_Header.xls", False)
                Dim tNewDataSet = New DataSet()
                Dim i = 0
                tNewDataSet.Tables.Add("Header")
                Dim values(tDataSet.Tables("Header").Rows.Count - 1)
                For Each row As DataRow In tDataSet.Tables("Header").Rows
                    tNewDataSet.Tables("Header").Columns.Add(row(0))
                    values(i) = tDataSet.Tables("Header").Rows(i)(1)
                    i += 1
                Next
                ' The values array was sized to the list's row count, so the one new row has
                ' exactly one value per added column.
                tNewDataSet.Tables("Header").Rows.Add(values)
                tDataSet = tNewDataSet
                remapData = True
            End If

            ' Converting to .xlsx writes the transposed, still untyped table.
            If createXLSX Then GenerateExcelFile(tDataSet, tFilebase & "_Header.xlsx")
        ElseIf File.Exists(tFilebase & "_Header.xlsx") Then
            tDataSet = ExcelToDataSet(tFilebase & "_Header.xlsx")
            remapData = False
        Else
            ' With neither file present the user is told, and tHeader keeps its previous value.
            MsgBox("File does not exist.")
            Return
        End If

        ' remapData True makes getData rebuild typed columns. A columnar .xls or an .xlsx may
        ' still come back unchanged when its columns already match the schema.
        tHeader = getData(tDataSet, "Header", "", remapData)

    End Sub
    ''' <summary>
    ''' In the legacy .xls Data file the General sheet holds four side-by-side name/value column
    ''' pairs, one per schema group. That sheet is read without headers and flattened into a single
    ''' row. The other sheets are read again with headers and copied across. An .xlsx file is
    ''' expected to hold General already as one row.
    ''' </summary>
    Public Shared Sub loadExcelData(tFilebase As String, Optional ByRef tGeneral As DataTable = Nothing,
                                    Optional ByRef tCoring As DataTable = Nothing, Optional ByRef tModel As DataTable = Nothing,
                                    Optional ByRef tConstruction As DataTable = Nothing, Optional createXLSX As Boolean = False)
        Dim tDataSet As DataSet
        Dim remapData As Boolean
        Dim tDataVals As Integer(,)
        Dim tMaxRecs, knt, q, i, iFrom As Integer
        'Load the Excel data.

        If File.Exists(tFilebase & "_Data.xls") Then
            ' Reading without a header row keeps row 0 of General as data, so the loop below can
            ' skip it by starting at row 1.
            tDataSet = ExcelToDataSet(tFilebase & "_Data.xls", False)
            Dim tValues As List(Of Object) = New List(Of Object)
            Dim tNewDataSet = New DataSet()
            ReDim tDataVals(3, 1)
            tMaxRecs = 0
            i = 0
            q = 0
            knt = 0
            ' Counts consecutive General schema rows that share a group value. For each group q,
            ' tDataVals(q, 0) becomes the group size minus one, because knt counts only repeats,
            ' and tDataVals(q, 1) its first schema row. Example: groups A, A, A, B, B give
            ' (0,0)=2, (0,1)=0 when the group changes at i=3. tDataVals is dimensioned for at most
            ' four groups.
            For i = 1 To dataCols.Tables("General").Rows.Count - 1
                If dataCols.Tables("General").Rows(i - 1)("group") = dataCols.Tables("General").Rows(i)("group") Then
                    knt += 1
                Else
                    If q = 0 Then
                        tDataVals(q, 0) = knt
                        tDataVals(q, 1) = 0
                    Else
                        tDataVals(q, 0) = knt
                        tDataVals(q, 1) = i - tDataVals(q, 0) - 1
                    End If
                    q += 1
                    knt = 0
                    tMaxRecs = Math.Max(tDataVals(q - 1, 0), tMaxRecs)
                End If
            Next
            ' Closes the last group. After the loop i equals the schema row count, so i - size - 1
            ' is that group's first row: 5 - 1 - 1 = 3 in the A, A, A, B, B example.
            tDataVals(q, 0) = knt
            tDataVals(q, 1) = i - tDataVals(q, 0) - 1
            tMaxRecs = Math.Max(tDataVals(q - 1, 0), tMaxRecs)

            tNewDataSet.Tables.Add("General")
            q = 0
            ' q steps 0, 2, 4, 6 across the four name/value column pairs, taking the row count of
            ' group 0, 1, 2 and 3 in turn. Row 0 of the sheet is skipped. Rows 1 to the group size
            ' are read, capped at the sheet's last row, so a group of three variables reads rows 1
            ' to 3.
            Do
                Select Case q
                    Case 0
                        iFrom = tDataVals(0, 0) + 1
                    Case 2
                        iFrom = tDataVals(1, 0) + 1
                    Case 4
                        iFrom = tDataVals(2, 0) + 1
                    Case 6
                        iFrom = tDataVals(3, 0) + 1
                End Select
                For i = 1 To Math.Min(iFrom, tDataSet.Tables("General").Rows.Count - 1)
                    Dim variableName As String = TypeFunctions.convert2String(tDataSet.Tables("General").Rows(i)(q), "")
                    ' Blank names are skipped so that each added column stays paired with its
                    ' value. A name repeated across groups would make Columns.Add throw.
                    If variableName <> "" Then
                        tNewDataSet.Tables("General").Columns.Add(variableName)
                        tValues.Add(tDataSet.Tables("General").Rows(i)(q + 1))
                    End If
                Next
                q += 2
            Loop While q <= 6
            ' Values were collected in the same order as the columns were added, so the array fits
            ' the new row position by position.
            Dim values() As Object = ArrayFunctions.list2array(tValues)
            tNewDataSet.Tables("General").Rows.Add(values)
            ' Read again with headers for the remaining sheets. General is skipped because the
            ' flattened version built above replaces it.
            tDataSet = ExcelToDataSet(tFilebase & "_Data.xls")
            For Each table As DataTable In tDataSet.Tables
                If table.TableName = "General" Then Continue For
                ' A DataTable can belong to only one DataSet, so each sheet is copied before it is
                ' added to the new set.
                Dim tNewTable = table.Copy()
                tNewDataSet.Tables.Add(tNewTable)
            Next
            tDataSet = tNewDataSet
            If createXLSX Then GenerateExcelFile(tDataSet, tFilebase & "_Data.xlsx")
            ' Everything from a legacy file arrives untyped, so getData is told to rebuild typed
            ' columns.
            remapData = True
        ElseIf File.Exists(tFilebase & "_Data.xlsx") Then
            tDataSet = ExcelToDataSet(tFilebase & "_Data.xlsx")
            remapData = False
        Else
            MsgBox("File does not exist.")
            Return
        End If
        ' The sort column passed for each sheet also decides where reading stops: getData ends at
        ' the first row whose sort cell is blank.
        tGeneral = getData(tDataSet, "General", "", remapData)
        tCoring = getData(tDataSet, "Coring", "Chainage", remapData)
        tModel = getData(tDataSet, "Model", "ModelStart", remapData)
        tConstruction = getData(tDataSet, "Construction", "sectionStart", remapData)
    End Sub
    ''' <summary>
    ''' Reads the Detail workbook, preferring the legacy .xls, which is always remapped to typed
    ''' columns. Raw and FTH are optional sheets, and their ByRef outputs keep the caller's value
    ''' when a sheet is absent.
    ''' </summary>
    Public Shared Sub loadExcelDetails(tFilebase As String, Optional ByRef tDetail As DataTable = Nothing, Optional ByRef tDev As DataTable = Nothing,
                                       Optional ByRef tRaw As DataTable = Nothing, Optional ByRef tFTH As DataTable = Nothing, Optional createXLSX As Boolean = False)
        Dim tDataSet As DataSet
        Dim remapData As Boolean
        If File.Exists(tFilebase & "_Detail.xls") Then
            tDataSet = ExcelToDataSet(tFilebase & "_Detail.xls")
            If createXLSX Then GenerateExcelFile(tDataSet, tFilebase & "_Detail.xlsx")
            remapData = True
        ElseIf File.Exists(tFilebase & "_Detail.xlsx") Then
            tDataSet = ExcelToDataSet(tFilebase & "_Detail.xlsx")
            remapData = False
        Else
            MsgBox("File does not exist.")
            Return
        End If

        tDetail = getData(tDataSet, "Detail", "location", remapData)
        tDev = getData(tDataSet, "Dev", "chainage", remapData)

        If tDataSet.Tables.Contains("Raw") Then
            tRaw = getData(tDataSet, "Raw", "drop_id", remapData)
        End If

        If tDataSet.Tables.Contains("FTH") Then
            tFTH = getData(tDataSet, "FTH", "fth_id", remapData)
        End If

    End Sub
    ''' <summary>
    ''' Fills every shared table from the three workbooks, then derives the counts from them. If a
    ''' file is missing, the matching tables keep their previous contents and the counts reflect
    ''' those.
    ''' </summary>
    Public Shared Sub loadExcelFiles(tFilebase As String)
        loadExcelHeader(tFilebase, dataHeader, createXLSX:=False)
        loadExcelData(tFilebase, dataGeneral, dataCoring, dataModel, dataConstruction, createXLSX:=False)
        loadExcelDetails(tFilebase, dataDetail, dataDev, dataRaw, dataFTH, createXLSX:=False)

        numPoints = dataDetail.Rows.Count
        ' numDrops is never less than numPoints: it is the larger of the detail and raw row
        ' counts, or numPoints when there is no raw table.
        numDrops = If(IsNothing(dataRaw), numPoints, Math.Max(numPoints, dataRaw.Rows.Count))
        numFTH = If(IsNothing(dataFTH), 0, dataFTH.Rows.Count)
        numCoring = dataCoring.Rows.Count
        numSects = dataModel.Rows.Count
        numConstruct = dataConstruction.Rows.Count
    End Sub
    ''' <summary>
    ''' The default suffix ".xls" writes through NPOI; passing ".xlsx" selects EPPlus. An empty base
    ''' path falls back to inFileBase. Tables are copied because a DataTable can belong to only one
    ''' DataSet. The Data file's General sheet is folded back into name/value pairs, so the file can
    ''' be read again by loadExcelData.
    ''' </summary>
    Public Shared Sub saveExcelFiles(Optional tFilebase As String = "", Optional filesuffix As String = ".xls",
                                     Optional updateDetails As Boolean = True, Optional updateData As Boolean = True,
                                     Optional updateHeader As Boolean = True)
        Dim tDataSet As DataSet

        If tFilebase = "" Then tFilebase = inFileBase

        If updateHeader Then
            tDataSet = New DataSet
            tDataSet.Tables.Add(dataHeader.Copy)
            GenerateExcelFile(tDataSet, tFilebase & "_Header" & filesuffix)
            tDataSet.Dispose()
        End If

        If updateDetails Then
            tDataSet = New DataSet
            tDataSet.Tables.Add(dataDetail.Copy)
            tDataSet.Tables.Add(dataDev.Copy)
            If Not IsNothing(dataRaw) Then tDataSet.Tables.Add(dataRaw.Copy)
            If Not IsNothing(dataFTH) Then tDataSet.Tables.Add(dataFTH.Copy)
            GenerateExcelFile(tDataSet, tFilebase & "_Detail" & filesuffix)
            tDataSet.Dispose()
        End If

        If updateData Then
            tDataSet = New DataSet
            ' formatGeneralTable reads only dataGeneral row 0, so dataGeneral must hold at least
            ' one row when updateData is True.
            tDataSet.Tables.Add(formatGeneralTable(dataGeneral.Rows(0)))
            tDataSet.Tables.Add(dataCoring.Copy)
            tDataSet.Tables.Add(dataModel.Copy)
            tDataSet.Tables.Add(dataConstruction.Copy)
            GenerateExcelFile(tDataSet, tFilebase & "_Data" & filesuffix)
            tDataSet.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Reverses the flattening done when a legacy Data file is loaded. It returns eight columns: a
    ''' heading and a value column for each of the four schema groups. The value columns are named
    ''' with one to four spaces so their names stay distinct. Row i holds the i-th variable name of
    ''' each group and that variable's value from tDataRow. tDataRow's columns must therefore be in
    ''' General schema order, as getData builds them.
    ''' </summary>
    Public Shared Function formatGeneralTable(tDataRow As DataRow) As DataTable
        Dim tDataVals As Integer(,)
        Dim tDataTable As DataTable = New DataTable()

        tDataTable.TableName = "General"
        tDataTable.Columns.Add("Road Information")
        tDataTable.Columns.Add(" ")
        tDataTable.Columns.Add("FWD Information")
        tDataTable.Columns.Add("  ")
        tDataTable.Columns.Add("WinPAVE Information")
        tDataTable.Columns.Add("   ")
        tDataTable.Columns.Add("Analysis Process")
        tDataTable.Columns.Add("    ")

        ReDim tDataVals(3, 1)
        Dim tMaxRecs = 0
        Dim i = 0
        Dim q = 0
        Dim knt = 0
        ' Same group scan as in loadExcelData: tDataVals(g, 0) is the group size minus one and
        ' tDataVals(g, 1) the group's first schema row.
        For i = 1 To dataCols.Tables("General").Rows.Count - 1
            If dataCols.Tables("General").Rows(i - 1)("group") = dataCols.Tables("General").Rows(i)("group") Then
                knt += 1
            Else
                If q = 0 Then
                    tDataVals(q, 0) = knt
                    tDataVals(q, 1) = 0
                Else
                    tDataVals(q, 0) = knt
                    tDataVals(q, 1) = i - tDataVals(q, 0) - 1
                End If
                q += 1
                knt = 0
                tMaxRecs = Math.Max(tDataVals(q - 1, 0), tMaxRecs)
            End If
        Next
        tDataVals(q, 0) = knt
        tDataVals(q, 1) = i - tDataVals(q, 0) - 1
        ' tMaxRecs ends as the largest group size minus one, so rows 0 to tMaxRecs cover the
        ' longest group. Example: groups of 3 and 5 variables give 2 and 4, so five rows are
        ' written.
        tMaxRecs = Math.Max(tDataVals(q, 0), tMaxRecs)

        For i = 0 To tMaxRecs
            Dim newRow = tDataTable.NewRow
            ' A group shorter than the longest leaves its pair of cells empty in the later rows.
            ' With groups of 3 and 5, the first pair is filled in rows 0 to 2 only.
            If i <= tDataVals(0, 0) Then
                newRow(0) = dataCols.Tables("General").Rows(i + tDataVals(0, 1))("varname")
                newRow(1) = tDataRow(i + tDataVals(0, 1))
            End If
            If i <= tDataVals(1, 0) Then
                newRow(2) = dataCols.Tables("General").Rows(i + tDataVals(1, 1))("varname")
                newRow(3) = tDataRow(i + tDataVals(1, 1))
            End If
            If i <= tDataVals(2, 0) Then
                newRow(4) = dataCols.Tables("General").Rows(i + tDataVals(2, 1))("varname")
                newRow(5) = tDataRow(i + tDataVals(2, 1))
            End If
            If i <= tDataVals(3, 0) Then
                newRow(6) = dataCols.Tables("General").Rows(i + tDataVals(3, 1))("varname")
                newRow(7) = tDataRow(i + tDataVals(3, 1))
            End If
            tDataTable.Rows.Add(newRow)
        Next

        Return tDataTable
    End Function

    ''' <summary>
    ''' Searches dataCols by varname first, then by Title, and for Detail falls back to Dev. Dev
    ''' rows are returned offset by 300 so that one integer covers both tables; getVarParam and
    ''' checkVar remove the offset. Example: a match in Dev row 4 returns 304. No match returns 0,
    ''' the same value as Detail row 0.
    ''' </summary>
    Public Shared Function LUV_id(ByVal tVariable As String, Optional tTable As String = "Detail") As Integer
        'Return the common index used by WinPAVE from the variable name. 

        Dim result = Enumerable.Range(0, dataCols.Tables(tTable).Rows.Count).Where(Function(i) dataCols.Tables(tTable).Rows(i)("varname") = tVariable).ToList
        If result.Count = 0 Then
            ' Any exception during the Title search, such as a table without a Title column, is
            ' swallowed and leaves the result empty.
            Try
                result = Enumerable.Range(0, dataCols.Tables(tTable).Rows.Count).Where(Function(i) dataCols.Tables(tTable).Rows(i)("Title") = tVariable).ToList
            Catch
            End Try
            If result.Count = 0 Then
                If tTable = "Detail" Then
                    Return LUV_id(tVariable, "Dev")
                Else
                    Return 0
                End If
            Else
                Return result(0) + If(tTable = "Dev", 300, 0)
            End If
        Else
            Return result(0) + If(tTable = "Dev", 300, 0)
        End If
    End Function
    ''' <summary>
    ''' Returns the schema varname for a name or title. Unknown input comes back unchanged, and so
    ''' does anything that resolves to index 0, because only indexes above 0 are treated as found.
    ''' </summary>
    Public Shared Function LUV_varname(tVariable As String, Optional tTable As String = "Detail") As String

        Dim i = LUV_id(tVariable, tTable)
        If i > 0 Then
            Return getVarParam(i, "varname")
        Else
            Return tVariable
        End If
    End Function
    ''' <summary>
    ''' Same lookup as LUV_varname but returns the Title. Index 0 is again treated as not found.
    ''' </summary>
    Public Shared Function LUV_title(tVariable As String, Optional tTable As String = "Detail") As String

        Dim i = LUV_id(tVariable, tTable)
        If i > 0 Then Return getVarParam(i, "Title")
        Return tVariable
    End Function

    ''' <summary>
    '''  Returns specific parameters from dataCols - located in Variables.xlsm
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getVarParam(tParam As Integer, tName As String) As Object
        Dim newValue As String
        Dim tVal As Object

        ' Follows LUV_id's encoding: indexes below 300 address Detail rows, and 300 or more
        ' address Dev row index - 300. Example: 304 reads Dev row 4.
        If tParam < 300 Then
            tVal = dataCols.Tables("Detail").Rows(tParam)(tName)
        Else
            tVal = dataCols.Tables("Dev").Rows(tParam - 300)(tName)
        End If

        ' A DBNull cell in the schema makes the user type a value through InputBox. The reply is
        ' written into dataCols and read back as the result, so the schema is changed in memory.
        If IsDBNull(tVal) Then
            newValue = InputBox("Enter new value for " & If(tParam < 300, dataCols.Tables("Detail").Rows(tParam), dataCols.Tables("Dev").Rows(tParam - 300))("title") & " - " & tName & ":", "Missing Variables.xlsm Content")
            If tParam < 300 Then
                dataCols.Tables("Detail").Rows(tParam)(tName) = newValue
                tVal = dataCols.Tables("Detail").Rows(tParam)(tName)
            Else
                dataCols.Tables("Dev").Rows(tParam - 300)(tName) = newValue
                tVal = dataCols.Tables("Dev").Rows(tParam - 300)(tName)
            End If
        End If

        Return tVal
    End Function

    ''' <summary>
    '''  Checks the integrity of a variable in the winPAVE processor.
    ''' </summary>
    ''' <param name="tVariableName">The variable name</param>
    ''' <param name="tParam">The record (if known)</param>
    ''' <returns>As boolean, True if correct record found matching the variable Name (exact or title). False if not</returns>
    ''' <remarks>tVariablename returned as winPAVE variable name, if not already.</remarks>
    Public Shared Function checkVar(ByRef tVariableName As String, ByRef tParam As Long) As Boolean
        ' -1 means the record is unknown and is the only case that returns False. A name equal to
        ' the record's varname, or to its Title, is accepted; in the Title case the name is
        ' replaced by the varname. Any other name is looked up again. When found, tParam is
        ' redirected to that index, which from the Detail branch may be a Dev index of 300 or
        ' more. When not found, the name is overwritten with the record's own varname. Every
        ' branch except -1 returns True.
        If tParam = -1 Then
            Return False
        Else
            If getVarParam(tParam, "varname") = tVariableName Then
                Return True
            ElseIf getVarParam(tParam, "Title") = tVariableName Then
                tVariableName = getVarParam(tParam, "varname")
                Return True
            Else
                If tParam < 300 Then
                    Dim newVarID = LUV_id(tVariableName, "Detail")
                    If newVarID > 0 Then
                        tParam = newVarID
                    Else
                        tVariableName = dataCols.Tables("Detail").Rows(tParam)("varname")
                    End If
                    Return True
                Else
                    Dim newVarID = LUV_id(tVariableName, "Dev")
                    If newVarID > 0 Then
                        tParam = newVarID
                    Else
                        tVariableName = dataCols.Tables("Dev").Rows(tParam - 300)("varname")
                    End If
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Conforms one sheet to the schema table of the same name. Sheet columns named by an old alias
    ''' are renamed to the current varname first. If every column is known, the column count matches
    ''' the schema and updateFiles is False, the sheet table is returned untouched and untyped.
    ''' Otherwise a new table is built with a typed, non-null column for each schema row, in schema
    ''' order, and values are converted into it. Sheet columns absent from the schema are dropped.
    ''' </summary>
    Public Shared Function getData(tDataSet As DataSet, tableName As String, Optional sortColumn As String = "", Optional updateFiles As Boolean = False) As DataTable
        Dim tBaseTable As DataTable
        Dim tSheetTable As DataTable
        Dim tResultTable As DataTable
        Dim tDataColumn As DataColumn

        tBaseTable = dataCols.Tables(tableName)
        tSheetTable = tDataSet.Tables(tableName)

        'Rename data if necessary.
        For i = 0 To If(IsNothing(tSheetTable), 0, Math.Min(tSheetTable.Columns.Count, tBaseTable.Rows.Count)) - 1
            Dim comp As Boolean = False
            Dim oldnames As String()
            Dim oldname As String

            If tBaseTable.Rows(i)("varname") = tSheetTable.Columns(i).ColumnName Then
                comp = True
            Else
                For j = 0 To tBaseTable.Rows.Count - 1
                    If tBaseTable.Rows(j)("varname") = tSheetTable.Columns(i).ColumnName Then
                        comp = True
                        Exit For
                    Else
                        ' oldname holds a comma-separated list of earlier names, and each entry is
                        ' trimmed before the comparison. Example: an oldname of "a, b" renames a
                        ' sheet column "b" to that row's varname.
                        If Not IsDBNull(tBaseTable.Rows(j)("oldname")) Then
                            If Not String.IsNullOrEmpty(tBaseTable.Rows(j)("oldname")) Then
                                oldnames = Split(tBaseTable.Rows(j)("oldname"), ",")
                                If oldnames IsNot Nothing Then
                                    Dim k As Integer
                                    k = 0
                                    Do Until k = oldnames.Length
                                        oldname = oldnames(k)
                                        If Trim(oldname) = tSheetTable.Columns(i).ColumnName Then
                                            Debug.Print(tSheetTable.Columns(i).ColumnName & " renamed to " & tBaseTable.Rows(j)("varname"))
                                            tSheetTable.Columns(i).ColumnName = tBaseTable.Rows(j)("varname")
                                            comp = True
                                            Exit Do
                                        End If
                                        k += 1
                                    Loop
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' An unrecognised column forces a rebuild, and the rebuilt table simply has no column
            ' for it.
            If Not comp Then
                Debug.Print("Could not locate field " & tSheetTable.Columns(i).ColumnName)
                updateFiles = True
            End If

        Next

        ' A missing sheet, or a column count different from the schema row count (for instance
        ' after the schema gained a variable), also forces a rebuild.
        If Not updateFiles Then
            If IsNothing(tSheetTable) Then
                updateFiles = True
            ElseIf tBaseTable.Rows.Count <> tSheetTable.Columns.Count Then
                updateFiles = True
            End If
        End If

        If Not updateFiles Then Return tSheetTable
        'Otherwise, recreate the data table. 

        'Initialise empty table values. 
        tResultTable = New DataTable
        tResultTable.TableName = tableName
        ' Each schema Type maps to a column type with a default: "" for String, 0 for the numeric
        ' types, New Date (the earliest DateTime) for Date, and False for Boolean. An unrecognised
        ' Type raises a message and leaves the column with DataColumn's default type and no
        ' default value.
        For i = 0 To tBaseTable.Rows.Count - 1
            tDataColumn = New DataColumn
            ' Non-null columns with defaults mean that a schema variable missing from the sheet
            ' still gets a value in every row.
            tDataColumn.AllowDBNull = False
            tDataColumn.ColumnName = tBaseTable.Rows(i)("varname")
            Select Case tBaseTable.Rows(i)("Type")
                Case "String"
                    tDataColumn.DataType = GetType(String)
                    tDataColumn.DefaultValue = ""
                Case "Integer"
                    tDataColumn.DataType = GetType(Integer)
                    tDataColumn.DefaultValue = 0
                Case "Double"
                    tDataColumn.DataType = GetType(Double)
                    tDataColumn.DefaultValue = 0
                Case "Decimal"
                    tDataColumn.DataType = GetType(Decimal)
                    tDataColumn.DefaultValue = 0
                Case "Date"
                    tDataColumn.DataType = GetType(DateTime)
                    tDataColumn.DefaultValue = New Date
                Case "Boolean"
                    tDataColumn.DataType = GetType(Boolean)
                    tDataColumn.DefaultValue = False
                Case Else
                    MsgBox("Invalid Type Conversion detected: " & tBaseTable.Rows(i)("Type"))
            End Select
            tResultTable.Columns.Add(tDataColumn)
        Next

        ' With no sheet, or a sheet with no rows, the caller gets the empty typed table so later
        ' column lookups still work.
        If IsNothing(tSheetTable) Then
            'Return initialised table only. 
            Return tResultTable
        ElseIf tSheetTable.Rows.Count = 0 Then
            'Return initialised table only. 
            Return tResultTable
        End If

        Dim tempStack = New System.Collections.Concurrent.ConcurrentStack(Of DataRow)

        For Each row As DataRow In tSheetTable.Rows
            'Now insert the data, brute force! 
            Dim newRow = tResultTable.NewRow
            Dim endRead As Boolean = False

            For Each tDataColumn In tSheetTable.Columns
                ' When sortColumn is set, the first row whose sort cell is blank ends the read:
                ' that row and every later one are discarded. This stops trailing blank rows in a
                ' worksheet from turning into default-filled records. Example: Coring rows 0 to 6
                ' with a blank Chainage in row 7 keep only rows 0 to 6.
                Dim initialEndRead As Boolean = (sortColumn <> "" AndAlso tDataColumn.ColumnName = sortColumn)
                If tResultTable.Columns.Contains(tDataColumn.ColumnName) Then
                    Dim oldtype As String = tResultTable.Columns(tResultTable.Columns.IndexOf(tDataColumn.ColumnName)).DataType.Name
                    Dim stringValue As String = TypeFunctions.convert2String(row(tDataColumn.ColumnName), "")
                    If initialEndRead AndAlso stringValue = "" Then
                        'This column is empty and sorted so assume it has moved on.
                        endRead = True
                        Exit For
                    ElseIf oldtype = "String" Then
                        'Nothing needs to change here. 
                        newRow(tDataColumn.ColumnName) = TypeFunctions.convert2String(row(tDataColumn.ColumnName), "")
                    ElseIf oldtype = "Integer" OrElse oldtype = "Int32" Then
                        newRow(tDataColumn.ColumnName) = CInt(TypeFunctions.convert2StringValue(row(tDataColumn.ColumnName), ""))
                    ElseIf oldtype = "Double" Then
                        newRow(tDataColumn.ColumnName) = CDbl(TypeFunctions.convert2StringValue(row(tDataColumn.ColumnName), ""))
                    ElseIf oldtype = "Decimal" Then
                        newRow(tDataColumn.ColumnName) = CDec(TypeFunctions.convert2StringValue(row(tDataColumn.ColumnName), ""))
                    ElseIf oldtype = "Date" OrElse oldtype = "DateTime" Then
                        newRow(tDataColumn.ColumnName) = TypeFunctions.convert2Date(row(tDataColumn.ColumnName))
                    ElseIf oldtype = "Boolean" Then
                        newRow(tDataColumn.ColumnName) = TypeFunctions.convert2Bool(row(tDataColumn.ColumnName))
                    Else
                        MsgBox("Invalid Type Conversion detected: " & oldtype)
                    End If
                End If
            Next
            If endRead Then
                Exit For
            Else
                tempStack.Push(newRow)
            End If
        Next
        ' When the very first row already ends the read, the result is Nothing rather than an
        ' empty table, and callers must allow for that.
        If tempStack.Count = 0 Then Return Nothing

        ' CopyToDataTable builds a fresh table from the detached rows with the same typed columns,
        ' but not the name, which is restored here.
        tResultTable = tempStack.CopyToDataTable
        tResultTable.TableName = tableName

        ' Ordering uses the typed value, so a Double chainage column sorts numerically: 95, 100,
        ' 1000 rather than 100, 1000, 95.
        If sortColumn <> "" Then
            Dim returnTable As DataTable = tResultTable.AsEnumerable.OrderBy(Function(t) t(sortColumn)).
                    Select(Function(t) t).CopyToDataTable
            returnTable.TableName = tableName
            Return returnTable
        Else
            tResultTable.TableName = tableName
            Return tResultTable
        End If

    End Function
    ''' <summary>
    ''' Keeps a cache in schedule.txt, two directories above tFilebase, with one line per survey
    ''' folder in the form folder|title|status. The cached line is used unless forceRefresh is set
    ''' or the _Detail.xls file is newer than schedule.txt. Otherwise the title is rebuilt from
    ''' General as "Road Name (dd/MM/yyyy)", and the sorted list is written back.
    ''' </summary>
    Public Shared Function getGraphTitle(ByRef tFilebase As String, Optional ByRef tStatus As Integer = 0, Optional forceRefresh As Boolean = False) As String

        Dim iFilename As String = DirSearch.backNDirs(tFilebase, 2) & "schedule.txt"
        Dim newTitles As List(Of String) = New List(Of String)
        Dim tTitle As String = ""

        ' CompareTo returns 1 when the Detail file was written later. A missing file reports the
        ' earliest possible file time, so an absent schedule.txt counts as older than any existing
        ' Detail file.
        Dim getNewTitles = (forceRefresh OrElse (File.GetLastWriteTime(tFilebase & "_Detail.xls").CompareTo(File.GetLastWriteTime(iFilename)) = 1))

        If File.Exists(iFilename) Then
            Dim lines As String() = File.ReadAllLines(DirSearch.backNDirs(tFilebase, 2) & "schedule.txt")
            newTitles = lines.ToList
            newTitles.Sort()

            For Each newTitle As String In newTitles
                ' The key is the last directory of tFilebase. Exit For follows straight after the
                ' Remove, so the For Each never continues over the changed list.
                If Split(newTitle, "|")(0) = DirSearch.lastNDirs(tFilebase, 1) Then
                    If getNewTitles Then
                        newTitles.Remove(newTitle)
                    Else
                        tTitle = Split(newTitle, "|")(1)
                        tStatus = Split(newTitle, "|")(2)
                    End If
                    Exit For
                End If
            Next
        End If

        If tTitle = "" Then
            'Obtain information from detail file and update title list.
            Dim tDataTable As New DataTable
            ' Only General is loaded; the Coring, Model and Construction outputs are passed
            ' Nothing and discarded.
            loadExcelData(tFilebase, tDataTable, Nothing, Nothing, Nothing)
            ' The status is capped at 3 in the returned value and in the cached line, but the
            ' capped Stage is not saved back to the Data file.
            tStatus = CInt(tDataTable.Rows(0)("Stage"))
            If tStatus > 3 Then
                tStatus = 3
                tDataTable.Rows(0)("Stage") = 3
            End If
            tTitle = CStr(tDataTable.Rows(0)("Road Name")) & " (" & CDate(tDataTable.Rows(0)("Date of Testing")).ToString("dd/MM/yyyy") & ")"
            newTitles.Add(DirSearch.lastNDirs(tFilebase, 1) & "|" & tTitle & "|" & tStatus)
            newTitles.Sort()
            Dim lines As String() = newTitles.ToArray()
            File.WriteAllLines(DirSearch.backNDirs(tFilebase, 2) & "schedule.txt", lines)
        End If

        Return tTitle
    End Function
    ''' <summary>
    ''' Returns the requested percentile of column tVariable over rows tStart to tEnd, which default
    ''' to the whole of dataDetail. If the first row holds a date, every value is turned into a
    ''' decimal year with date2Year. The sorted values go to MathFunctions.percentile, or to
    ''' percentile2 when conservativePercentile is set. tIndex receives the row whose value is
    ''' nearest the result, the earliest on ties.
    ''' </summary>
    Public Shared Function calcPercentile(ByRef tVariable As Integer, ByRef tPercentile As Double, Optional ByRef tStart As Integer = -1,
                                          Optional ByRef tEnd As Integer = -1, Optional ByRef tIndex As Integer = 0,
                                          Optional ByRef tDataTable As DataTable = Nothing, Optional ByRef conservativePercentile As Boolean = False) As Double
        Dim i As Integer
        Dim tArray() As Double
        Dim xDiff As Double

        ' These parameters are ByRef, so the defaults chosen here are written back into any
        ' variables the caller passed.
        If tStart = -1 Then tStart = 0
        If tEnd = -1 Then tEnd = numPoints - 1
        If IsNothing(tDataTable) Then tDataTable = dataDetail
        ' An empty or reversed range returns 0 and leaves tIndex unchanged.
        If tStart > tEnd Then Return 0

        ReDim tArray(tEnd - tStart)
        ' Only the first row of the range decides between date handling and plain numbers, so a
        ' column must not mix the two.
        If IsDate(tDataTable.Rows(tStart)(tVariable)) Then
            For i = tStart To tEnd
                tArray(i - tStart) = TypeFunctions.date2Year(tDataTable.Rows(i)(tVariable), False)
            Next

            ArrayFunctions.arraySort1D(tArray, 0, tArray.Length, False)
            If conservativePercentile Then
                calcPercentile = MathFunctions.percentile2(tArray, tPercentile)
            Else
                calcPercentile = MathFunctions.percentile(tArray, tPercentile, -1, -1)
            End If

            ' xDiff starts huge so the first row is always taken. The scan stops early on an exact
            ' match; e.g. values 3, 5, 7 with a result of 5.2 give the index of the 5.
            xDiff = 9.99E+99
            tIndex = 0
            For i = tStart To tEnd
                If Math.Abs(TypeFunctions.date2Year(tDataTable.Rows(i)(tVariable), False) - calcPercentile) < xDiff Then
                    xDiff = Math.Abs(TypeFunctions.date2Year(tDataTable.Rows(i)(tVariable), False) - calcPercentile)
                    tIndex = i
                    If xDiff = 0 Then Exit For
                End If
            Next
        Else
            For i = tStart To tEnd
                tArray(i - tStart) = (tDataTable.Rows(i)(tVariable))
            Next

            ArrayFunctions.arraySort1D(tArray, 0, tArray.Length, False)
            If conservativePercentile Then
                calcPercentile = MathFunctions.percentile2(tArray, tPercentile)
            Else
                calcPercentile = MathFunctions.percentile(tArray, tPercentile, -1, -1)
            End If

            xDiff = 9.99E+99
            tIndex = 0
            For i = tStart To tEnd
                If Math.Abs(tDataTable.Rows(i)(tVariable) - calcPercentile) < xDiff Then
                    xDiff = Math.Abs(tDataTable.Rows(i)(tVariable) - calcPercentile)
                    tIndex = i
                    If xDiff = 0 Then Exit For
                End If
            Next
        End If

        Return calcPercentile
    End Function

    ''' <summary>
    ''' Normalises each coring row's surface, four layer and subgrade codes by converting the code
    ''' to a description with invGetType and back with getMaterialType. Aliases collapse to one
    ''' code: surface "A" becomes "AC", layer "M" becomes "UB" and layer "S" becomes "CB". An
    ''' unknown code becomes "".
    ''' </summary>
    Public Shared Sub fixCoring()
        If numCoring = 0 Then Return

        For loopControl = 1 To numCoring
            dataCoring.Rows(loopControl - 1)("SurfType") = getMaterialType(invGetType(CStr(dataCoring.Rows(loopControl - 1)("SurfType")), True))
            dataCoring.Rows(loopControl - 1)("L1Type") = getMaterialType(invGetType(CStr(dataCoring.Rows(loopControl - 1)("L1Type"))))
            dataCoring.Rows(loopControl - 1)("L2Type") = getMaterialType(invGetType(CStr(dataCoring.Rows(loopControl - 1)("L2Type"))))
            dataCoring.Rows(loopControl - 1)("L3Type") = getMaterialType(invGetType(CStr(dataCoring.Rows(loopControl - 1)("L3Type"))))
            dataCoring.Rows(loopControl - 1)("L4Type") = getMaterialType(invGetType(CStr(dataCoring.Rows(loopControl - 1)("L4Type"))))

            dataCoring.Rows(loopControl - 1)("SGType") = getMaterialType(invGetType(CStr(dataCoring.Rows(loopControl - 1)("SGType")), , True))
        Next


    End Sub
    ''' <summary>
    ''' Repairs the loaded tables in place and saves the Data file. checkModel refreshes General,
    ''' creates a default section when there are none, fills blank or zero model parameters,
    ''' normalises codes, recomputes CurrentESA, and aligns section boundaries with the tested
    ''' chainage range. checkConstruction applies the same boundary repair to construction rows.
    ''' checkDetail fills lanes, years and coordinates. dataDetail must be ordered by location.
    ''' </summary>
    Public Shared Sub checkData(Optional ByRef checkModel As Boolean = True, Optional ByRef checkConstruction As Boolean = True, Optional ByRef checkDetail As Boolean = False)
        If numPoints = 0 Then Return
        Dim i, j As Integer
        Dim x As Double
        Dim tStart, tEnd As Double
        Dim tLatitude, tLongitude, tEasting, tNorthing As Double
        Dim tStartChain, tEndChain As Double
        Dim handScanMode As Boolean
        Dim tESAPrimary As Double, tESAMax As Double, tESASource As Double
        Dim zz As Double
        Dim tempVal As Double

        ' The testing date becomes the 95th percentile of the reading dates.
        If checkModel Then
            'Update the start location
            dataGeneral.Rows(0)("Date of Testing") = TypeFunctions.year2Date(calcPercentile(Excel_LUV.detailLUV.reading_date, 0.95))
            ' The first and last detail rows give the surveyed range, which relies on Detail being
            ' sorted by location, as getData does.
            tStartChain = dataDetail.Rows(0)(Excel_LUV.detailLUV.location)
            tEndChain = dataDetail.Rows(numPoints - 1)(Excel_LUV.detailLUV.location)
            dataGeneral.Rows(0)("Start Chainage (m)") = tStartChain
            dataGeneral.Rows(0)("End Chainage (m)") = tEndChain
            ' Stage is capped at 3 and never raised.
            dataGeneral.Rows(0)("Stage") = Math.Min(CInt(dataGeneral.Rows(0)("Stage")), 3)
            If CStr(dataGeneral.Rows(0)("Region")) = "" Then dataGeneral.Rows(0)("Region") = "NZ - Auckland"

            ' A blank ELMOD Mode defaults to RadCurv; handScanMode is True only for DBFit.
            If CStr(dataGeneral.Rows(0)("ELMOD Mode")) = "" Then
                dataGeneral.Rows(0)("ELMOD Mode") = "RadCurv"
                handScanMode = False
            Else
                handScanMode = (CStr(dataGeneral.Rows(0)("ELMOD Mode")) = "DBFit")
            End If

            ' With no sections, row 0 (added when the table is empty) becomes one default chip
            ' seal section covering the whole run, and the Data file is saved at once.
            If numSects = 0 Then
                If dataModel.Rows.Count < 2 Then
                    If dataModel.Rows.Count = 0 Then dataModel.Rows.Add(dataModel.NewRow)
                    numSects = 1
                    dataModel.Rows(0)(Excel_LUV.modelLUV.ModelStart) = tStartChain
                    dataModel.Rows(0)(Excel_LUV.modelLUV.ModelEnd) = tEndChain
                    dataGeneral.Rows(0)("Model") = 1
                    Call createDefaultModel(1, "CS")
                    saveExcelFiles(updateDetails:=False, updateHeader:=False)
                End If
            End If

            ' When the region table is filled, General's Region is looked up from row 1. The loop
            ' leaves i past the upper bound if the region is not found, which triggers the
            ' warning. A found region with 1 in column 3 sets the Volcanic Subgrade Factor to 1.
            If Not IsNothing(WMAPT) Then

                If CStr(WMAPT(1, 1)) <> "" Then
                    For i = 1 To WMAPT.GetUpperBound(0)
                        If CStr(WMAPT(i, 1)) = CStr(dataGeneral.Rows(0)("Region")) Then Exit For
                    Next
                    If CStr(dataGeneral.Rows(0)("Region")) = "" Or i > WMAPT.GetUpperBound(0) Then
                        MsgBox("Missing Region. This must be set correctly before continuing analysis.")
                    End If
                    If i <= WMAPT.GetUpperBound(0) AndAlso CInt(WMAPT(i, 3)) = 1 Then dataGeneral.Rows(0)("Volcanic Subgrade Factor") = 1
                End If
            End If

            ' The subgrade code follows the volcanic factor. A factor of 1 turns VO into UN, and
            ' any other factor turns every non-VO code into VO, matching the choice made in
            ' createDefaultModel.
            For i = 1 To numSects
                If CInt(dataGeneral.Rows(0)("Volcanic Subgrade Factor")) = 1 And CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SubgradeType)) = "VO" Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SubgradeType) = "UN"
                ElseIf Not CInt(dataGeneral.Rows(0)("Volcanic Subgrade Factor")) = 1 And Not CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SubgradeType)) = "VO" Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SubgradeType) = "VO"
                End If

                ' Val returns 0 for blank cells, so blank and zero shift factors both take the
                ' defaults 5 and 3.
                If Val(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AustShiftFactorThickAC)) = 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AustShiftFactorThickAC) = winPAVEConstants.shiftFactorThickAC
                End If

                If Val(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AustShiftFactorThinAC)) = 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AustShiftFactorThinAC) = winPAVEConstants.shiftFactorThinAC
                End If

                ' Damage factors outside the range above 0 up to 1 are reset, e.g. 1.2 or -0.1
                ' becomes 0.5.
                If Val(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ACDamageFactor)) <= 0 Or Val(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ACDamageFactor)) > 1 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ACDamageFactor) = 0.5
                End If

                If dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness) Is DBNull.Value Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 0
                End If

                ' Same code round trip as fixCoring, using the surface table for the surface and
                ' the subgrade table for the subgrade.
                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceType) = getMaterialType(invGetType(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceType)), True))

                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type) = getMaterialType(invGetType(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type))))
                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L2Type) = getMaterialType(invGetType(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L2Type))))

                ' A layer with thickness but no type is taken as unbound granular (UB).
                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L2Type)) = "" And CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L2Thickness)) > 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L2Type) = "UB"
                End If

                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L3Type) = getMaterialType(invGetType(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L3Type))))

                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L3Type)) = "" And CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L3Thickness)) > 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L3Type) = "UB"
                End If

                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L4Type) = getMaterialType(invGetType(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L4Type))))
                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L4Type)) = "" And CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L4Thickness)) > 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L4Type) = "UB"
                End If

                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SubgradeType) = getMaterialType(invGetType(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SubgradeType)), , True))


                ' AADT falls back in order: the section's own value, General's Observed AADT, then
                ' a value derived from CurrentESA, then 999. Example: CurrentESA 40150 with the
                ' calcAADT defaults gives 40150 / (0.5 × 365 × 0.1 × 1.1) = 2000.
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AADT)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AADT) = dataGeneral.Rows(0)("Observed AADT")

                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AADT)) = 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AADT) = calcAADT(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.CurrentESA))
                End If

                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AADT)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AADT) = 999
                ' yearAADT defaults to the year of the first detail reading date.
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.yearAADT)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.yearAADT) = TypeFunctions.date2Year(CStr(dataDetail.Rows(0)(Excel_LUV.detailLUV.reading_date)), True)
                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionYear) = TypeFunctions.date2Year(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionYear)), False)

                ' Zero IRI values get a NAASRA default, and values above 10 are treated as NAASRA
                ' counts and converted. Example: 50 → (50 + 1.27) / 26.49 = 1.94. The defaults 99
                ' and 150 give 3.79 and 5.71, the same figures createDefaultModel stores.
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionIRI)) = 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionIRI) = Math.Round(Naasra2IRI(50), 2)
                ElseIf CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionIRI)) > 10 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionIRI) = Math.Round(Naasra2IRI(CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionIRI))), 2)
                End If

                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.CurrentIRI)) = 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.CurrentIRI) = Math.Round(Naasra2IRI(99), 2)
                ElseIf CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.CurrentIRI)) > 10 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.CurrentIRI) = Math.Round(Naasra2IRI(CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.CurrentIRI))), 2)
                End If

                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.TerminalIRI)) = 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.TerminalIRI) = Math.Round(Naasra2IRI(150), 2)
                ElseIf CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.TerminalIRI)) > 10 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.TerminalIRI) = Math.Round(Naasra2IRI(CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.TerminalIRI))), 2)
                End If

                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.DirFactor)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.DirFactor) = 0.5

                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfacingYear) = TypeFunctions.date2Year(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfacingYear)), False)
                tempVal = TypeFunctions.date2Year(CStr(dataDetail.Rows(0)(Excel_LUV.detailLUV.reading_date)), True) - TypeFunctions.date2Year(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ConstructionYear)), True)
                ' Blank road types default to Rural, and the one-letter codes R and U are
                ' expanded.
                If TypeFunctions.convert2String(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadType)) = "" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadType) = "Rural"
                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadType)) = "R" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadType) = "Rural"
                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadType)) = "U" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadType) = "Urban"
                ' These defaults (3% growth, 10% heavy vehicles, 1.1 ESA per heavy vehicle,
                ' 25-year life) are the same ones calcESA falls back to.
                If TypeFunctions.convert2String(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.Growth)) = "" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.Growth) = 3
                If TypeFunctions.convert2String(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.percentHCV)) = "" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.percentHCV) = 10
                If TypeFunctions.convert2String(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ESAperHCV)) = "" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ESAperHCV) = 1.1
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ESAperHCV)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ESAperHCV) = 1.1
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.DesignLife)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.DesignLife) = 25

                ' The section AADT is grown forward from yearAADT to the first reading year when
                ' the gap is under 20 years. Example: 2000 counted 5 years earlier at 3% becomes
                ' 2000 × 1.03^5 ≈ 2318.5. A negative gap shrinks it instead.
                tESASource = dataModel.Rows(i - 1)(Excel_LUV.modelLUV.AADT)
                tESAMax = TypeFunctions.date2Year(CStr(dataDetail.Rows(0)(Excel_LUV.detailLUV.reading_date)), True) - TypeFunctions.date2Year(CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.yearAADT)), True)
                If Math.Abs(tESAMax) < 20 Then tESASource = tESASource * (1 + CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.Growth)) / 100) ^ tESAMax
                ' calcESA is called for its tESA1 output, the first-year design-lane ESA; its
                ' cumulative return value is discarded. Example: AADT 2000 at 0.5 × 365 × 10% ×
                ' 1.1 gives 40150. If the cumulative total falls below minimumTraffic, tESA1 is
                ' back-calculated from that minimum instead.
                Call calcESA(tESASource, dataModel.Rows(i - 1)(Excel_LUV.modelLUV.percentHCV), dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ESAperHCV), dataModel.Rows(i - 1)(Excel_LUV.modelLUV.Growth), dataModel.Rows(i - 1)(Excel_LUV.modelLUV.DesignLife), dataModel.Rows(i - 1)(Excel_LUV.modelLUV.DirFactor), tESAPrimary)

                dataModel.Rows(i - 1)(Excel_LUV.modelLUV.CurrentESA) = tESAPrimary

                ' For AC surfaces, thick AC (80 mm or more) is moved into layer 1. If the surface
                ' thickness is blank or zero and L1 is at least 80, L1 becomes AC. A surface of 80
                ' or more, e.g. 100 mm, becomes an AC L1 of 100 with surface thickness 0. Thinner
                ' AC is left unchanged.
                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceType)) = "AC" Then
                    If (IsNothing(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness)) Or CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness)) = 0) And CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness)) >= 80 Then
                        'AC is the primary layer. 
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type) = "AC"
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 0
                    ElseIf CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness)) >= 80 Then
                        'AC is at the surface. 
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type) = "AC"
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness) = dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness)
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 0
                    ElseIf CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness)) < 80 Or CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness)) < 80 Then
                        'Undefined AC thickness. This may cause a detail revision of the model. 
                    End If
                ElseIf CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceType)) = "OG" Then
                    ' For OGPA, the surface is limited to 40 mm and L1 is made at least 100 mm
                    ' thicker than the surface. Example: a 30 mm surface keeps its thickness with
                    ' L1 at least 130; a 60 mm surface becomes 40 with L1 at least 140. An OG
                    ' layer 1 becomes UB.
                    If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness)) <= 40 Then
                        If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type)) = "OG" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type) = "UB"
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness) = Math.Max(100 + CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness)), CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness)))
                    Else
                        If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type)) = "OG" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type) = "UB"
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 40
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness) = Math.Max(140, CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness)))
                    End If
                Else
                    ' For any other surface, an AC layer 1 becomes UB, and layer 1 is at least 100
                    ' mm thick.
                    If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type)) = "AC" Then
                        dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Type) = "UB"
                    End If
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness) = Math.Max(100, CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.L1Thickness)))
                End If

                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ACDamageFactor)) = 0 Then
                    dataModel.Rows(i - 1)(Excel_LUV.modelLUV.ACDamageFactor) = 0.5
                End If


                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadTerminal)) = "" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadTerminal) = TermDefault
                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadTerminalSurface)) = "" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RoadTerminalSurface) = TermDefault
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.TerminalRut)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.TerminalRut) = 20
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RFactor)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RFactor) = 1
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RREFactor)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.RREFactor) = 1
                If CStr(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.REFactor)) = "" Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.REFactor) = 1.5 / 100
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.FFactor)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.FFactor) = 1
                If CInt(dataModel.Rows(i - 1)(Excel_LUV.modelLUV.BCFactor)) = 0 Then dataModel.Rows(i - 1)(Excel_LUV.modelLUV.BCFactor) = 1
            Next

            ' Boundaries are rounded to five decimals before they are compared with detail
            ' locations below.
            For i = 0 To numSects - 1
                dataModel.Rows(i)(Excel_LUV.modelLUV.ModelStart) = Math.Round(dataModel.Rows(i)(Excel_LUV.modelLUV.ModelStart), 5)
                dataModel.Rows(i)(Excel_LUV.modelLUV.ModelEnd) = Math.Round(dataModel.Rows(i)(Excel_LUV.modelLUV.ModelEnd), 5)
            Next

            ' Walks the detail points from the third one onward against the start of section i -
            ' 2. A point exactly on a section start moves that start, and the previous section's
            ' end, 0.0001 later, e.g. 500 becomes 500.0001, and the point is checked again. A
            ' point beyond the start moves on to the next section with the same point. The scan
            ' stops once every section has been passed.
            If numSects > 1 Then
                i = 2

                For j = 2 To numPoints - 1
                    If Val(dataDetail.Rows(j)(Excel_LUV.detailLUV.location)) = Val(dataModel.Rows(i - 2)(Excel_LUV.modelLUV.ModelStart)) Then
                        dataModel.Rows(i - 2)(Excel_LUV.modelLUV.ModelStart) = CDbl(dataModel.Rows(i - 2)(Excel_LUV.modelLUV.ModelStart)) + 0.0001
                        dataModel.Rows(i - 3)(Excel_LUV.modelLUV.ModelEnd) = dataModel.Rows(i - 2)(Excel_LUV.modelLUV.ModelStart)
                        j = j - 1
                    ElseIf Val(dataDetail.Rows(j)(Excel_LUV.detailLUV.location)) > Val(dataModel.Rows(i - 2)(Excel_LUV.modelLUV.ModelStart)) Then
                        i = i + 1
                        If i > numSects + 1 Then Exit For
                        j = j - 1
                    End If
                Next
            End If

            ' Section rows are assumed to be in order. A row is removed if its start is not before
            ' its end, if it lies wholly outside the surveyed range, or if it starts before the
            ' previous kept end x. Kept rows are made contiguous: the first starts at the first
            ' chainage, each later one starts at x, and the last ends at the last chainage.
            ' Example: range 0–1000 with sections 10–400 and 400–900 becomes 0–400 and 400–1000.
            i = 0
            x = 0
            Do
                tStart = dataModel.Rows(i)(Excel_LUV.modelLUV.ModelStart)
                tEnd = dataModel.Rows(i)(Excel_LUV.modelLUV.ModelEnd)

                ' A single test point gives no range to check against, so the sections are kept as
                ' they are.
                If numPoints = 1 Then

                ElseIf tStart >= tEnd Or tEnd < tStartChain Or tEndChain < tStart Or tStart < x Then
                    'Remove this row completely since the start and end are invalid.
                    dataModel.Rows.RemoveAt(i)
                    numSects = numSects - 1
                    ' After a removal the index is stepped back so the row that moved into this
                    ' position is checked next.
                    i = i - 1
                Else
                    If tStartChain <> tStart And i = 0 Then dataModel.Rows(i)(Excel_LUV.modelLUV.ModelStart) = tStartChain
                    If tStart <> x And i > 0 Then dataModel.Rows(i)(Excel_LUV.modelLUV.ModelStart) = x
                    If tEnd <> tEndChain And i = numSects - 1 Then dataModel.Rows(i)(Excel_LUV.modelLUV.ModelEnd) = tEndChain
                    x = tEnd
                End If

                i = i + 1
                If i > numSects - 1 Then Exit Do
            Loop
            dataGeneral.Rows(0)("Model") = numSects
        End If

        If checkConstruction Then
            ' With no construction rows the method returns here, so the save and the re-check at
            ' the end are skipped.
            If numConstruct = 0 Then
                Return
            Else
                i = 0
                x = 0
                Do
                    tStart = dataConstruction.Rows(i)(Excel_LUV.constLUV.sectionStart)
                    tEnd = dataConstruction.Rows(i)(Excel_LUV.constLUV.sectionEnd)

                    If tStart >= tEnd Or tEnd < tStartChain Or tEndChain < tStart Or tStart < x Then
                        'Remove this row completely since the start and end are invalid.
                        dataConstruction.Rows.RemoveAt(i)
                        numConstruct = numConstruct - 1
                        i = i - 1
                    Else
                        If tStartChain <> tStart And i = 0 Then dataConstruction.Rows(i)(Excel_LUV.constLUV.sectionStart) = tStartChain
                        If tStart <> x And i > 0 Then dataConstruction.Rows(i)(Excel_LUV.constLUV.sectionStart) = x
                        If tEnd <> tEndChain And i = numConstruct - 1 Then dataConstruction.Rows(i)(Excel_LUV.constLUV.sectionEnd) = tEndChain


                        x = tEnd

                        ' A blank lock flag becomes False so the Boolean column always holds a
                        ' value.
                        If CStr(dataConstruction.Rows(i)(Excel_LUV.constLUV.sectionLock)) = "" Then dataConstruction.Rows(i)(Excel_LUV.constLUV.sectionLock) = False
                    End If

                    i = i + 1
                    If i > numConstruct - 1 Then Exit Do
                Loop
                dataGeneral.Rows(0)("Construction") = numConstruct
            End If
        End If

        If checkDetail Then
            'Check all of the field data and confirm that it is okay.
            'Also check on the location - make sure it isn't in lat/long instead of NZMG.

            MsgBox("This subroutine needs to be updated.")

            ' Zero lane counts become 1, and blank rutting, roughness and rating years default to
            ' the reading year.
            For i = 0 To numPoints - 1
                If CInt(dataDetail.Rows(i)(Excel_LUV.detailLUV.num_lanes)) = 0 Then dataDetail.Rows(i)(Excel_LUV.detailLUV.num_lanes) = 1

                'Initialise the year data. 
                zz = Year(CDate(dataDetail.Rows(i)(Excel_LUV.detailLUV.reading_date)))
                If CStr(dataDetail.Rows(i)(Excel_LUV.detailLUV.yearRutting)) = "" Then dataDetail.Rows(i)(Excel_LUV.detailLUV.yearRutting) = zz
                If CStr(dataDetail.Rows(i)(Excel_LUV.detailLUV.yearRoughness)) = "" Then dataDetail.Rows(i)(Excel_LUV.detailLUV.yearRoughness) = zz
                If CStr(dataDetail.Rows(i)(Excel_LUV.detailLUV.yearRating)) = "" Then dataDetail.Rows(i)(Excel_LUV.detailLUV.yearRating) = zz

                tLongitude = dataDetail.Rows(i)(Excel_LUV.detailLUV.longitude)
                tLatitude = dataDetail.Rows(i)(Excel_LUV.detailLUV.latitude)
                tEasting = dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_east)
                tNorthing = dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_north)

                ' Coordinates inside the NZMG ranges are kept. Values small enough to be longitude
                ' and latitude are moved into those columns when they are missing there, and the
                ' NZMG cells are cleared. Anything else clears the NZMG cells.
                If IsNothing(tEasting) Or IsNothing(tNorthing) Then

                ElseIf tEasting > 2000000 And tEasting < 3000000 And tNorthing > 5300000 And tNorthing < 6800000 Then
                    'This field has correct information. 
                    'No changes.
                ElseIf tEasting > -180 And tEasting < 180 And tNorthing > -90 And tNorthing < 90 And (IsNothing(tLongitude) Or IsNothing(tLatitude)) Then
                    dataDetail.Rows(i)(Excel_LUV.detailLUV.longitude) = tEasting
                    dataDetail.Rows(i)(Excel_LUV.detailLUV.latitude) = tNorthing
                    dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_east) = ""
                    dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_north) = ""
                Else
                    dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_east) = ""
                    dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_north) = ""
                End If

                ' Rows left without NZMG values are filled again. Longitude and latitude inside
                ' the New Zealand bounds are converted from WGS84 through GPSFunctions, other
                ' non-zero values are copied across as plain x-y, and (0, 0) is left blank.
                If CStr(dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_east)) = "" And CStr(dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_north)) = "" Then
                    If tLongitude = 0 And tLatitude = 0 Then
                    ElseIf tLongitude > 165 And tLongitude < 180 And tLatitude > -48 And tLatitude < -34 Then
                        Call GPSFunctions.WGS84toNZMG(tLongitude, tLatitude, tEasting, tNorthing)
                        dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_east) = tEasting
                        dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_north) = tNorthing
                    Else
                        'Hope they're x-y.
                        dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_east) = tLongitude
                        dataDetail.Rows(i)(Excel_LUV.detailLUV.nzmg_north) = tLatitude
                    End If
                End If
            Next
        End If

        ' Only the Data file is written, covering General, Coring, Model and Construction.
        saveExcelFiles(updateDetails:=False, updateHeader:=False)

        ' If sections or construction rows are still missing, the model and construction checks
        ' run once more.
        If numSects = 0 Or numConstruct = 0 Then checkData(True, True)
    End Sub

    ''' <summary>
    '''  Create a default construction with the appropriate surface. 
    ''' </summary>
    ''' <param name="tSect"></param>
    ''' <param name="surfaceOption"></param>
    ''' <remarks></remarks>
    Public Shared Sub createDefaultModel(ByRef tSect As Integer, ByRef surfaceOption As String)

        ' Fills one section row, numbered from 1, with a complete default pavement. ACUB gives 40
        ' AC over 140 UB, AC gives 100 AC as layer 1, and OG gives 40 OG over 150 UB. Any other
        ' option becomes a 12 mm chip seal over 125 UB. Below that come two 100 mm UB layers and
        ' no fourth layer, and the subgrade follows the volcanic factor. The surfacing and
        ' construction years are set 8 and 20 years before the first reading year.
        If surfaceOption = "ACUB" Then
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceType) = "AC"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 40
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Type) = "UB"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Thickness) = 140
        ElseIf surfaceOption = "AC" Then
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceType) = "AC"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 0
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Type) = "AC"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Thickness) = 100
        ElseIf surfaceOption = "OG" Then
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceType) = "OG"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 40
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Type) = "UB"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Thickness) = 150
        Else
            ' surfaceOption is ByRef, so an unrecognised option is written back to the caller as
            ' "CS".
            surfaceOption = "CS"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceType) = "CS"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfaceThickness) = 12
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Type) = "UB"
            dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L1Thickness) = 125
        End If

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RoadWidth) = 0
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SurfacingYear) = TypeFunctions.date2Year(CStr(dataDetail.Rows(0)(Excel_LUV.detailLUV.reading_date)), True) - 8
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.AustShiftFactorThickAC) = winPAVEConstants.shiftFactorThickAC
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.AustShiftFactorThinAC) = winPAVEConstants.shiftFactorThinAC

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.NumLayers) = 3

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L2Thickness) = 100
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L2Type) = "UB"

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L3Thickness) = 100
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L3Type) = "UB"

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L4Thickness) = 0
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.L4Type) = ""

        ' Same rule as checkData: a volcanic factor of 1 gives UN, anything else gives VO.
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.SubgradeType) = If(CInt(dataGeneral.Rows(0)("Volcanic Subgrade Factor")) = 1, "UN", "VO")
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.DepthRock) = 0

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.ConstructionYear) = TypeFunctions.date2Year(CStr(dataDetail.Rows(0)(Excel_LUV.detailLUV.reading_date)), True) - 20
        'Assume. 

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.ConstructionIRI) = 1.94
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.CurrentIRI) = 3.79
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.TerminalIRI) = 5.71
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RoadType) = "Rural"
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RoadTerminal) = TermDefault
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RoadTerminalSurface) = TermDefault
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.TerminalRut) = 20
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.ACDamageFactor) = 0.5
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RFactor) = 1
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RREFactor) = 1
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.REFactor) = 1.5 / 100
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.FFactor) = 1
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.BCFactor) = 1

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.AADT) = dataGeneral.Rows(0)("Observed AADT")
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.yearAADT) = TypeFunctions.date2Year(CStr(dataDetail.Rows(0)(Excel_LUV.detailLUV.reading_date)), True)
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.percentHCV) = 10
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.ESAperHCV) = 1.1
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.Growth) = 3
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.DesignLife) = 25
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.DirFactor) = 0.5
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.CurrentESA) = 39999.96

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.AddTrafStart) = 0
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.AddTrafEnd) = 0
        '100000000 as an integer is just too big... 
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.AddTrafESA) = 9999
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.AddTrafGrowth) = 0

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RehabThickness) = 0
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.RehabScarified) = False

        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.LockSection) = False
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.LockSource) = ""
        dataModel.Rows(tSect - 1)(Excel_LUV.modelLUV.LockConst) = False
    End Sub
    ''' <summary>
    ''' Maps a material code to its description. The surface table is used when isSurface is set,
    ''' otherwise the subgrade table when isSubgrade is set, otherwise the layer table. The same
    ''' code can differ by table: "M" is Modified as a subgrade but Unbound as a layer. A blank
    ''' subgrade maps to Unmodified, so it round-trips to UN, while a blank surface or layer maps to
    ''' "". Unmatched codes other than "" and "N" are reported in the debug output.
    ''' </summary>
    Public Shared Function invGetType(ByRef tName As String, Optional ByRef isSurface As Boolean = False, Optional ByRef isSubgrade As Boolean = False) As String
        If IsNothing(isSurface) Then isSurface = False
        If IsNothing(isSubgrade) Then isSubgrade = False

        invGetType = ""

        If isSurface Then
            Select Case tName
                Case "A", "AC" : invGetType = "Asphaltic Concrete"
                Case "O", "OG" : invGetType = "OGPA"
                Case "C", "CS" : invGetType = "Chipseal"
                Case "U", "US" : invGetType = "Unsealed"
                Case "W", "UW" : invGetType = "Unsealed (Wet)"
                Case "SU" : invGetType = "Subbase"
                Case "SI" : invGetType = "SIL"
                Case "NI" : invGetType = "NSIL"
                Case "SG" : invGetType = "Subgrade"
            End Select
        ElseIf isSubgrade Then
            Select Case tName
                Case "U", "UN" : invGetType = "Unmodified"
                Case "M", "MO" : invGetType = "Modified"
                Case "V", "VO" : invGetType = "Volcanic"
                Case "NR" : invGetType = "DID NOT REACH"
                Case "" : invGetType = "Unmodified"
            End Select
        Else
            Select Case tName
                Case "A", "AC" : invGetType = "Asphaltic Concrete"
                Case "M", "UB" : invGetType = "Unbound"
                Case "FB", "FBNew" : invGetType = "Foamed Bitumen"
                Case "MB" : invGetType = "Cement Modified"
                Case "S", "SB", "CB", "CBAustNew", "CBNZNew" : invGetType = "Cement Stabilised"

                Case "X", "SC" : invGetType = "Cohesive Soil"
                Case "SU" : invGetType = "Subbase"
                Case "SI" : invGetType = "SIL"
                Case "NI" : invGetType = "NSIL"
                Case "SG" : invGetType = "Subgrade" 'Don't change this value. This is a SG authorised value.

            End Select
        End If


        If invGetType = "" And tName <> "" And tName <> "N" Then
            Debug.Print("No type description for " & tName)
        End If

    End Function
    ''' <summary>
    ''' Inverse of invGetType. It also accepts the longer labels such as "Cement Stabilised (&gt;
    ''' 2.5%)". Several codes collapse into one, e.g. S, SB, CB and CBAustNew all come back as CB.
    ''' An unknown description returns "" and is reported in the debug output.
    ''' </summary>
    Public Shared Function getMaterialType(ByRef tName As String) As String
        getMaterialType = ""

        Select Case tName
            Case "Asphaltic Concrete" : getMaterialType = "AC"
            Case "OGPA" : getMaterialType = "OG"
            Case "Chipseal" : getMaterialType = "CS"
            Case "Unsealed" : getMaterialType = "US"
            Case "Unsealed (Wet)" : getMaterialType = "UW"
            Case "Subbase" : getMaterialType = "SU"
            Case "SIL" : getMaterialType = "SI"
            Case "NSIL" : getMaterialType = "NI"
            Case "Subgrade" : getMaterialType = "SG"
            Case "Unmodified" : getMaterialType = "UN"
            Case "Modified" : getMaterialType = "MO"
            Case "Volcanic" : getMaterialType = "VO"
            Case "DID NOT REACH" : getMaterialType = "NR"
            Case "Unbound" : getMaterialType = "UB"
            Case "Foamed Bitumen", "Foamed Bitumen Stabilised" : getMaterialType = "FB"
            Case "Cement Modified", "Cement Modified (<=2.5%)" : getMaterialType = "MB"
            Case "Cement Stabilised", "Cement Stabilised (> 2.5%)" : getMaterialType = "CB"
            Case "Cohesive Soil" : getMaterialType = "SC"
            Case "" : getMaterialType = ""
            Case Else : Debug.Print("No type code for " & tName)
        End Select
    End Function

    ''' <summary>
    '''  Load the LDF data into the global array.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub loadLDF()
        ' Only LDF2 is tested: when it is blank, all three strings get their defaults.
        If CStr(dataGeneral.Rows(0)("LDF2")) = "" Then
            dataGeneral.Rows(0)("LDF2") = ",,1,0.8"
            dataGeneral.Rows(0)("LDF3") = ",1,0.8,0.6"
            dataGeneral.Rows(0)("LDF4") = "1,0.8,0.6,0.4"
        End If

        ' Row r of LDF holds the factors for r + 1 lanes, and columns 1 to 4 hold the
        ' comma-separated entries in order. Example: ",,1,0.8" gives LDF(1, 1) = "" and LDF(1, 4)
        ' = "0.8". Each string needs at least four entries.
        For i = 1 To 4
            LDF(1, i) = Split(dataGeneral.Rows(0)("LDF2"), ",")(i - 1)
            LDF(2, i) = Split(dataGeneral.Rows(0)("LDF3"), ",")(i - 1)
            LDF(3, i) = Split(dataGeneral.Rows(0)("LDF4"), ",")(i - 1)
        Next
    End Sub

    ''' <summary>
    '''  Save the LDF data from the global array into the dataGeneral table.
    ''' </summary>
    ''' <param name="tRec"></param>
    ''' <remarks></remarks>
    Public Shared Sub saveLDF(ByRef tRec)
        ' Joins each LDF row back into a four-entry comma list, the reverse of loadLDF: LDF(3,
        ' 1..4) of 1, 0.8, 0.6, 0.4 gives "1,0.8,0.6,0.4".
        Dim tLDF(4) As String
        Dim i, q As Integer
        For i = 1 To 4
            For q = 2 To 4
                tLDF(q) = tLDF(q) & LDF(q - 1, i) & If(i < 4, ",", "")
            Next
        Next
        dataGeneral.Rows(0)("LDF2") = tLDF(2)
        dataGeneral.Rows(0)("LDF3") = tLDF(3)
        dataGeneral.Rows(0)("LDF4") = tLDF(4)
    End Sub

    ''' <summary>
    '''  Calculate the LDF multiplication factor based on the current data. 
    ''' </summary>
    ''' <param name="tRec">The current record</param>
    ''' <returns>LDF as a double</returns>
    ''' <remarks></remarks>
    Public Shared Function getLDF(ByRef tRec)
        ' Roads with fewer than two or more than four lanes, and lane codes shorter than two characters,
        ' get a factor of 1.
        If dataDetail.Rows(tRec)(Excel_LUV.detailLUV.num_lanes) > 4 Or dataDetail.Rows(tRec)(Excel_LUV.detailLUV.num_lanes) < 2 Then
            Return 1
        ElseIf Len(dataDetail.Rows(tRec)(Excel_LUV.detailLUV.lane)) < 2 Then
            'Lane is ND or not entered. 
            Return 1
        Else
            ' The row is num_lanes - 1, and the column is 5 minus the last digit of the lane code.
            ' With the defaults on a 2-lane road, a lane ending in 1 reads LDF(1, 4) = 0.8 and one
            ' ending in 2 reads LDF(1, 3) = 1. A blank entry yields Val("") = 0.
            Return Val(LDF(dataDetail.Rows(tRec)(Excel_LUV.detailLUV.num_lanes) - 1, 5 - Val(Right(dataDetail.Rows(tRec)(Excel_LUV.detailLUV.lane), 1))))
        End If

    End Function
    ''' <summary>
    ''' Converts a one-based column number to one or two Excel letters. Example: 28 gives 1 and 2,
    ''' so "AB". For 52 the remainder is 0, so it becomes 1 and 26, giving "AZ". Two letters cover
    ''' numbers up to 702 ("ZZ").
    ''' </summary>
    Public Shared Function num2Col(ByRef iCol As Short) As String
        Dim column1 As Short
        Dim column2 As Short

        column1 = Int(iCol / 26)
        column2 = iCol - column1 * 26
        If column2 = 0 Then
            column2 = 26
            column1 = column1 - 1
        End If

        If column1 > 0 Then
            num2Col = Chr(column1 + 64)
        Else
            num2Col = ""
        End If

        If column2 > 0 Then num2Col = num2Col & Chr(column2 + 64)
    End Function
    ''' <summary>
    ''' Inverse of num2Col for one to three uppercase letters, using each letter's position from Asc
    ''' - 64. Example: "AB" = 1 × 26 + 2 = 28, and "AAA" = 676 + 26 + 1 = 703.
    ''' </summary>
    Public Shared Function col2Num(ByRef iCol As String) As Short

        If Len(iCol) = 1 Then
            col2Num = Asc(iCol) - 64
        ElseIf Len(iCol) = 2 Then
            col2Num = (Asc(Left(iCol, 1)) - 64) * 26 + Asc(Right(iCol, 1)) - 64
        Else
            col2Num = (Asc(Left(iCol, 1)) - 64) * 676 + (Asc(Mid(iCol, 2, 1)) - 64) * 26 + Asc(Right(iCol, 1)) - 64
        End If
    End Function


    ''' <summary>
    '''  Calculates the cumulative ESA from the starting values. Growth may be 0. 
    ''' </summary>
    ''' <param name="tAADT">Annual Average Daily Traffic, given in one direction</param>
    ''' <param name="tpHCV">Percentage of AADT that are heavy commercial vehicles (defaults to 10%)</param>
    ''' <param name="tESAHCV">Number of equivalent standard axles per heavy commercial vehicle (defaults to 1.1)</param>
    ''' <param name="tGrowth">Annual growth rate (compounding, defaults to 3%)</param>
    ''' <param name="tLife">Design life (defaults to 25 years)</param>
    ''' <param name="tDirFactor">Directional factor (defaults to 0.5)</param>
    ''' <param name="tESA1">Output ESA of the first year (no growth)</param>
    ''' <param name="CGF">Output CGF (cumulative growth factor)</param>
    ''' <returns>The Cumulative Equivalent Standard Axle Traffic</returns>
    ''' <remarks>This value is positive and cannot be less than the minimum traffic (has a lower limitation).</remarks>
    Public Shared Function calcESA(ByRef tAADT As Double, Optional ByRef tpHCV As Double = 10, Optional ByRef tESAHCV As Double = 1.1, Optional ByRef tGrowth As Double = 3, Optional ByRef tLife As Double = 25, Optional ByRef tDirFactor As Double = 0.5, Optional ByRef tESA1 As Double = 0, Optional ByRef CGF As Double = 0) As Double
        ' Zero traffic returns 0 without touching tESA1 or CGF. Out-of-range percentages and
        ' factors are reset, and because they are ByRef the reset values reach the caller's
        ' variables.
        If tAADT = 0 Then Return 0
        If tpHCV <= 0 Or tpHCV > 100 Then tpHCV = 10
        If tESAHCV <= 0 Or tESAHCV > 10 Then tESAHCV = 1.1
        If tDirFactor <= 0 Or tDirFactor > 1 Then tDirFactor = 0.5
        ' First-year ESA: AADT × directional factor × 365 × heavy share × ESA per heavy vehicle.
        ' Example: 2000 × 0.5 × 365 × 0.10 × 1.1 = 40150.
        calcESA = tAADT * tDirFactor * 365 * tpHCV / 100 * tESAHCV

        If tGrowth = 0 Then
            CGF = tLife
        Else
            ' Cumulative growth factor ((1 + g)^n - 1) / g. Example: 3% over 25 years gives
            ' (2.0938 - 1) / 0.03 ≈ 36.46, so 40150 yields about 1.46 million ESA.
            CGF = ((((1 + tGrowth / 100) ^ tLife)) - 1) / (tGrowth / 100)
        End If

        ' Below the 10000 floor the total is raised to minimumTraffic, and tESA1 is recomputed so
        ' that tESA1 × CGF equals that floor.
        If calcESA * CGF >= minimumTraffic Then
            tESA1 = calcESA
            Return calcESA * CGF
        Else
            tESA1 = calcCurrentESA(minimumTraffic, tGrowth, tLife)
            Return minimumTraffic
        End If

    End Function
    ''' <summary>
    '''  Returns the Annual Average Daily Traffic obtained from the origin ESA value only. 
    ''' </summary>
    ''' <param name="tESA1">Annual ESA in one direction (initial)</param>
    ''' <param name="tpHCV">Proportion of heavy commercial vehicles (defaults to 10%)</param>
    ''' <param name="tESAHCV">Number of equivalent standard axles per heavy commercial vehicle (defaults to 1.1)</param>
    ''' <param name="tDirFactor">Directional factor (defaults to 0.5)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function calcAADT(ByRef tESA1 As Double, Optional ByRef tpHCV As Double = 10, Optional ByRef tESAHCV As Double = 1.1, Optional ByRef tDirFactor As Double = 0.5) As Double
        ' Inverse of the first-year ESA formula in calcESA, with the same defaults. Example: 40150
        ' gives 2000.
        If tESA1 <= 0 Then Return 0
        If tpHCV <= 0 Or tpHCV > 100 Then tpHCV = 10
        If tESAHCV <= 0 Or tESAHCV > 10 Then tESAHCV = 1.1
        If tDirFactor <= 0 Or tDirFactor > 1 Then tDirFactor = 0.5
        Return tESA1 / (tDirFactor * 365 * tpHCV / 100 * tESAHCV)
    End Function


    ''' <summary>
    ''' Cumulative ESA over tLife years with compound growth, using the same factor as calcESA but
    ''' without the minimum. Zero growth simply multiplies by the life.
    ''' </summary>
    Public Shared Function calcLifeESA(ByRef tESA1 As Double, ByRef tGrowth As Double, ByRef tLife As Double) As Double
        Dim CGF As Double
        If tESA1 <= 0 Then Return 0
        If tGrowth = 0 Then
            CGF = tLife
        Else
            CGF = ((((1 + tGrowth / 100) ^ tLife)) - 1) / (tGrowth / 100)
        End If
        Return tESA1 * CGF
    End Function


    ''' <summary>
    '''  Calculates the estimated service life (in specified year) for a given total ESA value.
    ''' </summary>
    ''' <param name="totalESA">Total ESA value in either one direction or both.</param>
    ''' <param name="tESA1">Annual ESA in either one direction or both.</param>
    ''' <param name="tGrowth">Annual growth rate</param>
    ''' <param name="additionalTraffic">Set this to zero if additional traffic is found in table.</param>
    ''' <returns>Double</returns>
    ''' <remarks>Code assumes that tESA1 is always one direction. Returns value "99" if tESA1 is not positive. Returns value "100" if rate is above 100%.</remarks>
    Public Shared Function calcESALife(ByRef totalESA As Double, ByRef tESA1 As Double, ByRef tGrowth As Double, Optional ByRef additionalTraffic As Double = 0) As Double
        ' Returns how many years it takes to use up totalESA. Without additional traffic this is a
        ' closed-form inverse of calcLifeESA. Otherwise it steps year by year from the current
        ' calendar year and reads the extra traffic from section currSect. The result is capped at
        ' 100 years.
        Dim countYear As Double, tESA As Double, tYear As Double, tESAAdd As Double
        Dim tESAYear As Double
        Dim tempESA As Double

        If IsNothing(additionalTraffic) Then additionalTraffic = calcAdditionalTraffic()

        If tESA1 <= 0 Then Return 99
        ' Only whether additionalTraffic is zero matters. A non-zero value just selects the yearly
        ' loop, which takes its extra traffic from the section row.
        If Val(additionalTraffic) = 0 Then
            tempESA = totalESA / tESA1
            If tGrowth = 0 Then
                Return tempESA
            ElseIf (tempESA * (tGrowth / 100) + 1) < 0 Then
                Return 100
            End If
            ' Solves total = ESA1 × ((1 + g)^n - 1) / g for n. Example: 1,463,830 / 40150 at 3%
            ' gives ln(36.46 × 0.03 + 1) / ln(1.03) ≈ 25. A negative growth rate that drives the
            ' logarithm's argument below zero returns 100.
            Return Math.Log(tempESA * (tGrowth / 100) + 1) / Math.Log(1 + tGrowth / 100)

        Else
            tESA = totalESA
            countYear = 0
            Do While tESA > 0
                countYear = countYear + 1
                tYear = Year(Now) + countYear - 1
                tESAYear = tESA1 * (1 + tGrowth / 100) ^ (countYear - 1)

                ' Extra traffic applies only in years between AddTrafStart and AddTrafEnd. It
                ' compounds from the first counted year, not from AddTrafStart.
                If dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafStart) <= tYear And dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafEnd) >= tYear Then
                    tESAAdd = dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafESA) * (1 + dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafGrowth) / 100) ^ (countYear - 1)
                Else
                    tESAAdd = 0
                End If
                ' The last year is counted as a fraction. Example: 30,000 ESA left against 40,000
                ' that year adds 0.75 of a year.
                If tESA < tESAYear + tESAAdd Then countYear = countYear - 1 + tESA / (tESAYear + tESAAdd)

                tESA = tESA - tESAYear - tESAAdd
                If countYear >= 100 Then Exit Do
            Loop
            Return countYear
        End If
    End Function
    ''' <summary>
    ''' Inverse of calcLifeESA: the total divided by the growth factor. A growth rate at or below
    ''' zero is treated as none. Example: 10000 over 25 years at 3% gives 10000 / 36.46 ≈ 274.3. A
    ''' life of zero or less returns 0.
    ''' </summary>
    Public Shared Function calcCurrentESA(ByRef totalESA, ByRef tGrowth, ByRef tLife) As Double
        Dim CGF As Double
        If tLife <= 0 Then Return 0
        If tGrowth <= 0 Then
            CGF = tLife
        Else
            CGF = ((((1 + tGrowth / 100) ^ tLife)) - 1) / (tGrowth / 100)
        End If
        Return totalESA / CGF
    End Function
    ''' <summary>
    ''' Cumulative extra ESA in the overlap between the analysis window (this year to this year +
    ''' design life - 1) and the extra-traffic window. Arguments left as Nothing are read from
    ''' section currSect, and being ByRef they are filled in for the caller. Example: a 25-year
    ''' window and extra traffic of 1000 ESA with no growth in years Y+3 to Y+4 gives 2000.
    ''' </summary>
    Public Shared Function calcAdditionalTraffic(Optional ByRef tStartYear = Nothing, Optional ByRef tEndYear = Nothing,
                                                 Optional ByRef xStartYear = Nothing, Optional ByRef xEndYear = Nothing,
                                                 Optional ByRef xESA = Nothing, Optional ByRef xGrowth = Nothing)
        Dim tStart, tEnd As Double
        Dim tESA, tGrowth, tLife As Double

        If IsNothing(tStartYear) Then tStartYear = Year(Now)
        If IsNothing(tEndYear) Then tEndYear = Year(Now) + dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.DesignLife) - 1
        If IsNothing(xStartYear) Then xStartYear = dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafStart)
        If IsNothing(xEndYear) Then xEndYear = dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafEnd)
        If IsNothing(xESA) Then xESA = dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafESA)
        If IsNothing(xGrowth) Then xGrowth = dataModel.Rows(currSect - 1)(Excel_LUV.modelLUV.AddTrafGrowth)

        ' Growth in the overlap compounds from its first year, so years of extra traffic before
        ' this year are not counted.
        tStart = Math.Max(tStartYear, xStartYear)
        tEnd = Math.Min(tEndYear, xEndYear)

        If tEnd >= tStart Then
            tESA = xESA
            tGrowth = xGrowth
            tLife = tEnd - tStart + 1
            calcAdditionalTraffic = Math.Round(calcLifeESA(tESA, tGrowth, tLife), 0)
            xGrowth = tGrowth
            xESA = tESA
        Else
            calcAdditionalTraffic = 0
        End If


    End Function

    Public Shared Function calcPSR(tIRI As Double, Optional tRD As Double = -1) As Double
        Dim PSRAlt As Double

        ' PSR = 5 × e^(-0.26 × IRI), rounded to three decimals. Example: IRI 2 gives 5 × 0.5945 =
        ' 2.973.
        PSRAlt = 5 * Math.Exp((-0.26 * tIRI))
        calcPSR = Math.Round(PSRAlt, 3)
        If tRD = -1 Then
        Else
            ' The rut deduction is zero at a rut depth of 14, grows for deeper ruts and turns into
            ' an addition for shallower ones. The result is then clamped to 0–5.
            Dim rdcalc As Double = 0.0021390042780085558 * (tRD ^ 2 - 196)
            calcPSR = Math.Min(Math.Max(Math.Round(PSRAlt - rdcalc, 3), 0), 5)
        End If
    End Function
    Public Shared Function calcDPSR(startIRI As Double, endIRI As Double,
                               Optional startRD As Double = -1, Optional endRD As Double = -1) As Double
        ' Example without rut depths: IRI 1.94 to 5.71 gives 3.019 - 1.133 = 1.886. The result is
        ' never negative, so an improvement reports 0.
        Dim startPSR As Double = IIf(startRD = -1, calcPSR(startIRI), calcPSR(startIRI, startRD))
        Dim endPSR As Double = IIf(endRD = -1, calcPSR(endIRI), calcPSR(endIRI, endRD))
        Return Math.Max(Math.Round(startPSR - endPSR, 3), 0)
    End Function
    ''' <summary>
    ''' Linear conversion that is the exact inverse of Naasra2IRI: IRI 1.94 gives about 50 NAASRA.
    ''' </summary>
    Public Shared Function IRI2Naasra(ByRef IRI As Double) As Double

        IRI2Naasra = 26.49 * Val(IRI) - 1.27

    End Function

    Public Shared Function Naasra2IRI(ByRef Naasra As Double) As Double

        Naasra2IRI = (Val(Naasra) + 1.27) / 26.49

    End Function

    ''' <summary>
    ''' Returns the one-based section containing the chainage, or 0 if none does. Without a chainage
    ''' it uses the location of dataDetail row currRec. The parameter currStat hides the shared
    ''' field of the same name, which is left unchanged. The matched section's surface code is
    ''' always stored in currSurfType, and the overlay modulus is stored only on request.
    ''' </summary>
    Public Shared Function getCurrSect(Optional ByVal currStat As Double = -1, Optional tModel As DataTable = Nothing,
                                       Optional updateOverlayModulus As Boolean = False, Optional tGridMode As Boolean = False) As Long
        Dim i As Integer
        Dim sText As String
        If currStat = -1 Then currStat = dataDetail.Rows(currRec)(Excel_LUV.detailLUV.location)

        If IsNothing(tModel) Then tModel = dataModel

        getCurrSect = 0

        ' The first section with start ≤ chainage ≤ end wins, so a point on a shared boundary
        ' belongs to the lower-numbered section. CDec keeps the comparisons in decimal.
        For i = 1 To tModel.Rows.Count
            If CDec(tModel.Rows(i - 1)(Excel_LUV.modelLUV.ModelStart)) <= CDec(currStat) And CDec(tModel.Rows(i - 1)(Excel_LUV.modelLUV.ModelEnd)) >= CDec(currStat) Then
                getCurrSect = i
                Exit For
            End If
        Next

        ' A chainage beyond the last section end asks the user whether to stretch that section.
        ' Only on Yes does the check below assign the point to the last section.
        If CDec(currStat) > CDec(tModel.Rows(tModel.Rows.Count - 1)(Excel_LUV.modelLUV.ModelEnd)) Then
            sText = "A point was found outside of the defined range." & vbCrLf
            sText = sText & "Point is: " & currStat & ". Automatically adjust?"
            If MsgBox(sText, MsgBoxStyle.YesNo) = vbYes Then tModel.Rows(tModel.Rows.Count - 1)(Excel_LUV.modelLUV.ModelEnd) = currStat
        End If

        ' Once extended, the last section ends at the chainage the search above did not find.
        If i > tModel.Rows.Count And CDec(currStat) = CDec(tModel.Rows(tModel.Rows.Count - 1)(Excel_LUV.modelLUV.ModelEnd)) Then
            getCurrSect = tModel.Rows.Count
        End If

        currSurfType = tModel.Rows(getCurrSect - 1)(Excel_LUV.modelLUV.SurfaceType)

        If updateOverlayModulus Then
            Select Case currSurfType
                ' AC and OGPA use the AC modulus shifted from 25 °C to the site's WMAPT. Other
                ' surfaces take the fixed WinPAVE moduli, and unknown codes take the chip-seal
                ' value.
                Case "AC", "OG" : currentOverlayModulus = temperatureAdjustModulus(winPAVEConstants.modulusAC, 25, CDbl(dataGeneral.Rows(0)("WMAPT")))
                Case "CS" : currentOverlayModulus = winPAVEConstants.modulusM4
                Case "US" : currentOverlayModulus = winPAVEConstants.modulusUnsealed
                Case "UW" : currentOverlayModulus = winPAVEConstants.modulusUnsealedWet
                Case Else : currentOverlayModulus = winPAVEConstants.modulusM4
            End Select
        End If
    End Function

    Public Shared Function temperatureAdjustModulus(fromModulus As Double,
                                                    fromTemperature As Double, toTemperature As Double) As Double

        ' Each 1 °C rise scales the modulus by e^-0.08. Example: 2890 at 25 °C adjusted to 15 °C
        ' gives 2890 × e^0.8 ≈ 6432.
        Dim standardModulus As Double = fromModulus / Math.Exp(-0.08 * (fromTemperature - 25))
        Return standardModulus * Math.Exp(-0.08 * (toTemperature - 25))
    End Function

    ''' <summary>
    ''' Copies the files, not the subfolders, of sourceDir into destDir. Both paths must end with a
    ''' separator, because file names are appended directly and the last character of destDir is cut
    ''' off to make the folder name. Names are changed by replacing rfmIn with rfmOut only when both
    ''' are given.
    ''' </summary>
    Public Shared Sub copyFiles(ByVal sourceDir As String, ByVal destDir As String, Optional ByVal rfmIn As String = "",
                                Optional ByVal rfmOut As String = "", Optional ByVal checkDate As Boolean = False)
        Dim targName As String, targFile As String
        Dim tFileName As String
        Dim tDirname As String

        If sourceDir = destDir Then Return
        If Not Directory.Exists(sourceDir) Then Return

        Dim checkFile, byPass As Boolean
        checkFile = False
        byPass = False

        'Create destination directory if it doesn't exist.
        tDirname = Left(destDir, Len(destDir) - 1)
        ' Dir returns "" when the folder is missing, so it is created here before any copy.
        If Dir(tDirname, vbDirectory) = "" Then MkDir(tDirname)

        tFileName = Dir(sourceDir & "*.*")
        Do Until tFileName = ""
            ' The attribute test skips subfolders so that only regular files reach File.Copy.
            If (GetAttr(sourceDir & tFileName) And vbDirectory) <> vbDirectory Then
                If rfmIn = "" Or rfmOut = "" Then
                    targName = tFileName
                Else
                    targName = Replace(tFileName, rfmIn, rfmOut)
                End If
                ' File.Copy does not overwrite. A failure such as an existing target shows a
                ' message, and Resume Next continues with the next file.
                On Error GoTo copyFailed
                File.Copy(sourceDir & tFileName, destDir & targName)
                On Error GoTo 0
            End If
            tFileName = Dir()
        Loop
        Exit Sub
copyFailed:
        MsgBox("Unable to copy " & targName & ".")
        Resume Next

    End Sub


End Class
