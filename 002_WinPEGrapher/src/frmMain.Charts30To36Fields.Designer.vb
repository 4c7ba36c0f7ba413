Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents IncreaseFontSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecreaseFontSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menAutoOverlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menAutoSurfacing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tcChart_30 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_30 As System.Windows.Forms.Label
    Public WithEvents _lblMax_30 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_31 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_31 As System.Windows.Forms.Label
    Public WithEvents _lblMax_31 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_32 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_32 As System.Windows.Forms.Label
    Public WithEvents _lblMax_32 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_33 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_33 As System.Windows.Forms.Label
    Public WithEvents _lblMax_33 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_34 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_34 As System.Windows.Forms.Label
    Public WithEvents _lblMax_34 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_35 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_35 As System.Windows.Forms.Label
    Public WithEvents _lblMax_35 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_36 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_36 As System.Windows.Forms.Label
    Public WithEvents _lblMax_36 As System.Windows.Forms.Label
End Class
