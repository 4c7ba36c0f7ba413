Partial Class frmGraphs
    Inherits System.Windows.Forms.Form

    Public WithEvents txtMinPoints As System.Windows.Forms.TextBox
	Public WithEvents _chkStatNetwork_1 As System.Windows.Forms.CheckBox
	Public WithEvents cbStatSection As System.Windows.Forms.ComboBox
	Public WithEvents _chkStatNetwork_0 As System.Windows.Forms.CheckBox
	Public WithEvents Label48 As System.Windows.Forms.Label
	Public WithEvents frmStatOptions As System.Windows.Forms.GroupBox
	Public WithEvents butStats As System.Windows.Forms.Button
	Public WithEvents pbStatNetwork As System.Windows.Forms.ProgressBar
	Public WithEvents _ssTabs_TabPage4 As System.Windows.Forms.TabPage
	Public WithEvents ssTabs As System.Windows.Forms.TabControl
	Public WithEvents menRecent As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menSelectRange As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menAddToProfile As System.Windows.Forms.ToolStripMenuItem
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
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
