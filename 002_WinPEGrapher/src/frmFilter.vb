' Builds an editable grid of filter ranges for the mouseover variables and writes the edits back
' into the shared mouseoverVariables list. On load it scans every point in tcDiagData to find each
' variable's observed Z range. It puts that range, the stored filter bounds and the hide and
' enabled flags into a DataTable, binds it to dgMOVar and tints enabled rows. Committing an edit
' updates the enabled state and colour of the row, then applyFilter copies every row back by
' position and asks frmGraphs to redraw. Grid row i must stay matched to mouseoverVariables(i).
Imports Common.lanneRio
Imports WinPEGrapher.modDecl
Imports System.Data
Imports System.Windows.Forms


Public Class frmFilter

    Private Sub dgMOVar_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgMOVar.CellBeginEdit
        ' Column 6 is Enabled; editing any other cell switches its row on.
        If e.ColumnIndex = 6 Then Exit Sub ' ignore edits of the enabled column itself
        dgMOVar.Rows(e.RowIndex).Cells(6).Value = True ' enable variable row
        colourRow(dgMOVar.CurrentRow, Color.GreenYellow)
    End Sub

    Private Sub frmFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no variables the grid is left unbound.
        If mouseoverVariables.Count = 0 Then Exit Sub

        ' Create persisten dataTable to append on rows
        Dim tDataTable As New DataTable("Mouseover Variables")
        Dim tIDColumn As New DataColumn("Mouseover Variable")
        Dim tMinColumn As New DataColumn("Data Minimum", GetType(Decimal))
        Dim tMaxColumn As New DataColumn("Data Maximum", GetType(Decimal))
        Dim tFMinColumn As New DataColumn("Filter Minimum", GetType(Decimal))
        Dim tFMaxColumn As New DataColumn("Filter Maximum", GetType(Decimal))
        Dim tHideColumn As New DataColumn("Hide", GetType(Boolean))
        Dim tEnabledColumn As New DataColumn("Enabled", GetType(Boolean))

        tDataTable.Columns.Add(tIDColumn)
        tDataTable.Columns.Add(tMinColumn)
        tDataTable.Columns.Add(tMaxColumn)
        tDataTable.Columns.Add(tFMinColumn)
        tDataTable.Columns.Add(tFMaxColumn)
        tDataTable.Columns.Add(tHideColumn)
        tDataTable.Columns.Add(tEnabledColumn)

        ' tval is both the variable's list index and its index into each point's Z array.
        Dim tval As Integer = -1
        For Each tvar As mouseoverVariable In mouseoverVariables
            tval += 1

            ' Min and max start from the first point, so values 3, -1, 5 give -1 and 5.
            Dim point1Min As teePoint = tcDiagData(0)
            Dim minVal As Double = point1Min.Z(tval)
            Dim maxVal As Double = minVal

            For point As Integer = 0 To tcDiagData.Count - 1
                If tcDiagData(point).Z(tval) < minVal Then minVal = tcDiagData(point).Z(tval)
                If tcDiagData(point).Z(tval) > maxVal Then maxVal = tcDiagData(point).Z(tval)
            Next

            Dim tRow As DataRow = tDataTable.NewRow
            tRow.Item(0) = tvar.varname
            ' Rounded to three decimals for display, e.g. 2.34567 shows as 2.346.
            tRow.Item(1) = Math.Round(minVal, 3)
            tRow.Item(2) = Math.Round(maxVal, 3)
            tRow.Item(3) = tvar.minimum
            tRow.Item(4) = tvar.maximum
            tRow.Item(5) = tvar.hide
            tRow.Item(6) = tvar.enabled
            tDataTable.Rows.Add(tRow)
        Next

        Me.Left = frmGraphs.Left + frmGraphs.Width ' position the editor on the right of the currently selected frmGraphs window
        Me.Show()

        With dgMOVar
            ' Clearing columns lets the DataSource regenerate them in table order, keeping cell
            ' indices 0 to 6 aligned with the code below.
            .Columns.Clear() ' remove current bindings
            .DataSource = tDataTable

            'set 3 read-only columns
            For i As Integer = 0 To 6
                ' Name and data range are read-only, and no column sorts, so row order keeps
                ' matching the list order.
                If i <= 2 Then dgMOVar.Columns(i).ReadOnly = True
                dgMOVar.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            For Each row As DataGridViewRow In dgMOVar.Rows
                If row.Cells(6).Value Then colourRow(row, Color.GreenYellow)
            Next

            Me.Refresh()
            .AutoResizeColumns()
            Me.Refresh()
        End With

        Me.Hide()
    End Sub

    Public Sub applyFilter() ' apply filters
        For i As Integer = 0 To mouseoverVariables.Count - 1
            ' ID, varname and title are carried over, and the filter fields come from the grid row
            ' at the same index.
            Dim tVar As New mouseoverVariable
            tVar.ID = mouseoverVariables(i).ID
            tVar.varname = mouseoverVariables(i).varname
            tVar.title = mouseoverVariables(i).title
            tVar.minimum = dgMOVar.Rows(i).Cells(3).Value
            tVar.maximum = dgMOVar.Rows(i).Cells(4).Value
            tVar.hide = dgMOVar.Rows(i).Cells(5).Value
            tVar.enabled = dgMOVar.Rows(i).Cells(6).Value
            mouseoverVariables(i) = tVar
        Next

        ' Calls the graph handler directly to trigger a redraw with the new filters.
        frmGraphs.chkColourLog_CheckedChanged(Me, New EventArgs)
    End Sub

    Private Sub dgMOVar_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMOVar.CellEndEdit
        Dim enabledRow As Boolean = dgMOVar.Rows(e.RowIndex).Cells(6).Value
        ' An enabled row that is edited elsewhere skips straight to applying. Disabling, or
        ' editing a disabled row, resets the bounds from Excel xmin and xmax and clears Enabled.
        If e.ColumnIndex = 6 And enabledRow = True Then 'handles the diable of mouseover variable
            colourRow(dgMOVar.CurrentRow, Color.GreenYellow)
        ElseIf e.ColumnIndex < 6 And enabledRow = True Then
            GoTo applyNow
        Else
            dgMOVar.Rows(e.RowIndex).Cells(3).Value = Excel.getVarParam(mouseoverVariables(e.RowIndex).ID, "xmin")
            dgMOVar.Rows(e.RowIndex).Cells(4).Value = Excel.getVarParam(mouseoverVariables(e.RowIndex).ID, "xmax")
            dgMOVar.Rows(e.RowIndex).Cells(6).Value = False
            colourRow(dgMOVar.CurrentRow, Color.White)
        End If

applyNow:
        applyFilter()
    End Sub

    Private Sub dgMOVar_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMOVar.CurrentCellDirtyStateChanged
        ' Hide and Enabled checkboxes commit at once, so CellEndEdit fires on the click.
        If dgMOVar.IsCurrentCellDirty And dgMOVar.CurrentCell.ColumnIndex >= 5 Then
            dgMOVar.CommitEdit(DataGridViewDataErrorContexts.Commit)
            dgMOVar.EndEdit()
        End If
    End Sub

    Public Sub colourRow(ByVal tRow As DataGridViewRow, ByVal tColour As Color)
        For Each tcells As DataGridViewCell In tRow.Cells
            tcells.Style.BackColor = tColour
        Next
    End Sub
End Class
