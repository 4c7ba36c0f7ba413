' Lets the user stop a running operation and clear the first set of chosen parameters on the graph
' form, and declares the form's designer controls. Two mouse-down handlers set the shared
' abortNetwork flag and hide the button that was pressed. The clear handler empties slot 0 of
' selectedVariableNames and selectedVariables, removes bold styling from the top-level nodes of
' _tvOptions_0, and then calls updateChart(0) so slot 0 is redrawn from the emptied lists.
Partial Friend Class frmGraphs
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' Declaring these controls WithEvents is what allows Handles clauses in this partial class to
	''' attach event handlers to them.
	''' </summary>
	Public WithEvents _butDeleteSettings_1 As System.Windows.Forms.Button
	Public WithEvents _butAddSettings_1 As System.Windows.Forms.Button
	Public WithEvents butFunctionY As System.Windows.Forms.Button
	Public WithEvents butFunctionX As System.Windows.Forms.Button
	Public WithEvents _butShowParams_5 As System.Windows.Forms.Button
	Public WithEvents _txtOptions_5 As System.Windows.Forms.TextBox
	Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents _butShowParams_2 As System.Windows.Forms.Button
    Public WithEvents _butShowParams_1 As System.Windows.Forms.Button
    Public WithEvents _txtOptions_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtOptions_1 As System.Windows.Forms.TextBox
	Public WithEvents _butPrevSettings_1 As System.Windows.Forms.Button
	Public WithEvents _cbPrevSettings_1 As System.Windows.Forms.ComboBox
	Public WithEvents butSwitchAxes As System.Windows.Forms.Button
	Public WithEvents _lblPrevSettings_1 As System.Windows.Forms.Label
    Public WithEvents _lblLabel_1 As System.Windows.Forms.Label
    Public WithEvents _lblLabel_0 As System.Windows.Forms.Label
    Public WithEvents _tvOptions_1 As System.Windows.Forms.TreeView
	Public WithEvents _butHideParams_1 As System.Windows.Forms.Button
	Public WithEvents _butHideParams_2 As System.Windows.Forms.Button
	Public WithEvents _tvOptions_2 As System.Windows.Forms.TreeView
	Public WithEvents _tvOptions_5 As System.Windows.Forms.TreeView
	Public WithEvents _butHideParams_5 As System.Windows.Forms.Button
	Public WithEvents _butDeleteSettings_2 As System.Windows.Forms.Button
	Public WithEvents _butPrevSettings_2 As System.Windows.Forms.Button
	Public WithEvents _butAddSettings_2 As System.Windows.Forms.Button
	Public WithEvents chkMulti As System.Windows.Forms.CheckBox
	Public WithEvents _txtOptions_3 As System.Windows.Forms.TextBox
	Public WithEvents _cbPrevSettings_2 As System.Windows.Forms.ComboBox
	Public WithEvents _butShowParams_3 As System.Windows.Forms.Button
	Public WithEvents _tvOptions_3 As System.Windows.Forms.TreeView
	Public WithEvents _butHideParams_3 As System.Windows.Forms.Button
	Public WithEvents _lblPrevSettings_2 As System.Windows.Forms.Label
    Public WithEvents _lblLabel_5 As System.Windows.Forms.Label
    Public WithEvents txtRehab As System.Windows.Forms.TextBox
    Public WithEvents cbRehab As System.Windows.Forms.CheckBox
    Public WithEvents chkLegend As System.Windows.Forms.CheckBox
#End Region
	
    ''' <summary>
    ''' Runs on mouse press rather than on a completed click, so the flag is set as soon as the
    ''' button goes down.
    ''' </summary>
    Private Sub butAbort_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles butAbort.MouseDown
        abortNetwork = True
        ' Hiding the button means it cannot be pressed again until other code makes it visible.
        butAbort.Visible = False
    End Sub

    Private Sub butAbortNetwork_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles butAbortNetwork.MouseDown
        abortNetwork = True
        butAbortNetwork.Visible = False
    End Sub
	
	Public Sub _butClearParams_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butClearParams_0.Click
        ' Fresh empty lists replace the old ones for slot 0 only, so names and indices stay in
        ' step and the other slots are untouched.
        selectedVariableNames(0) = New List(Of String)
        selectedVariables(0) = New List(Of Integer)
		' Only the root-level nodes are visited, so a bold child node keeps its font.
		For Each nodeSelected As TreeNode In _tvOptions_0.Nodes
            If nodeSelected.NodeFont.Bold Then changeBoldFont(nodeSelected.NodeFont, _tvOptions_0.Font)
        Next
        ' The chart is redrawn after the lists and fonts are reset, so it reflects the cleared
        ' selection.
        updateChart(0)
    End Sub
End Class
