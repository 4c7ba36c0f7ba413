' Lets the user build a custom chart by picking graph variables from a grouped options tree into
' an ordered selected list, and edit each variable's axis limits, colour, graph type and y-axis in
' the Detail and Dev tables. Each leaf node's Name is "_" plus a row index, with Dev rows offset
' by 300, so nodeClick, DisplayInfo and butModify_Click all map a node back to its DataRow the
' same way. The shared graphTotal count changes on every select and deselect, and OK or the
' network button copy the selected list into graphSel and numGraphs. Load saves graphTotal so
' Cancel can restore it.
Imports Common.lanneRio.Excel

Friend Class frmCustom
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' Row key of the variable being shown, set by nodeClick: below 300 it is a Detail row index,
	''' 300 and above is 300 plus a Dev row index.
	''' </summary>
	Public currentGraph As Short
	''' <summary>
	''' Copy of graphTotal taken at Load so Cancel can undo select and deselect counts.
	''' </summary>
	Public TempGraphTotal As Short
	
	Private Sub butCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butCancel.Click
		
		' Only the count is restored; graphSel and numGraphs are untouched because Cancel never
		' writes them.
		graphTotal = TempGraphTotal
		Me.Close()
		' configMode 999 marks a custom layout, so for any other mode the custom menu tick is
		' removed and the active preset's menu item is ticked again.
		If configMode <> 999 Then
			frmMain.menCustom.Checked = False
			' Any error from looking up menDisplay by configMode is ignored.
			On Error Resume Next
			menDisplay(configMode).Checked = True
			On Error GoTo 0
		End If
		
	End Sub
	
	
	Private Sub butDeselect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butDeselect.Click
		Dim tempNode As System.Windows.Forms.TreeNode
		Dim tempFont As System.Drawing.Font
		
		
		' Needs a selection in the selected tree; the matching options node is found by the shared
		' "_n" name.
		If tvSelected.Nodes.Count > 0 And Not IsNothing(tvSelected.SelectedNode) Then
			tempNode = tvOptions.Nodes.Find(tvSelected.SelectedNode.Name, True)(0)
			' The options tree marks chosen entries with a bold NodeFont, so the mark is cleared
			' before the entry leaves the selected list.
			If tempNode.NodeFont.Bold Then changeBoldFont(tempNode.NodeFont, tvOptions.Font)
			tvSelected.Nodes.RemoveAt(tvSelected.SelectedNode.Index)
			graphTotal = graphTotal - 1
			' Expands the group and selects the freed entry so DisplayInfo shows it and the Select
			' button is enabled.
			tempNode.Parent.Expand()
			tvOptions.SelectedNode = tempNode
			nodeClick(tvOptions, tempNode)
			tvOptions.Focus()
		End If
		
	End Sub
	
	Private Sub butDeselectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butDeselectAll.Click
		Dim u As Integer
		
		tvSelected.Nodes.Clear()
		graphTotal = 0
		' Clears marks only on the second level, the group children, which is where Load puts
		' every graph node.
		For u = 0 To tvOptions.Nodes.Count - 1
			For Each child As System.Windows.Forms.TreeNode In tvOptions.Nodes.Item(u).Nodes
				If Not IsNothing(child.NodeFont) AndAlso child.NodeFont.Bold Then changeBoldFont(child.NodeFont, tvOptions.Font)
			Next child
		Next u
		
	End Sub
	
	
	Private Sub butImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butImport.Click
		
		' After importing, the selected list and bold marks are rebuilt from graphSel.
		frmMain.importSettings()
		updateCustom()
		
	End Sub
	
	
	'UPGRADE_WARNING: Event butMove.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub butMove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _butMove_0.Click, _butMove_1.Click, _butMove_2.Click, _butMove_3.Click
		
		' newIndex is left at zero for buttons 2 and 3, so after their loops the swap step below
		' exchanges the node with itself and only the button states are refreshed.
		Dim butNum, newIndex As Short
		Dim strText, strName, newName As String
		
		'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		butNum = CShort(Val(Split(eventSender.name, "_")(2)))
		
		With tvSelected
			
			'Are any selected?
			If IsNothing(.SelectedNode) Then
				_butMove_0.Enabled = False
				_butMove_1.Enabled = False
				_butMove_2.Enabled = False
				_butMove_3.Enabled = False
				GoTo Exiting
			End If
			
			Select Case butNum
				
				' Button 0 moves up one, button 2 moves to the top by repeating button 0 until the
				' index reaches 0.
				Case 0, 2
					'Move ‘up’, Cant be first node already
					If .Nodes.Count > 1 Then
						_butMove_1.Enabled = True
						_butMove_3.Enabled = True
					End If
					
					If butNum = 2 Then
						' Each recursive call swaps once and moves the selection up, so a node at
						' index 3 takes three calls.
						Do While .SelectedNode.Index > 0
							Call butMove_Click(_butMove_0, New System.EventArgs())
						Loop 
					Else
						newIndex = -1
					End If
					
				' Button 1 moves down one, button 3 moves to the bottom by repeating button 1
				' until the last index.
				Case 1, 3
					'Move ‘down’, Cant be last node already
					If .Nodes.Count > 1 Then _butMove_0.Enabled = True
					
					If butNum = 3 Then
						Do While .SelectedNode.Index < .Nodes.Count - 1
							Call butMove_Click(_butMove_1, New System.EventArgs())
						Loop 
					Else
						newIndex = 1
					End If
			End Select
			
			'swap the node's text fields
			strText = .SelectedNode.Text
			' Text and Name are swapped between the two nodes rather than moving the node objects.
			' Example: nodes A, B with B selected and Up pressed: node 0 takes B's text and name,
			' node 1 takes A's, and selection then moves to node 0, which now shows B.
			strName = .SelectedNode.Name
			newName = .Nodes.Item(.SelectedNode.Index + newIndex).Name
			.SelectedNode.Text = .Nodes.Item(.SelectedNode.Index + newIndex).Text
			.SelectedNode.Name = "_xxx"
			.Nodes.Item(.SelectedNode.Index + newIndex).Text = strText
			.Nodes.Item(.SelectedNode.Index + newIndex).Name = strName
			.SelectedNode.Name = newName
			
			'Figures out which buttons to enable/disable.
			.SelectedNode = .Nodes.Item(.SelectedNode.Index + newIndex)
			_butMove_0.Enabled = .SelectedNode.Index > 0
			_butMove_1.Enabled = .SelectedNode.Index < .Nodes.Count - 1
			_butMove_2.Enabled = .SelectedNode.Index > 0
			_butMove_3.Enabled = .SelectedNode.Index < .Nodes.Count - 1
Exiting: 
		End With
		
	End Sub
	
	Private Sub butNetwork_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butNetwork.Click
		
		Dim g As Integer
		
		' Nothing is applied when the list is empty; unlike OK there is no upper-limit check here.
		If graphTotal = 0 Then Exit Sub
		numGraphs = graphTotal
		For g = 0 To tvSelected.Nodes.Count - 1
			' graphSel is 1-based; Mid drops the leading underscore, so "_305" stores 305.
			graphSel(g + 1) = CInt(Val(Mid(tvSelected.Nodes.Item(g).Name, 2)))
		Next g
		
		System.Windows.Forms.Application.DoEvents()
		' Yes applies to every file and passes False, No limits it to files with the same
		' surfacing and passes True, and Cancel applies nothing.
		Select Case MsgBox("Do you wish to apply these settings to the whole network?" & vbCrLf & "(Click No to only apply to files with the same surfacing)", MsgBoxStyle.YesNoCancel)
			
			Case MsgBoxResult.Yes
				configName = "Custom" : configMode = 999
				frmMain.applyNetwork(False)
			Case MsgBoxResult.No
				configName = "Custom" : configMode = 999
				frmMain.applyNetwork(True)
		End Select
		
	End Sub
	
	Private Sub butOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butOK.Click
		
		Dim s As Integer
		
		' The list must hold between 1 and 37 graphs, the same cap butSelect enforces.
		If graphTotal = 0 Or graphTotal > 37 Then
			MsgBox("You must select 1-" & Trim(Str(37)) & " graphs to display.")
			Exit Sub
		End If
		
		numGraphs = graphTotal
		For s = 0 To tvSelected.Nodes.Count - 1
			graphSel(s + 1) = CInt(Val(Mid(tvSelected.Nodes.Item(s).Name, 2)))
		Next s
		System.Windows.Forms.Application.DoEvents()
		Me.Close()
		' Setting configMode to 999 tells Cancel and the main form that a custom layout is active.
		configName = "Custom"
		configMode = 999
		
	End Sub
	
	Private Sub butSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butSelect.Click
		
		Dim tempNode As System.Windows.Forms.TreeNode
		Dim tempFont As System.Drawing.Font
		
		' Group nodes are named by their group text, which Val reads as 0, so only graph leaves
		' can be selected.
		If Val(Mid(tvOptions.SelectedNode.Name, 2)) = 0 Then Exit Sub
		If graphTotal >= 37 Then
			MsgBox("The maximum number of graphs able to be displayed on one chart is " & 37 & "." & vbCrLf & "You will have to remove a graph if you wish to add this one.")
		ElseIf IsNothing(tvOptions.SelectedNode.NodeFont) Then
			tempNode = tvOptions.SelectedNode
			changeBoldFont(tempNode.NodeFont, tvOptions.Font)
			tvSelected.Nodes.Add(tvOptions.SelectedNode.Name, tvOptions.SelectedNode.Text)
			tvSelected.SelectedNode = tvSelected.Nodes.Item(tvSelected.Nodes.Count - 1)
			' Showing the new node refreshes the details and switches the Select and Deselect
			' buttons to the selected tree.
			nodeClick(tvSelected, tvSelected.SelectedNode)
			graphTotal = graphTotal + 1
		Else
			' Selecting an entry that is already bold acts as a toggle: the matching selected node
			' is found and removed through butDeselect_Click.
			If tvOptions.SelectedNode.NodeFont.Bold Then
				tvSelected.SelectedNode = tvSelected.Nodes.Find(tvOptions.SelectedNode.Name, True)(0)
				Call butDeselect_Click(butDeselect, New System.EventArgs())
			Else
				tempNode = tvOptions.SelectedNode
				changeBoldFont(tempNode.NodeFont, tvOptions.Font)
				tvSelected.Nodes.Add(tvOptions.SelectedNode.Name, tvOptions.SelectedNode.Text)
				tvSelected.SelectedNode = tvSelected.Nodes.Item(tvSelected.Nodes.Count - 1)
				nodeClick(tvSelected, tvSelected.SelectedNode)
				graphTotal = graphTotal + 1
			End If
		End If
		If Me.Visible Then tvSelected.Focus()
		
	End Sub
	
	''' <summary>
	''' Toggles between view mode (caption "Modify", controls disabled) and edit mode (caption
	''' "Update", controls enabled); leaving edit mode writes the controls back to the current row
	''' first.
	''' </summary>
	Public Sub butModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butModify.Click
		
		Dim tempRow As System.Data.DataRow
		
		If butModify.Text = "Update" Then
			' The row is written unless both trees have no selected node.
			If Not (tvOptions.SelectedNode Is Nothing And tvSelected.SelectedNode Is Nothing) Then
				'update datatable
				If currentGraph < 300 Then
					tempRow = dataCols.Tables("Detail").Rows(currentGraph)
				Else
					tempRow = dataCols.Tables("Dev").Rows(currentGraph - 300)
				End If
				With tempRow 
					.Item("yAxis") = CStr(_cbGraphOpt_2.SelectedItem)
					' A ticked Auto box stores 99, the value DisplayInfo reads back as automatic.
					.Item("xMin") = If(Not _chkAuto_0.Checked, Val(_txtOptions_0.Text), 99)
					.Item("xMax") = If(Not _chkAuto_1.Checked, Val(_txtOptions_1.Text), 99)
					.Item("Colour") = _cbGraphOpt_0.SelectedIndex
					.Item("GraphType") = CStr(_cbGraphOpt_1.SelectedItem)
				End With 
			End If
			
			'update form
			frameOptions.Enabled = False
			_txtOptions_0.Enabled = False
			_txtOptions_1.Enabled = False
			_cbGraphOpt_0.Enabled = False
			_cbGraphOpt_1.Enabled = False
			_cbGraphOpt_2.Enabled = False
			_chkAuto_0.Enabled = False
			_chkAuto_1.Enabled = False
			_lblOptions_0.Enabled = False
			_lblOptions_1.Enabled = False
			_lblOptions_2.Enabled = False
			_lblOptions_3.Enabled = False
			_lblOptions_4.Enabled = False
			butModify.Text = "Modify"
		Else
			_txtOptions_0.Enabled = True
			_txtOptions_1.Enabled = True
			_cbGraphOpt_0.Enabled = True
			_cbGraphOpt_1.Enabled = True
			_cbGraphOpt_2.Enabled = True
			_chkAuto_0.Enabled = True
			_chkAuto_1.Enabled = True
			_lblOptions_0.Enabled = True
			_lblOptions_1.Enabled = True
			_lblOptions_2.Enabled = True
			_lblOptions_3.Enabled = True
			_lblOptions_4.Enabled = True
			frameOptions.Enabled = True
			butModify.Text = "Update"
		End If
		
	End Sub
	
	Private Sub cbGraphOpt_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cbGraphOpt_0.SelectedIndexChanged, _cbGraphOpt_1.SelectedIndexChanged, _cbGraphOpt_2.SelectedIndexChanged
		'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Dim Index As Short = CShort(Val(Split(eventSender.name, "_")(2)))
		
		' Item 1 of the y-axis list is treated as logarithmic and reverts to item 0 if either
		' limit is zero or negative; a blank box reads as 0 through Val, so Auto limits also
		' trigger it.
		If Index = 2 And _cbGraphOpt_2.SelectedIndex = 1 Then
			If Val(_txtOptions_0.Text) <= 0 Or Val(_txtOptions_1.Text) <= 0 Then
				MsgBox("You have selected a logarithmic graph but your axis values are <= 0.")
				_cbGraphOpt_2.SelectedIndex = 0
			End If
		End If
		
	End Sub
	
	Public Sub chkAuto_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkAuto_0.CheckStateChanged, _chkAuto_1.CheckStateChanged
		
		'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Select Case CShort(Val(Split(eventSender.name, "_")(2)))
			Case 0
				' Unchecking Auto reloads the stored limit from the Detail or Dev table. Checking it
				' blanks the box.
				_txtOptions_0.Text = If(eventSender.checked, "", CStr(If(currentGraph < 300, dataCols.Tables("Detail").Rows(currentGraph), dataCols.Tables("Dev").Rows(currentGraph - 300)).Item("xMin")))
				' The limit box is only enabled again while the options frame is in edit mode.
				If frameOptions.Enabled Then
					_lblOptions_0.Enabled = Not eventSender.checked
					_txtOptions_0.Enabled = Not eventSender.checked
					If Not eventSender.checked Then _txtOptions_0.Focus()
				End If
			Case 1
				_txtOptions_1.Text = If(eventSender.checked, "", CStr(If(currentGraph < 300, dataCols.Tables("Detail").Rows(currentGraph), dataCols.Tables("Dev").Rows(currentGraph - 300)).Item("xMax")))
				If frameOptions.Enabled Then
					_lblOptions_1.Enabled = Not eventSender.checked
					_txtOptions_1.Enabled = Not eventSender.checked
					If Not eventSender.checked Then _txtOptions_1.Focus()
				End If
		End Select
		
	End Sub
	
	Private Sub frmCustom_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim counter As Integer
		Dim row As System.Data.DataRow
		
		' Captured before anything else so Cancel can restore the count to this value.
		TempGraphTotal = graphTotal
		With tvOptions
			
			'set up options
			.Nodes.Clear()
			For counter = 0 To dataCols.Tables("Detail").Rows.Count - 1
				row = dataCols.Tables("Detail").Rows(counter)
				' Rows with an empty Title are skipped; group nodes are created on first use with
				' the group text as both key and caption.
				If row("Title") <> "" Then
					If .Nodes.Find(row("Group"), True).Length = 0 Then .Nodes.Add(row("Group"), row("Group"))
					.Nodes.Find(row("Group"), True)(0).Nodes.Add("_" & CStr(counter), row("Title"))
				End If
			Next counter
			
			If showDevVariables Then
				' Starts at 1, so Dev row 0 is never listed.
				For counter = 1 To dataCols.Tables("Dev").Rows.Count - 1
					row = dataCols.Tables("Dev").Rows(counter)
					If row("Title") <> "" Then
						If .Nodes.Find(row("Group"), True).Length = 0 Then .Nodes.Add(row("Group"), row("Group"))
						' Dev leaves are named "_" plus 300 plus the row index, so Dev row 5
						' becomes "_305".
						.Nodes.Find(row("Group"), True)(0).Nodes.Add("_" & CStr(300 + counter), row("Title"))
					End If
				Next counter
			End If
			
		End With
		
		_txtOptions_0.Enabled = False
		_txtOptions_1.Enabled = False
		_cbGraphOpt_0.Enabled = False
		_cbGraphOpt_1.Enabled = False
		_cbGraphOpt_2.Enabled = False
		
		' Must follow the tree build because updateCustom looks up options nodes by name.
		updateCustom()
		
		' Runs the Modify toggle once so the option controls settle in the mode that matches the
		' button's starting caption.
		Call butModify_Click(butModify, New System.EventArgs())
		
		'Centers the form in window
		Left = mdiMain.Left + ((mdiMain.Width - Width) / 2)
		Top = mdiMain.Top + ((mdiMain.Height - Height) / 2)
		
	End Sub
	
	Sub updateCustom()
		
		Dim counter As Integer
		
		tvSelected.Nodes.Clear()
		' Each graphSel entry must match a leaf built in Load, since Find(...)(0) expects a hit.
		For counter = 1 To numGraphs
			Dim tempNode As System.Windows.Forms.TreeNode = tvOptions.Nodes.Find("_" & graphSel(counter), True)(0)
			changeBoldFont(tempNode.NodeFont, tvOptions.Font)
			tvSelected.Nodes.Add(tempNode.Name, tempNode.Text)
		Next counter
		
		' Select starts enabled only when nothing is chosen; nodeClick resets both buttons on the
		' first click.
		butSelect.Enabled = (graphTotal = 0)
		butDeselect.Enabled = (graphTotal > 0)
		
		Dim node As System.Windows.Forms.TreeNode
		For Each node In tvOptions.Nodes
			node.Collapse()
		Next node
		
	End Sub
	
	Sub nodeClick(ByVal tTV As System.Windows.Forms.TreeView, ByVal tNode As System.Windows.Forms.TreeNode)
		
		' Group nodes give 0 here, which DisplayInfo treats as nothing to show.
		currentGraph = CShort(Val(Mid(tNode.Name, 2)))
		DisplayInfo(currentGraph)
		_butMove_0.Enabled = (tNode.Index > 0)
		_butMove_1.Enabled = (tNode.Index < tTV.Nodes.Count - 1)
		' Select is only enabled from the options tree and Deselect only from the selected tree.
		butSelect.Enabled = (tTV.Name = "tvOptions")
		butDeselect.Enabled = (tTV.Name = "tvSelected")
		
	End Sub
	
	Private Sub tvOptions_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvOptions.NodeMouseClick
		
		nodeClick(tvOptions, e.Node)
		
	End Sub
	
	Private Sub tvSelected_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSelected.NodeMouseClick
		
		nodeClick(tvSelected, e.Node)
		
	End Sub
	
	Private Sub tvOptions_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvOptions.DoubleClick
		
		' Double-clicking a group node only expands or collapses it.
		If Val(Mid(tvOptions.SelectedNode.Name, 2)) = 0 Then Exit Sub
		Call butSelect_Click(butSelect, New System.EventArgs())
		
	End Sub
	
	
	Private Sub tvSelected_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvSelected.DoubleClick
		
		Call butDeselect_Click(butDeselect, New System.EventArgs())
		
	End Sub
	
	''' <summary>
	''' The ByRef parameter hides the field of the same name inside this method.
	''' </summary>
	Sub DisplayInfo(ByRef currentGraph As Integer)
		
		Dim counter As Integer
		Dim tempRow As System.Data.DataRow
		
		' Hidden forms skip the refresh, so during Load the controls are filled only on later
		' clicks.
		If Not Me.Visible Then Exit Sub
		
		' Key 0, a group node, blanks every option control.
		If currentGraph = 0 Then
			_txtOptions_0.Text = ""
			_txtOptions_1.Text = ""
			_cbGraphOpt_0.SelectedIndex = -1
			_cbGraphOpt_1.SelectedIndex = -1
			_cbGraphOpt_2.SelectedIndex = -1
			lblComment.Text = ""
			Exit Sub
		End If
		
		If currentGraph < 300 Then
			tempRow = dataCols.Tables("Detail").Rows(currentGraph)
		Else
			tempRow = dataCols.Tables("Dev").Rows(currentGraph - 300)
		End If
		
		If tempRow("Title") = "" Then Exit Sub
		
		' Equal limits mean both automatic. Setting CheckState raises chkAuto_CheckStateChanged
		' when the state changes, which blanks the box, so the 0 written above may be replaced by
		' an empty box.
		If tempRow("xMin") = tempRow("xMax") Then
			_txtOptions_0.Text = 0
			_txtOptions_1.Text = 0
			_chkAuto_0.CheckState = System.Windows.Forms.CheckState.Checked
			_chkAuto_1.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			' 99 is the stored marker for an automatic limit, the value butModify_Click writes
			' when Auto is ticked.
			If tempRow("xMin") = 99 Then
				_chkAuto_0.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				' Unticking also raises chkAuto_CheckStateChanged, which loads the same stored
				' value into the box.
				_chkAuto_0.CheckState = System.Windows.Forms.CheckState.Unchecked
				_txtOptions_0.Text = tempRow("xMin")
			End If
			
			If tempRow("xMax") = 99 Then
				_chkAuto_1.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				_chkAuto_1.CheckState = System.Windows.Forms.CheckState.Unchecked
				_txtOptions_1.Text = tempRow("xMax")
			End If
		End If
		
		_cbGraphOpt_0.SelectedIndex = tempRow("Colour")
		' Graph type and y-axis are matched by item text; with no match the previous selection
		' stays.
		For counter = 0 To _cbGraphOpt_1.Items.Count - 1
			If tempRow("GraphType") = CStr(_cbGraphOpt_1.Items(counter)) Then
				_cbGraphOpt_1.SelectedIndex = counter
				Exit For
			End If
		Next counter
		
		For counter = 0 To _cbGraphOpt_2.Items.Count - 1
			If tempRow("yAxis") = CStr(_cbGraphOpt_2.Items(counter)) Then
				_cbGraphOpt_2.SelectedIndex = counter
				Exit For
			End If
		Next counter
		
		' A null comment is replaced in the row itself so the label always receives a string.
		If IsDBNull(tempRow("Comment")) Then tempRow("Comment") = ""
		lblComment.Text = tempRow("Comment")
		
	End Sub
	
End Class
