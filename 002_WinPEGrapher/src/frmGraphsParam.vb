' Lets the user choose plot parameters from a two-level tree of the Detail table, with rows
' grouped under their Group value. Load rebuilds the tree and empties the shared
' mouseoverVariables list. Double-clicking a parameter passes its font to changeBoldFont, and
' Clear unbolds every node. Done turns each bold parameter back into its Detail row index, one
' mouseoverVariable per node, then closes the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common.lanneRio
Partial Friend Class frmGraphsParam
	Inherits System.Windows.Forms.Form
    Dim justChecked As Boolean
    ''' <summary>Groups and their parameter nodes, in the order of the VB6 flat Nodes collection.</summary>
    Private Function flatNodes() As List(Of TreeNode)
        ' Prepend puts each group ahead of its children, so the list reads group, its parameters,
        ' next group; only the two levels that Load builds are visited.
        Return tvOptions.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode).Prepend(g)).ToList()
    End Function
    Private Sub butClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butClear.Click

        Dim i As Integer

        Dim allNodes = flatNodes()
        For i = 0 To allNodes.Count - 1
            allNodes(i).NodeFont = VB6.FontChangeBold(allNodes(i).NodeFont, False)
        Next i

    End Sub
    Private Sub butDone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butDone.Click

        Dim nodeIndex As Integer
        Dim overVariable As mouseoverVariable

        Dim allNodes = flatNodes()
        For nodeIndex = 0 To allNodes.Count - 1
            If allNodes(nodeIndex).NodeFont.Bold = True Then
                ' Group keys never start with an underscore, so a bold group is only unbolded and
                ' adds no variable.
                If VB.Left(allNodes(nodeIndex).Name, 1) <> "_" Then
                    allNodes(nodeIndex).NodeFont = VB6.FontChangeBold(allNodes(nodeIndex).NodeFont, False)
                Else
                    ' Mid from the second character drops the underscore, so key "_12" yields row
                    ' 12.
                    overVariable = New mouseoverVariable
                    With overVariable
                        ' The key is "_" followed by the Detail row index.
                        .add(CInt(Mid(allNodes(nodeIndex).Name, 2)))
                    End With
                    mouseoverVariables.Add(overVariable)
                End If
            End If
        Next nodeIndex
        Me.Close()
    End Sub
    Private Sub frmGraphsParam_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim recCnt As Integer

        mouseoverVariables = New List(Of mouseoverVariable)
        tvOptions.Nodes.Clear()
        For recCnt = 0 To dataCols.Tables("Detail").Rows.Count - 1
            ' Rows with an empty Title get no node, yet recCnt still advances, so keys follow the
            ' row index: rows 0 and 2 in group "A" become "_0" and "_2".
            If dataCols.Tables("Detail").Rows(recCnt).Item("Title") <> "" Then
                On Error Resume Next
                ' Group nodes are keyed and labelled by the Group text and created once per
                ' distinct value, so the Find below returns the group.
                If tvOptions.Nodes.Find(dataCols.Tables("Detail").Rows(recCnt).Item("Group"), True).Length = 0 Then tvOptions.Nodes.Add(dataCols.Tables("Detail").Rows(recCnt).Item("Group"), dataCols.Tables("Detail").Rows(recCnt).Item("Group"))
                On Error GoTo 0
                tvOptions.Nodes.Find(dataCols.Tables("Detail").Rows(recCnt).Item("Group"), True)(0).Nodes.Add("_" & recCnt, dataCols.Tables("Detail").Rows(recCnt).Item("Title"))
            End If
        Next recCnt
        Me.Left = CInt(mdiMain.Left + (mdiMain.Width - Me.Width) / 2)
        Me.Top = CInt(mdiMain.Top + (mdiMain.Height - Me.Height) / 2)

    End Sub

    Private Sub tvOptions_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvOptions.DoubleClick

        If VB.Left(tvOptions.SelectedNode.Name, 1) <> "_" Then
            Exit Sub
        End If
        changeBoldFont(tvOptions.SelectedNode.NodeFont, tvOptions.Font)

    End Sub
End Class
