Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents _lblMin_6 As System.Windows.Forms.Label
    Public WithEvents _lblMax_5 As System.Windows.Forms.Label
    Public WithEvents _lblMin_5 As System.Windows.Forms.Label
    Public WithEvents _lblMax_4 As System.Windows.Forms.Label
    Public WithEvents _lblMin_4 As System.Windows.Forms.Label
    Public WithEvents _lblMax_3 As System.Windows.Forms.Label
    Public WithEvents _lblMin_3 As System.Windows.Forms.Label
    Public WithEvents _lblMax_2 As System.Windows.Forms.Label
    Public WithEvents _lblMin_2 As System.Windows.Forms.Label
    Public WithEvents _lblMax_1 As System.Windows.Forms.Label
    Public WithEvents _lblMin_1 As System.Windows.Forms.Label
    Public WithEvents lblLane As System.Windows.Forms.Label
    Public WithEvents lblZoom As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents _lblMin_0 As System.Windows.Forms.Label
    Public WithEvents _lblMax_0 As System.Windows.Forms.Label
    Public WithEvents menOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menExport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menSchedule As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menELXD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menQuit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menEditMode As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menSnap As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menModuli As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menOther As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menExcel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menTXT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menTestpits As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menSep2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menDisp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menSec As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menAverage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCUSUM_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCUSUM_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCUSUM_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCUSUM_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCUSUM_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCUSUM_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menCUSUMOptions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menConvert As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menToggle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menLabels As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menGD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menModifySections As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menModifyCoring As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menModifyTestPits As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menMod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menEditSections As System.Windows.Forms.ToolStripMenuItem

End Class
