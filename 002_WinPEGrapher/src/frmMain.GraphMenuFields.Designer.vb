Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents menEditTestPits As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menEd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menGraph As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menZoom_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menZoom_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menZoom_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menZoom_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menZoom_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menZoom_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menZoomMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menDisplay_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menCustom As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menSep1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menOverlay As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menUseConfigAll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menUseConfigSame As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menApplyConfig As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menImportConfig As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menOptions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menLane_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menLanes As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menHelpProg As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menTooltips As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menUpdate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menHelpMain As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menAuto As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
#End Region
End Class
