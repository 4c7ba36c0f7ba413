Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents rmbMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menLockSection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menRMBELXD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menRMB_opt_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menRMB_opt_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menRMB_opt_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menRMB_opt_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menRMB_opt_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tcChart_0 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_1 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_2 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_3 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_4 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_5 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_11 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_10 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_9 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_8 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_7 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_6 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_17 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_16 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_15 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_14 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_13 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_12 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_23 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_22 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_21 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_20 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_19 As Steema.TeeChart.TChart
End Class
