' A dialog for choosing which Detail-table row is overlaid on the main graph. On load it lists the
' candidate rows, marks the current overlay in blue and shows rows already plotted as graphs in
' bold. OK stores the chosen row index in ELXD.overlayGraph, saves the display options and redraws
' the main form.
Option Strict Off
Option Explicit On

Imports Common.lanneRio

Friend Class frmOverlay
    Inherits System.Windows.Forms.Form

    Private Sub butCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub butOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butOK.Click
        Dim response As MsgBoxResult

        ' Bold marks overlays already plotted as graphs, and a node with no font of its own counts
        ' as not plotted.
        If Me.tvOverlays.SelectedNode.NodeFont Is Nothing OrElse Not Me.tvOverlays.SelectedNode.NodeFont.Bold Then
            response = MsgBox("The selected overlay is not visible on the graph. Do you wish to continue?", MsgBoxStyle.YesNo)

            If response = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Node keys are "_" plus the Detail row index, so Mid from position 2 drops the
        ' underscore: key "_12" gives 12.
        ELXD.overlayGraph = CInt(Val(Mid(Me.tvOverlays.SelectedNode.Name, 2)))

        saveDisplayOptions()
        Me.Close()

        'It is also required to update the plot area when overlay graph variable is changed.
        frmMain.Refresh()
    End Sub

    Private Sub frmOverlay_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim iNode As TreeNode

        Me.tvOverlays.Nodes.Clear()

        ' Each Detail row between these two indices becomes one node, keyed by its index and
        ' labelled with its Title.
        For i = Excel_LUV.detailLUV.overlayGranularRPP To Excel_LUV.detailLUV.overlayACN15
            iNode = Me.tvOverlays.Nodes.Add("_" & CStr(i), CStr(Excel.dataCols.Tables("Detail").Rows(i).Item("Title")))

            If i = ELXD.overlayGraph Then 'if it is the graph that is selected 
                iNode.ForeColor = Drawing.Color.Blue
                Me.tvOverlays.SelectedNode = iNode
            Else
                iNode.ForeColor = Drawing.Color.Black
            End If
        Next i

        ' For each plotted graph, the node whose index equals graphSel(i) is made bold, and Exit
        ' For stops at the first match.
        For i = 1 To numGraphs
            For Each zNode As TreeNode In Me.tvOverlays.Nodes
                If graphSel(i) = Val(Mid(zNode.Name, 2)) Then
                    Dim nodeFont As Font = zNode.NodeFont
                    changeBoldFont(nodeFont, Me.tvOverlays.Font)
                    zNode.NodeFont = nodeFont
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Only recolours the nodes; OK reads the tree's SelectedNode, not the blue one.
    ''' </summary>
    Private Sub tvOverlays_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvOverlays.NodeMouseDoubleClick
        Dim iNode As TreeNode

        For Each iNode In Me.tvOverlays.Nodes
            iNode.ForeColor = Drawing.Color.Black
        Next iNode

        e.Node.ForeColor = Drawing.Color.Blue

    End Sub

End Class
