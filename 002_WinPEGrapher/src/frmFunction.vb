' Lets the user build a function of one to three data variables, each term written as "factor *
' varname ^ power" and joined by " * ", then hands it back to the graph form as the X or Y axis.
' Variable choices come from the "Group: Title" rows of the Detail and Dev tables. The equation
' text lives in the shared returnFunction, which updateEquation rebuilds after every edit. On
' load, a stored function is split back into the fields. On closing, the current returnFunction is
' committed to whichever of functionX or functionY holds the "x" placeholder.
Imports Common.lanneRio.Excel

Public Class frmFunction
    ''' <summary>
    ''' Holds every "Group: Title" entry, Detail rows first and then Dev rows; the filter buttons
    ''' always filter this full list.
    ''' </summary>
    Private Shared dataList As List(Of String)
    ''' <summary>
    ''' findSubstring reads this filter term, so it must be set before each FindAll call.
    ''' </summary>
    Private Shared searchStr As String
    ''' <summary>
    ''' An empty string means the equation is incomplete; the closing handler relies on this to
    ''' decide between clearing and committing.
    ''' </summary>
    Private Shared returnFunction As String

    ''' <summary>
    ''' functionX is tested before functionY, so if both hold "x" only the X axis is touched.
    ''' </summary>
    Private Sub frmFunction_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'if closed and equation is still empty, then clear the 'x' placeholder of X or Y
        If returnFunction = "" Then
            If functionX = "x" Then
                functionX = ""
            ElseIf functionY = "x" Then
                functionY = ""
            End If
        Else
            ' equation is defined: store it as function of X or Y, update graph
            If functionX = "x" Then
                functionX = returnFunction
                frmGraphs._txtOptions_1.Text = returnFunction
                selectedVariables(1).Clear()
                ' The -1 entry marks this axis as a function rather than a column;
                ' frmFunction_Load looks for it to restore the equation.
                selectedVariables(1).Add(-1)
                selectedVariableNames(1).Clear()
                selectedVariableNames(1).Add(functionX)
            ElseIf functionY = "x" Then
                functionY = returnFunction
                frmGraphs._txtOptions_2.Text = returnFunction
                selectedVariables(2).Clear()
                selectedVariables(2).Add(-1)
                selectedVariableNames(2).Clear()
                selectedVariableNames(2).Add(functionY)
            End If
            ' The form is hidden before the chart is redrawn, so the graph is not covered while
            ' updateChart(1) runs.
            Me.Hide()
            frmGraphs.updateChart(1)
        End If
    End Sub

    Private Sub frmFunction_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cbTmp As ComboBox

        ' Initialize form
        populateOptions()

        ' get previous function of X or Y, if any
        If selectedVariables(1).Count > 0 AndAlso functionX = "x" AndAlso selectedVariables(1).Item(0) = -1 Then
            returnFunction = selectedVariableNames(1).Item(0)
        ElseIf selectedVariables(2).Count > 0 AndAlso functionY = "x" AndAlso selectedVariables(2).Item(0) = -1 Then
            returnFunction = selectedVariableNames(2).Item(0)
        Else
            cbFunction.SelectedIndex = 1
            Exit Sub
        End If
        ' There is a previous function, populate fields using parsing
        Dim tSplitStr() As String = Split(returnFunction, " * ")
        ' Each term adds two pieces to the split, so "2 * a ^ 1 * 3 * b ^ 2" gives UBound 3 and
        ' index (3+1)/2-1 = 1, the two-variable option. The split must happen before this
        ' assignment, because the assignment fires updateEquation, which empties returnFunction.
        cbFunction.SelectedIndex = ((UBound(tSplitStr) + 1) / 2) - 1

        Dim tSplitStr2() As String
        Dim varNr As Integer, varTitle As String
        ' Odd pieces hold "varname ^ power", and the piece just before each one is its factor.
        For i = 1 To UBound(tSplitStr) Step 2
            tSplitStr2 = Split(tSplitStr(i), " ^ ")
            ' The variable name is looked up in the Detail table only, and its title is then
            ' matched against the part of each combo item after ": ".
            varNr = LUV_id(tSplitStr2(0), "Detail")
            varTitle = getVarParam(varNr, "title")

            If i = 1 Then
                cbTmp = cbVarsX
                txtFactorA.Text = tSplitStr(0) : txtPowerA.Text = tSplitStr2(1)
            ElseIf i = 3 Then
                cbTmp = cbVarsY
                txtFactorB.Text = tSplitStr(2) : txtPowerB.Text = tSplitStr2(1)
            ElseIf i = 5 Then
                cbTmp = cbVarsZ
                txtFactorC.Text = tSplitStr(4) : txtPowerC.Text = tSplitStr2(1)
            End If
            For j = 0 To cbTmp.Items.Count - 1
                If varTitle = Split(cbTmp.Items(j), ": ")(1) Then
                    cbTmp.SelectedIndex = j
                    Exit For
                End If
            Next
        Next
    End Sub

    Private Sub cbFunction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFunction.SelectedIndexChanged
        ' Index 0 means x only, 1 adds y, and 2 adds z, so the fields for each later term are
        ' enabled cumulatively.
        cbVarsY.Enabled = (cbFunction.SelectedIndex >= 1)
        txtFactorB.Enabled = (cbFunction.SelectedIndex >= 1)
        txtPowerB.Enabled = (cbFunction.SelectedIndex >= 1)
        butFilterY.Enabled = (cbFunction.SelectedIndex >= 1)

        cbVarsZ.Enabled = (cbFunction.SelectedIndex = 2)
        txtFactorC.Enabled = (cbFunction.SelectedIndex = 2)
        txtPowerC.Enabled = (cbFunction.SelectedIndex = 2)
        butFilterZ.Enabled = (cbFunction.SelectedIndex = 2)

        updateEquation(sender, e)
    End Sub

    Sub populateOptions()
        Dim itemStr As String
        ' The list is rebuilt on every load, so it reflects the current contents of dataCols.
        dataList = New List(Of String)

        ' create an array with all variable strings present in the data
        For i As Integer = 0 To dataCols.Tables("Detail").Rows.Count - 1
            Dim DataRow = dataCols.Tables("Detail").Rows(i)
            If DataRow.Item("Title") <> "" Then
                itemStr = DataRow.Item("Group") & ": " & DataRow.Item("Title")
                dataList.Add(itemStr)
            End If
        Next
        For i As Integer = 0 To dataCols.Tables("Dev").Rows.Count - 1
            Dim DataRow = dataCols.Tables("Dev").Rows(i)
            If DataRow.Item("Title") <> "" Then
                itemStr = DataRow.Item("Group") & ": " & DataRow.Item("Title")
                dataList.Add(itemStr)
            End If
        Next

        searchStr = ""
        ' FindAll returns a separate list for each combo, so the three selections stay
        ' independent.
        cbVarsX.DataSource = dataList.FindAll(AddressOf findSubstring)
        cbVarsY.DataSource = dataList.FindAll(AddressOf findSubstring)
        cbVarsZ.DataSource = dataList.FindAll(AddressOf findSubstring)
        cbVarsX.SelectedIndex = -1
        cbVarsY.SelectedIndex = -1
        cbVarsZ.SelectedIndex = -1
    End Sub

    Private Shared Function findSubstring(ByVal obj As String) As Boolean
        ' A nonzero InStr position converts to True. With an empty searchStr, InStr returns 1, so
        ' every item passes.
        Return InStr(LCase(obj), LCase(searchStr))
    End Function

    Private Sub butFilter_Click(sender As Object, e As EventArgs) Handles butFilterX.Click, _
        butFilterY.Click, butFilterZ.Click
        Dim filteredArray As List(Of String)
        Dim butPressed As Button
        Dim Combo As ComboBox

        Select Case sender.name
            Case "butFilterX"
                Combo = cbVarsX
            Case "butFilterY"
                Combo = cbVarsY
            Case "butFilterZ"
                Combo = cbVarsZ
        End Select

        ' Alter look of filter button (as a pseudo toggle switch)
        butPressed = sender
        ' A highlighted button means a filter is active, so a second press removes it instead of
        ' asking for a new term.
        If butPressed.BackColor = Drawing.SystemColors.Highlight Then
            searchStr = ""
        Else
            ' Cancelling the InputBox returns "", which leaves the button unhighlighted and the
            ' list unfiltered.
            searchStr = InputBox("Enter search term(s):", "Filter variable list")
        End If
        If searchStr = "" Then
            butPressed.BackColor = Drawing.SystemColors.Control
        Else
            butPressed.BackColor = Drawing.SystemColors.Highlight
        End If

        filteredArray = dataList.FindAll(AddressOf findSubstring)
        Combo.DataSource = filteredArray
        ' Clearing the selection fires updateEquation, so any filter change leaves the equation
        ' incomplete until a variable is picked again.
        Combo.SelectedIndex = -1
    End Sub

    Private Sub updateEquation(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txtPowerA.TextChanged, txtPowerB.TextChanged, txtPowerC.TextChanged, _
    cbVarsX.SelectedIndexChanged, cbVarsY.SelectedIndexChanged, cbVarsZ.SelectedIndexChanged, _
    txtFactorA.TextChanged, txtFactorB.TextChanged, txtFactorC.TextChanged
        Dim functionOption As Integer
        functionOption = cbFunction.SelectedIndex

        ' The form is reset to the incomplete state first, so any early Exit Sub below leaves
        ' returnFunction empty and OK disabled.
        lblFunction.Text = "Function not yet fully defined."
        returnFunction = ""
        butOK.Enabled = False

        If cbVarsX.SelectedIndex = -1 Then Exit Sub
        ' Checks for the y and z terms apply only when cbFunction includes them.
        If (cbVarsY.SelectedIndex = -1 Or txtFactorB.Text = "" Or txtPowerB.Text = "") And (functionOption >= 1) Then Exit Sub
        If (cbVarsZ.SelectedIndex = -1 Or txtFactorC.Text = "" Or txtPowerC.Text = "") And functionOption = 2 Then Exit Sub
        If Not IsNumeric(txtPowerA.Text) Or (Not IsNumeric(txtPowerB.Text) And functionOption >= 1) Or _
            (Not IsNumeric(txtPowerC.Text) And functionOption = 2) Then
            lblFunction.Text = "Exponents must be numeric!"
            Exit Sub
        End If

        lblFunction.Text = "f(x" & If(functionOption >= 1, ",y", "") & If(functionOption = 2, ",z", "") & ") = "
        ' The combo shows "Group: Title", but the equation uses the column's varname. For example,
        ' factor 2, x and power 1 give "2 * x ^ 1".
        returnFunction = txtFactorA.Text & " * " & getVarName(cbVarsX.Text) & " ^ " & txtPowerA.Text
        If functionOption >= 1 Then
            returnFunction &= " * " & txtFactorB.Text & " * " & getVarName(cbVarsY.Text) & " ^ " & txtPowerB.Text
        End If
        If functionOption = 2 Then
            returnFunction &= " * " & txtFactorC.Text & " * " & getVarName(cbVarsZ.Text) & " ^ " & txtPowerC.Text
        End If
        lblFunction.Text &= returnFunction
        butOK.Enabled = True
    End Sub

    Private Function getVarName(ByVal tStr As String) As String
        ' extracts variable name from 'text: name' style strings
        Dim tStrID As Integer
        ' Items whose text starts with "Dev" come from the Dev table.
        If Microsoft.VisualBasic.Left(tStr, 3) = "Dev" Then
            tStrID = LUV_id(Mid(tStr, InStr(tStr, ": ") + 2), "Dev")
            ' The Dev table row is the looked-up id minus 300, so an id of 305 reads row 5. Detail
            ' ids are used directly as row indexes.
            Return dataCols.Tables("Dev").Rows(tStrID - 300)("varname")
        Else
            tStrID = LUV_id(Mid(tStr, InStr(tStr, ": ") + 2), "Detail")
            Return dataCols.Tables("Detail").Rows(tStrID)("varname")
        End If
    End Function

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        ' Closing runs frmFunction_FormClosing, which commits the equation.
        Me.Close()
    End Sub

End Class
