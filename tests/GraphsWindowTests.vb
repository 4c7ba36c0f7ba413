Imports Xunit
Imports Common.lanneRio
Imports Tests.GraphsJobTests
Imports WinPEGrapher

' In frmGraphs: the Data Filter window lives no longer than its form and the list it shows.
<Collection("Road")>
Public Class GraphsWindowTests
    ' A mouse-over variable (d0s) added with Data Filter open closes it, and Data Filter then
    ' lists all four: a Filter Minimum of 0.6 on the d0s row greys its four smaller points; Back closes
    ' the window too, leaving nothing that edits a closed frmGraphs
    <Fact> Public Sub DataFilterClosesWithItsListAndItsForm()
        Dim f As frmFilter = Nothing
        InGraphsOfOne(Sub(g)
                          Pick(g, 1, Excel_LUV.detailLUV.d0s) : Pick(g, 2, Excel_LUV.detailLUV.E1)
                          g.menDataFilter.PerformClick()
                          f = WinPEGrapher.My.MyProject.Forms.frmFilter
                          Pick(g, 5, Excel_LUV.detailLUV.d0s)
                          g._butHideParams_5.PerformClick()
                          Assert.True(f.IsDisposed)
                          g.menDataFilter.PerformClick()
                          f = WinPEGrapher.My.MyProject.Forms.frmFilter
                          Dim k = mouseoverVariables.FindIndex(Function(m) m.title = "D0s"), d = f.dgMOVar
                          Assert.Equal({4, 4}, {mouseoverVariables.Count, d.Rows.Count})
                          d.CurrentCell = d.Rows(k).Cells(3)
                          d.BeginEdit(True)
                          d.EditingControl.Text = "0.6"
                          d.EndEdit()
                          Assert.Equal("6 points shown out of 10 (60%)", g.ToolTip1.GetToolTip(g.lblFilter))
                          g.butOK.PerformClick()
                      End Sub)
        Assert.True(f.IsDisposed)
    End Sub
End Class
