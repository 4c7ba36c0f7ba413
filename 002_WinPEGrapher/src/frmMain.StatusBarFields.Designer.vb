Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Friend WithEvents _tcChart_18 As Steema.TeeChart.TChart
    Friend WithEvents _tcChart_24 As Steema.TeeChart.TChart
    Friend WithEvents tcPlot As Steema.TeeChart.TChart
    Friend WithEvents gbStatus As System.Windows.Forms.GroupBox
    Friend WithEvents sbStatusOff As System.Windows.Forms.StatusStrip
    Friend WithEvents _sbStatusOffEditMode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cbModify As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmSections As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCoring As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTestpits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _sbStatusOff_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusOff_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusOff_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusOff_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusOff_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbZoomCaption As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbZoomExtents As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbZoomOut As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbZoom As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbZoomIn As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents sbStatus As System.Windows.Forms.StatusStrip
    Public WithEvents _sbStatus_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sbStatus_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sbStatus_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sbStatus_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sbStatus_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _sbStatus_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatus_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _tcChart_25 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_25 As System.Windows.Forms.Label
    Public WithEvents _lblMax_25 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_26 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_26 As System.Windows.Forms.Label
    Public WithEvents _lblMax_26 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_27 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_27 As System.Windows.Forms.Label
    Public WithEvents _lblMax_27 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_28 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_28 As System.Windows.Forms.Label
    Public WithEvents _lblMax_28 As System.Windows.Forms.Label
    Friend WithEvents _tcChart_29 As Steema.TeeChart.TChart
    Public WithEvents _lblMin_29 As System.Windows.Forms.Label
    Public WithEvents _lblMax_29 As System.Windows.Forms.Label
    Friend WithEvents _menDisplay_2 As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
