Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        '
        '_lblMin_4
        '
        Me._lblMin_4.Location = New System.Drawing.Point(4, 201)
        Me._lblMin_4.Name = "_lblMin_4"
        Me._lblMin_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_4.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_4.TabIndex = 29
        Me._lblMin_4.Text = "0"
        Me._lblMin_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_4.Visible = False
        '
        '_lblMax_3
        '
        Me._lblMax_3.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_3.ForeColor = System.Drawing.Color.White
        Me._lblMax_3.Location = New System.Drawing.Point(4, 149)
        Me._lblMax_3.Name = "_lblMax_3"
        Me._lblMax_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_3.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_3.TabIndex = 26
        Me._lblMax_3.Text = "1000"
        Me._lblMax_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_3.Visible = False
        '
        '_lblMin_3
        '
        Me._lblMin_3.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_3.ForeColor = System.Drawing.Color.White
        Me._lblMin_3.Location = New System.Drawing.Point(4, 169)
        Me._lblMin_3.Name = "_lblMin_3"
        Me._lblMin_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_3.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_3.TabIndex = 25
        Me._lblMin_3.Text = "0"
        Me._lblMin_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_3.Visible = False
        '
        '_lblMax_2
        '
        Me._lblMax_2.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_2.ForeColor = System.Drawing.Color.White
        Me._lblMax_2.Location = New System.Drawing.Point(4, 117)
        Me._lblMax_2.Name = "_lblMax_2"
        Me._lblMax_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_2.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_2.TabIndex = 22
        Me._lblMax_2.Text = "1000"
        Me._lblMax_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_2.Visible = False
        '
        '_lblMin_2
        '
        Me._lblMin_2.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_2.ForeColor = System.Drawing.Color.White
        Me._lblMin_2.Location = New System.Drawing.Point(4, 137)
        Me._lblMin_2.Name = "_lblMin_2"
        Me._lblMin_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_2.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_2.TabIndex = 21
        Me._lblMin_2.Text = "0"
        Me._lblMin_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_2.Visible = False
        '
        '_lblMax_1
        '
        Me._lblMax_1.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_1.ForeColor = System.Drawing.Color.White
        Me._lblMax_1.Location = New System.Drawing.Point(4, 85)
        Me._lblMax_1.Name = "_lblMax_1"
        Me._lblMax_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_1.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_1.TabIndex = 18
        Me._lblMax_1.Text = "1000"
        Me._lblMax_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_1.Visible = False
        '
        '_lblMin_1
        '
        Me._lblMin_1.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_1.ForeColor = System.Drawing.Color.White
        Me._lblMin_1.Location = New System.Drawing.Point(4, 105)
        Me._lblMin_1.Name = "_lblMin_1"
        Me._lblMin_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_1.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_1.TabIndex = 17
        Me._lblMin_1.Text = "0"
        Me._lblMin_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_1.Visible = False
        '
        'lblLane
        '
        Me.lblLane.BackColor = System.Drawing.Color.White
        Me.lblLane.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLane.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLane.ForeColor = System.Drawing.Color.Blue
        Me.lblLane.Location = New System.Drawing.Point(0, 41)
        Me.lblLane.Name = "lblLane"
        Me.lblLane.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLane.Size = New System.Drawing.Size(53, 9)
        Me.lblLane.TabIndex = 5
        Me.lblLane.Text = "LANE: "
        Me.lblLane.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblLane.Visible = False
        '
        'lblZoom
        '
        Me.lblZoom.BackColor = System.Drawing.Color.White
        Me.lblZoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZoom.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoom.ForeColor = System.Drawing.Color.Red
        Me.lblZoom.Location = New System.Drawing.Point(0, 33)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZoom.Size = New System.Drawing.Size(53, 9)
        Me.lblZoom.TabIndex = 4
        Me.lblZoom.Text = "ZOOMED"
        Me.lblZoom.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblZoom.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(100, 25)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(217, 17)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "PAVEMENT STRUCTURAL EVALUATION: "
        Me.lblTitle.Visible = False
        '
        '_lblMin_0
        '
        Me._lblMin_0.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_0.ForeColor = System.Drawing.Color.White
        Me._lblMin_0.Location = New System.Drawing.Point(4, 73)
        Me._lblMin_0.Name = "_lblMin_0"
        Me._lblMin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_0.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_0.TabIndex = 2
        Me._lblMin_0.Text = "0"
        Me._lblMin_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_0.Visible = False
        '
        '_lblMax_0
        '
        Me._lblMax_0.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_0.ForeColor = System.Drawing.Color.White
        Me._lblMax_0.Location = New System.Drawing.Point(4, 53)
        Me._lblMax_0.Name = "_lblMax_0"
        Me._lblMax_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_0.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_0.TabIndex = 1
        Me._lblMax_0.Text = "1000"
        Me._lblMax_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_0.Visible = False
        '
        '_menCUSUM_0
        '
        Me._menCUSUM_0.Name = "_menCUSUM_0"
        Me._menCUSUM_0.Size = New System.Drawing.Size(225, 22)
        Me._menCUSUM_0.Text = "&Standard - Null Transform"
        '
        '_menCUSUM_1
        '
        Me._menCUSUM_1.Name = "_menCUSUM_1"
        Me._menCUSUM_1.Size = New System.Drawing.Size(225, 22)
        Me._menCUSUM_1.Text = "Standard - &Log 10"
        '
        '_menCUSUM_2
        '
        Me._menCUSUM_2.Name = "_menCUSUM_2"
        Me._menCUSUM_2.Size = New System.Drawing.Size(225, 22)
        Me._menCUSUM_2.Text = "Standard - S&quare Root"
        '
        '_menCUSUM_3
        '
        Me._menCUSUM_3.Name = "_menCUSUM_3"
        Me._menCUSUM_3.Size = New System.Drawing.Size(225, 22)
        Me._menCUSUM_3.Text = "Segmented - &Null Transform"
        '
        '_menCUSUM_4
        '
        Me._menCUSUM_4.Name = "_menCUSUM_4"
        Me._menCUSUM_4.Size = New System.Drawing.Size(225, 22)
        Me._menCUSUM_4.Text = "Segmented - Lo&g 10"
        '
        '_menCUSUM_5
        '
        Me._menCUSUM_5.Name = "_menCUSUM_5"
        Me._menCUSUM_5.Size = New System.Drawing.Size(225, 22)
        Me._menCUSUM_5.Text = "Segmented - Square &Root"
        '
        '_menDisplay_0
        '
        Me._menDisplay_0.Name = "_menDisplay_0"
        Me._menDisplay_0.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_0.Text = "Moduli"
        '
        '_menDisplay_1
        '
        Me._menDisplay_1.Name = "_menDisplay_1"
        Me._menDisplay_1.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_1.Text = "Granular Overlay"
        '
        '_menDisplay_3
        '
        Me._menDisplay_3.Name = "_menDisplay_3"
        Me._menDisplay_3.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_3.Text = "AC Overlay"
        '
        '_menDisplay_4
        '
        Me._menDisplay_4.Name = "_menDisplay_4"
        Me._menDisplay_4.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_4.Text = "NZ Precedent"
        '
        '_menDisplay_5
        '
        Me._menDisplay_5.Name = "_menDisplay_5"
        Me._menDisplay_5.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_5.Text = "New Construction"
        '
        '_menDisplay_6
        '
        Me._menDisplay_6.Name = "_menDisplay_6"
        Me._menDisplay_6.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_6.Text = "Reconstruction"
        '
        '_menDisplay_7
        '
        Me._menDisplay_7.Name = "_menDisplay_7"
        Me._menDisplay_7.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_7.Text = "Life Prediction - Total MESA"
        '
        '_menDisplay_8
        '
        Me._menDisplay_8.Name = "_menDisplay_8"
        Me._menDisplay_8.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_8.Text = "Life Prediction - Remaining MESA"
        '
        '_menDisplay_9
        '
        Me._menDisplay_9.Name = "_menDisplay_9"
        Me._menDisplay_9.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_9.Text = "Life Prediction - Total &Life"
        '
        '_menDisplay_10
        '
        Me._menDisplay_10.Name = "_menDisplay_10"
        Me._menDisplay_10.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_10.Text = "Life Prediction - Remaining Life"
        '
        'menEditSections
        '
        Me.menEditSections.Name = "menEditSections"
        Me.menEditSections.Size = New System.Drawing.Size(118, 22)
        Me.menEditSections.Text = "&Sections"
        '
        'menEditTestPits
        '
        Me.menEditTestPits.Name = "menEditTestPits"
        Me.menEditTestPits.Size = New System.Drawing.Size(118, 22)
        Me.menEditTestPits.Text = "&Test Pits"
        '
        '_menLane_0
        '
        Me._menLane_0.Name = "_menLane_0"
        Me._menLane_0.Size = New System.Drawing.Size(121, 22)
        Me._menLane_0.Text = "&All Lanes"
        '
        '_menLane_1
        '
        Me._menLane_1.Name = "_menLane_1"
        Me._menLane_1.Size = New System.Drawing.Size(121, 22)
        Me._menLane_1.Text = "Lane &1"
        '
        '_menLane_2
        '
        Me._menLane_2.Name = "_menLane_2"
        Me._menLane_2.Size = New System.Drawing.Size(121, 22)
        Me._menLane_2.Text = "Lane &2"
        '
        '_menLane_3
        '
        Me._menLane_3.Name = "_menLane_3"
        Me._menLane_3.Size = New System.Drawing.Size(121, 22)
        Me._menLane_3.Text = "Lane &3"
        '
        '_menLane_4
        '
        Me._menLane_4.Name = "_menLane_4"
        Me._menLane_4.Size = New System.Drawing.Size(121, 22)
        Me._menLane_4.Text = "Lane &4"
        '
        '_menLane_5
        '
        Me._menLane_5.Name = "_menLane_5"
        Me._menLane_5.Size = New System.Drawing.Size(121, 22)
        Me._menLane_5.Text = "Lane &5"
        '
        '_menLane_6
        '
        Me._menLane_6.Name = "_menLane_6"
        Me._menLane_6.Size = New System.Drawing.Size(121, 22)
        Me._menLane_6.Text = "Lane &6"
        '
        '_menLane_7
        '
        Me._menLane_7.Name = "_menLane_7"
        Me._menLane_7.Size = New System.Drawing.Size(121, 22)
        Me._menLane_7.Text = "Lane &7"
        '
        '_menLane_8
        '
        Me._menLane_8.Name = "_menLane_8"
        Me._menLane_8.Size = New System.Drawing.Size(121, 22)
        Me._menLane_8.Text = "Lane &8"
        '
        '_menLane_9
        '
        Me._menLane_9.Name = "_menLane_9"
        Me._menLane_9.Size = New System.Drawing.Size(121, 22)
        Me._menLane_9.Text = "Lane &9"
        '
        '_menLane_10
        '
        Me._menLane_10.Name = "_menLane_10"
        Me._menLane_10.Size = New System.Drawing.Size(121, 22)
        Me._menLane_10.Text = "Lane 1&0"
        '
        'menModifySections
        '
        Me.menModifySections.Checked = True
        Me.menModifySections.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menModifySections.Name = "menModifySections"
        Me.menModifySections.Size = New System.Drawing.Size(118, 22)
        Me.menModifySections.Text = "&Sections"
        '
        'menModifyCoring
        '
        Me.menModifyCoring.Name = "menModifyCoring"
        Me.menModifyCoring.Size = New System.Drawing.Size(118, 22)
        Me.menModifyCoring.Text = "&Coring"
        '
        'menModifyTestPits
        '
        Me.menModifyTestPits.Name = "menModifyTestPits"
        Me.menModifyTestPits.Size = New System.Drawing.Size(118, 22)
        Me.menModifyTestPits.Text = "&Test Pits"
        '
        'menUseConfigAll
        '
        Me.menUseConfigAll.Name = "menUseConfigAll"
        Me.menUseConfigAll.Size = New System.Drawing.Size(208, 22)
        Me.menUseConfigAll.Text = "All Files"
        '
        'menUseConfigSame
        '
        Me.menUseConfigSame.Name = "menUseConfigSame"
        Me.menUseConfigSame.Size = New System.Drawing.Size(208, 22)
        Me.menUseConfigSame.Text = "Files with Same Surfacing"
        '
        '_menZoom_0
        '
        Me._menZoom_0.Name = "_menZoom_0"
        Me._menZoom_0.Size = New System.Drawing.Size(146, 22)
        Me._menZoom_0.Text = "Zoom &In"
        '
        '_menZoom_1
        '
        Me._menZoom_1.Name = "_menZoom_1"
        Me._menZoom_1.Size = New System.Drawing.Size(146, 22)
        Me._menZoom_1.Text = "Zoom &Out"
        '
        '_menZoom_2
        '
        Me._menZoom_2.Name = "_menZoom_2"
        Me._menZoom_2.Size = New System.Drawing.Size(146, 22)
        Me._menZoom_2.Text = "Zoom &Define"
        '
        '_menZoom_3
        '
        Me._menZoom_3.Name = "_menZoom_3"
        Me._menZoom_3.Size = New System.Drawing.Size(146, 22)
        Me._menZoom_3.Text = "Zoom &Extents"
        '
        '_menZoom_4
        '
        Me._menZoom_4.Name = "_menZoom_4"
        Me._menZoom_4.Size = New System.Drawing.Size(146, 22)
        Me._menZoom_4.Text = "Zoom &1 km"
        '
        '_menZoom_5
        '
        Me._menZoom_5.Name = "_menZoom_5"
        Me._menZoom_5.Size = New System.Drawing.Size(146, 22)
        Me._menZoom_5.Text = "&Grid Mode"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menFile, Me.menGraph, Me.menZoomMenu, Me.menOptions, Me.menLanes, Me.menHelpMain, Me.menAuto})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1077, 24)
        Me.MainMenu1.TabIndex = 113
        '
        'menFile
        '
        Me.menFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menOpen, Me.menPrint, Me.menExport, Me.menSchedule, Me.menELXD, Me.menQuit})
        Me.menFile.Name = "menFile"
        Me.menFile.Size = New System.Drawing.Size(37, 20)
        Me.menFile.Text = "&File"
        '
        'menOpen
        '
        Me.menOpen.Name = "menOpen"
        Me.menOpen.Size = New System.Drawing.Size(161, 22)
        Me.menOpen.Text = "&Open"
        '
        'menPrint
        '
        Me.menPrint.Name = "menPrint"
        Me.menPrint.Size = New System.Drawing.Size(161, 22)
        Me.menPrint.Text = "&Print"
        '
        'menExport
        '
        Me.menExport.Name = "menExport"
        Me.menExport.Size = New System.Drawing.Size(161, 22)
        Me.menExport.Text = "E&xport to Picture"
        '
        'menSchedule
        '
        Me.menSchedule.Name = "menSchedule"
        Me.menSchedule.Size = New System.Drawing.Size(161, 22)
        Me.menSchedule.Text = "&Schedule"
        '
        'menELXD
        '
        Me.menELXD.Name = "menELXD"
        Me.menELXD.Size = New System.Drawing.Size(161, 22)
        Me.menELXD.Text = "&Refresh Sections"
        '
        'menQuit
        '
        Me.menQuit.Name = "menQuit"
        Me.menQuit.Size = New System.Drawing.Size(161, 22)
        Me.menQuit.Text = "&Exit Program"
        '
        'menGraph
        '
        Me.menGraph.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menEditMode, Me.menSnap, Me.menModuli, Me.menOther, Me.menExcel, Me.menTXT, Me.menTestpits, Me.menSep2, Me.menGD, Me.menMod, Me.menEd})
        Me.menGraph.Name = "menGraph"
        Me.menGraph.Size = New System.Drawing.Size(61, 20)
        Me.menGraph.Text = "&Options"
        '
        'menEditMode
        '
        Me.menEditMode.Checked = True
        Me.menEditMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menEditMode.Name = "menEditMode"
        Me.menEditMode.Size = New System.Drawing.Size(197, 22)
        Me.menEditMode.Text = "E&dit Mode"
        '
        'menSnap
        '
        Me.menSnap.Checked = True
        Me.menSnap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menSnap.Name = "menSnap"
        Me.menSnap.Size = New System.Drawing.Size(197, 22)
        Me.menSnap.Text = "&Snap to Midpoints"
        '
        'menModuli
        '
        Me.menModuli.Name = "menModuli"
        Me.menModuli.Size = New System.Drawing.Size(197, 22)
        Me.menModuli.Text = "Moduli &Plot"
        '
        'menOther
        '
        Me.menOther.Name = "menOther"
        Me.menOther.Size = New System.Drawing.Size(197, 22)
        Me.menOther.Text = "S&tatistics and Diagnosis"
        '
        'menExcel
        '
        Me.menExcel.Name = "menExcel"
        Me.menExcel.Size = New System.Drawing.Size(197, 22)
        Me.menExcel.Text = "Show Detail &XLS File"
        '
        'menTXT
        '
        Me.menTXT.Name = "menTXT"
        Me.menTXT.Size = New System.Drawing.Size(197, 22)
        Me.menTXT.Text = "Show T&XT File"
        '
        'menTestpits
        '
        Me.menTestpits.Name = "menTestpits"
        Me.menTestpits.Size = New System.Drawing.Size(197, 22)
        Me.menTestpits.Text = "&Locate Test Pit Sites"
        '
        'menSep2
        '
        Me.menSep2.Name = "menSep2"
        Me.menSep2.Size = New System.Drawing.Size(194, 6)
        '
        'menGD
        '
        Me.menGD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menDisp, Me.menSec, Me.menAverage, Me.menCUSUMOptions, Me.menConvert, Me.menToggle, Me.menLabels, Me.IncreaseFontSizeToolStripMenuItem, Me.DecreaseFontSizeToolStripMenuItem})
        Me.menGD.Name = "menGD"
        Me.menGD.Size = New System.Drawing.Size(197, 22)
        Me.menGD.Text = "&Display"
        '
        'menDisp
        '
        Me.menDisp.Name = "menDisp"
        Me.menDisp.Size = New System.Drawing.Size(236, 22)
        Me.menDisp.Text = "&Display Crosshairs"
        '
        'menSec
        '
        Me.menSec.Name = "menSec"
        Me.menSec.Size = New System.Drawing.Size(236, 22)
        Me.menSec.Text = "Display &Sections"
        '
        'menAverage
        '
        Me.menAverage.Name = "menAverage"
        Me.menAverage.Size = New System.Drawing.Size(236, 22)
        Me.menAverage.Text = "Display &Percentiles"
        '
        'menCUSUMOptions
        '
        Me.menCUSUMOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menCUSUM_0, Me._menCUSUM_1, Me._menCUSUM_2, Me._menCUSUM_3, Me._menCUSUM_4, Me._menCUSUM_5})
        Me.menCUSUMOptions.Name = "menCUSUMOptions"
        Me.menCUSUMOptions.Size = New System.Drawing.Size(236, 22)
        Me.menCUSUMOptions.Text = "Display &CUSUM"
        '
        'menConvert
        '
        Me.menConvert.Name = "menConvert"
        Me.menConvert.Size = New System.Drawing.Size(236, 22)
        Me.menConvert.Text = "Convert to S&quare Wave Graph"
        '
        'menToggle
        '
        Me.menToggle.Name = "menToggle"
        Me.menToggle.Size = New System.Drawing.Size(236, 22)
        Me.menToggle.Text = "Set &Background to White"
        '
        'menLabels
        '
        Me.menLabels.Name = "menLabels"
        Me.menLabels.Size = New System.Drawing.Size(236, 22)
        Me.menLabels.Text = "Show &Graph Labels"
        '
        'IncreaseFontSizeToolStripMenuItem
        '
        Me.IncreaseFontSizeToolStripMenuItem.Name = "IncreaseFontSizeToolStripMenuItem"
        Me.IncreaseFontSizeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.IncreaseFontSizeToolStripMenuItem.Text = "Increase Font Size   (+)"
        '
        'DecreaseFontSizeToolStripMenuItem
        '
        Me.DecreaseFontSizeToolStripMenuItem.Name = "DecreaseFontSizeToolStripMenuItem"
        Me.DecreaseFontSizeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.DecreaseFontSizeToolStripMenuItem.Text = "Decrease Font Size   (-)"
        '
        'menMod
        '
        Me.menMod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menModifySections, Me.menModifyCoring, Me.menModifyTestPits})
        Me.menMod.Name = "menMod"
        Me.menMod.Size = New System.Drawing.Size(197, 22)
        Me.menMod.Text = "&Modify"
        '
        'menEd
        '
        Me.menEd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menEditSections, Me.menEditTestPits})
        Me.menEd.Name = "menEd"
        Me.menEd.Size = New System.Drawing.Size(197, 22)
        Me.menEd.Text = "&Edit"
        '
        'menZoomMenu
        '
        Me.menZoomMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menZoom_0, Me._menZoom_1, Me._menZoom_2, Me._menZoom_3, Me._menZoom_4, Me._menZoom_5})
        Me.menZoomMenu.Name = "menZoomMenu"
        Me.menZoomMenu.Size = New System.Drawing.Size(51, 20)
        Me.menZoomMenu.Text = "&Zoom"
        '
        'menOptions
        '
        Me.menOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menDisplay_0, Me._menDisplay_1, Me._menDisplay_2, Me._menDisplay_3, Me._menDisplay_4, Me._menDisplay_5, Me._menDisplay_6, Me._menDisplay_7, Me._menDisplay_8, Me._menDisplay_9, Me._menDisplay_10, Me.menCustom, Me.menSep1, Me.menOverlay, Me.menApplyConfig, Me.menImportConfig})
        Me.menOptions.Name = "menOptions"
        Me.menOptions.Size = New System.Drawing.Size(93, 20)
        Me.menOptions.Text = "&Configuration"
        '
        '_menDisplay_2
        '
        Me._menDisplay_2.Enabled = False
        Me._menDisplay_2.Name = "_menDisplay_2"
        Me._menDisplay_2.Size = New System.Drawing.Size(252, 22)
        Me._menDisplay_2.Text = "CURRENTLY UNUSED"
        Me._menDisplay_2.Visible = False
        '
        'menCustom
        '
        Me.menCustom.Name = "menCustom"
        Me.menCustom.Size = New System.Drawing.Size(252, 22)
        Me.menCustom.Text = "Custom"
        '
        'menSep1
        '
        Me.menSep1.Name = "menSep1"
        Me.menSep1.Size = New System.Drawing.Size(249, 6)
        '
        'menOverlay
        '
        Me.menOverlay.Name = "menOverlay"
        Me.menOverlay.Size = New System.Drawing.Size(252, 22)
        Me.menOverlay.Text = "Change Overlay Graph"
        '
        'menApplyConfig
        '
        Me.menApplyConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menUseConfigAll, Me.menUseConfigSame})
        Me.menApplyConfig.Name = "menApplyConfig"
        Me.menApplyConfig.Size = New System.Drawing.Size(252, 22)
        Me.menApplyConfig.Text = "Apply Settings to Network"
        '
        'menImportConfig
        '
        Me.menImportConfig.Name = "menImportConfig"
        Me.menImportConfig.Size = New System.Drawing.Size(252, 22)
        Me.menImportConfig.Text = "Import Recent Settings"
        '
        'menLanes
        '
        Me.menLanes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menLane_0, Me._menLane_1, Me._menLane_2, Me._menLane_3, Me._menLane_4, Me._menLane_5, Me._menLane_6, Me._menLane_7, Me._menLane_8, Me._menLane_9, Me._menLane_10})
        Me.menLanes.Name = "menLanes"
        Me.menLanes.Size = New System.Drawing.Size(49, 20)
        Me.menLanes.Text = "&Lanes"
        '
        'menHelpMain
        '
        Me.menHelpMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menHelpProg, Me.menTooltips, Me.menUpdate, Me.menHelp, Me.menAbout})
        Me.menHelpMain.Name = "menHelpMain"
        Me.menHelpMain.Size = New System.Drawing.Size(44, 20)
        Me.menHelpMain.Text = "&Help"
        '
        'menHelpProg
        '
        Me.menHelpProg.Name = "menHelpProg"
        Me.menHelpProg.Size = New System.Drawing.Size(225, 22)
        Me.menHelpProg.Text = "&Program Help"
        '
        'menTooltips
        '
        Me.menTooltips.Name = "menTooltips"
        Me.menTooltips.Size = New System.Drawing.Size(225, 22)
        Me.menTooltips.Text = "View &Parameter Explanations"
        '
        'menUpdate
        '
        Me.menUpdate.Name = "menUpdate"
        Me.menUpdate.Size = New System.Drawing.Size(225, 22)
        Me.menUpdate.Text = "&Check for Update"
        '
        'menHelp
        '
        Me.menHelp.Enabled = False
        Me.menHelp.Name = "menHelp"
        Me.menHelp.Size = New System.Drawing.Size(225, 22)
        Me.menHelp.Text = "&Online Help"
        '
        'menAbout
        '
        Me.menAbout.Name = "menAbout"
        Me.menAbout.Size = New System.Drawing.Size(225, 22)
        Me.menAbout.Text = "&About"
        '
        'menAuto
        '
        Me.menAuto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menAutoOverlay, Me.menAutoSurfacing})
        Me.menAuto.Name = "menAuto"
        Me.menAuto.Size = New System.Drawing.Size(87, 20)
        Me.menAuto.Text = "&Auto Section"
        '
        'menAutoOverlay
        '
        Me.menAutoOverlay.Name = "menAutoOverlay"
        Me.menAutoOverlay.Size = New System.Drawing.Size(218, 22)
        Me.menAutoOverlay.Text = "By Selected Overlay Option"
        '
        'menAutoSurfacing
        '
        Me.menAutoSurfacing.Name = "menAutoSurfacing"
        Me.menAutoSurfacing.Size = New System.Drawing.Size(218, 22)
        Me.menAutoSurfacing.Text = "Based on Existing Surfacing"
        '
        'rmbMenu
        '
        Me.rmbMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menLockSection, Me.menRMBELXD, Me._menRMB_opt_0, Me.ZoomToolStripMenuItem})
        Me.rmbMenu.Name = "ContextMenuStrip1"
        Me.rmbMenu.Size = New System.Drawing.Size(161, 92)
        '
        'menLockSection
        '
        Me.menLockSection.Name = "menLockSection"
        Me.menLockSection.Size = New System.Drawing.Size(160, 22)
        Me.menLockSection.Text = "Lock Section"
        '
        'menRMBELXD
        '
        Me.menRMBELXD.Name = "menRMBELXD"
        Me.menRMBELXD.Size = New System.Drawing.Size(160, 22)
        Me.menRMBELXD.Text = "Refresh Sections"
        '
        '_menRMB_opt_0
        '
        Me._menRMB_opt_0.Name = "_menRMB_opt_0"
        Me._menRMB_opt_0.Size = New System.Drawing.Size(160, 22)
        Me._menRMB_opt_0.Text = "View Data"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menRMB_opt_1, Me._menRMB_opt_2, Me._menRMB_opt_3, Me._menRMB_opt_4})
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        '_menRMB_opt_1
        '
        Me._menRMB_opt_1.Name = "_menRMB_opt_1"
        Me._menRMB_opt_1.Size = New System.Drawing.Size(129, 22)
        Me._menRMB_opt_1.Text = "Zoom In"
        '
        '_menRMB_opt_2
        '
        Me._menRMB_opt_2.Name = "_menRMB_opt_2"
        Me._menRMB_opt_2.Size = New System.Drawing.Size(129, 22)
        Me._menRMB_opt_2.Text = "Zoom Out"
        '
        '_menRMB_opt_3
        '
        Me._menRMB_opt_3.Name = "_menRMB_opt_3"
        Me._menRMB_opt_3.Size = New System.Drawing.Size(129, 22)
        Me._menRMB_opt_3.Text = "Specify"
        '
        '_menRMB_opt_4
        '
        Me._menRMB_opt_4.Name = "_menRMB_opt_4"
        Me._menRMB_opt_4.Size = New System.Drawing.Size(129, 22)
        Me._menRMB_opt_4.Text = "1 km"
        '
        '_tcChart_0
        '
        Me._tcChart_0.Aspect.View3D = False
        Me._tcChart_0.Axes.Left.Automatic = False
        Me._tcChart_0.Axes.Left.AutomaticMaximum = False
        Me._tcChart_0.Axes.Left.AutomaticMinimum = False
        Me._tcChart_0.Axes.Left.Maximum = 1000.0R
        Me._tcChart_0.Axes.Left.Minimum = 0.0R
        Me._tcChart_0.Axes.Visible = False
        Me._tcChart_0.Header.AdjustFrame = False
        Me._tcChart_0.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_0.Header.Bottom = 21
        Me._tcChart_0.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_0.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_0.Header.CustomPosition = True
        Me._tcChart_0.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_0.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_0.Header.Font.Name = "Calibri"
        Me._tcChart_0.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_0.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_0.Header.Font.Size = 11
        Me._tcChart_0.Header.Font.SizeFloat = 11.0!
        Me._tcChart_0.Header.Left = 0
        Me._tcChart_0.Header.Lines = New String() {"Title"}
        Me._tcChart_0.Header.Pen.Transparency = 50
        Me._tcChart_0.Header.Right = 160
        Me._tcChart_0.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_0.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_0.Header.Top = 0
        Me._tcChart_0.Legend.Visible = False
        Me._tcChart_0.Location = New System.Drawing.Point(103, 53)
        Me._tcChart_0.Name = "_tcChart_0"
        Me._tcChart_0.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
        Me._tcChart_0.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_0.Panel.Brush.Gradient.Visible = False
        Me._tcChart_0.Panel.MarginBottom = 0.0R
        Me._tcChart_0.Panel.MarginLeft = 0.0R
        Me._tcChart_0.Panel.MarginRight = 0.0R
        Me._tcChart_0.Panel.MarginTop = 0.0R
        Me._tcChart_0.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_0.TabIndex = 115
        Me._tcChart_0.Visible = False
        Me._tcChart_0.Walls.Visible = False
        '
        '_tcChart_1
        '
        Me._tcChart_1.Aspect.View3D = False
        Me._tcChart_1.Axes.Left.Automatic = False
        Me._tcChart_1.Axes.Left.AutomaticMaximum = False
        Me._tcChart_1.Axes.Left.AutomaticMinimum = False
        Me._tcChart_1.Axes.Left.Maximum = 1000.0R
        Me._tcChart_1.Axes.Left.Minimum = 0.0R
        Me._tcChart_1.Axes.Visible = False
        Me._tcChart_1.Header.AdjustFrame = False
        Me._tcChart_1.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_1.Header.Bottom = 21
        Me._tcChart_1.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_1.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_1.Header.CustomPosition = True
        Me._tcChart_1.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_1.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_1.Header.Font.Name = "Calibri"
        Me._tcChart_1.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_1.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_1.Header.Font.Size = 11
        Me._tcChart_1.Header.Font.SizeFloat = 11.0!
        Me._tcChart_1.Header.Left = 0
        Me._tcChart_1.Header.Lines = New String() {"Title"}
        Me._tcChart_1.Header.Pen.Transparency = 50
        Me._tcChart_1.Header.Right = 160
        Me._tcChart_1.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_1.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_1.Header.Top = 0
        Me._tcChart_1.Legend.Visible = False
        Me._tcChart_1.Location = New System.Drawing.Point(103, 85)
        Me._tcChart_1.Name = "_tcChart_1"
        Me._tcChart_1.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
        Me._tcChart_1.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_1.Panel.Brush.Gradient.Visible = False
        Me._tcChart_1.Panel.MarginBottom = 0.0R
        Me._tcChart_1.Panel.MarginLeft = 0.0R
        Me._tcChart_1.Panel.MarginRight = 0.0R
        Me._tcChart_1.Panel.MarginTop = 0.0R
        Me._tcChart_1.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_1.TabIndex = 116
        Me._tcChart_1.Visible = False
        Me._tcChart_1.Walls.Visible = False
        '
        '_tcChart_2
        '
        Me._tcChart_2.Aspect.View3D = False
        Me._tcChart_2.Axes.Left.Automatic = False
        Me._tcChart_2.Axes.Left.AutomaticMaximum = False
        Me._tcChart_2.Axes.Left.AutomaticMinimum = False
        Me._tcChart_2.Axes.Left.Maximum = 1000.0R
        Me._tcChart_2.Axes.Left.Minimum = 0.0R
        Me._tcChart_2.Axes.Visible = False
        Me._tcChart_2.Header.AdjustFrame = False
        Me._tcChart_2.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_2.Header.Bottom = 21
        Me._tcChart_2.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_2.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_2.Header.CustomPosition = True
        Me._tcChart_2.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_2.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_2.Header.Font.Name = "Calibri"
        Me._tcChart_2.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_2.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_2.Header.Font.Size = 11
        Me._tcChart_2.Header.Font.SizeFloat = 11.0!
        Me._tcChart_2.Header.Left = 0
        Me._tcChart_2.Header.Lines = New String() {"Title"}
        Me._tcChart_2.Header.Pen.Transparency = 50
        Me._tcChart_2.Header.Right = 160
        Me._tcChart_2.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_2.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_2.Header.Top = 0
        Me._tcChart_2.Legend.Visible = False
        Me._tcChart_2.Location = New System.Drawing.Point(103, 117)
        Me._tcChart_2.Name = "_tcChart_2"
        Me._tcChart_2.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
        Me._tcChart_2.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_2.Panel.Brush.Gradient.Visible = False
        Me._tcChart_2.Panel.MarginBottom = 0.0R
        Me._tcChart_2.Panel.MarginLeft = 0.0R
        Me._tcChart_2.Panel.MarginRight = 0.0R
        Me._tcChart_2.Panel.MarginTop = 0.0R
        Me._tcChart_2.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_2.TabIndex = 117
        Me._tcChart_2.Visible = False
        Me._tcChart_2.Walls.Visible = False
        '
        '_tcChart_3
        '
        Me._tcChart_3.Aspect.View3D = False
        Me._tcChart_3.Axes.Left.Automatic = False
        Me._tcChart_3.Axes.Left.AutomaticMaximum = False
        Me._tcChart_3.Axes.Left.AutomaticMinimum = False
        Me._tcChart_3.Axes.Left.Maximum = 1000.0R
        Me._tcChart_3.Axes.Left.Minimum = 0.0R
        Me._tcChart_3.Axes.Visible = False
        Me._tcChart_3.Header.AdjustFrame = False
        Me._tcChart_3.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_3.Header.Bottom = 21
        Me._tcChart_3.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_3.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_3.Header.CustomPosition = True
        Me._tcChart_3.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_3.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_3.Header.Font.Name = "Calibri"
        Me._tcChart_3.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_3.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_3.Header.Font.Size = 11
        Me._tcChart_3.Header.Font.SizeFloat = 11.0!
        Me._tcChart_3.Header.Left = 0
        Me._tcChart_3.Header.Lines = New String() {"Title"}
        Me._tcChart_3.Header.Pen.Transparency = 50
        Me._tcChart_3.Header.Right = 160
        Me._tcChart_3.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_3.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_3.Header.Top = 0
        Me._tcChart_3.Legend.Visible = False
        Me._tcChart_3.Location = New System.Drawing.Point(103, 149)
        Me._tcChart_3.Name = "_tcChart_3"
        Me._tcChart_3.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
        Me._tcChart_3.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_3.Panel.Brush.Gradient.Visible = False
        Me._tcChart_3.Panel.MarginBottom = 0.0R
        Me._tcChart_3.Panel.MarginLeft = 0.0R
        Me._tcChart_3.Panel.MarginRight = 0.0R
        Me._tcChart_3.Panel.MarginTop = 0.0R
        Me._tcChart_3.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_3.TabIndex = 118
        Me._tcChart_3.Visible = False
        Me._tcChart_3.Walls.Visible = False
        '
        '_tcChart_4
        '
        Me._tcChart_4.Aspect.View3D = False
        Me._tcChart_4.Axes.Left.Automatic = False
        Me._tcChart_4.Axes.Left.AutomaticMaximum = False
        Me._tcChart_4.Axes.Left.AutomaticMinimum = False
        Me._tcChart_4.Axes.Left.Maximum = 1000.0R
        Me._tcChart_4.Axes.Left.Minimum = 0.0R
        Me._tcChart_4.Axes.Visible = False
        Me._tcChart_4.Header.AdjustFrame = False
        Me._tcChart_4.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_4.Header.Bottom = 21
        Me._tcChart_4.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_4.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_4.Header.CustomPosition = True
        Me._tcChart_4.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_4.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_4.Header.Font.Name = "Calibri"
        Me._tcChart_4.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_4.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_4.Header.Font.Size = 11
        Me._tcChart_4.Header.Font.SizeFloat = 11.0!
        Me._tcChart_4.Header.Left = 0
        Me._tcChart_4.Header.Lines = New String() {"Title"}
        Me._tcChart_4.Header.Pen.Transparency = 50
        Me._tcChart_4.Header.Right = 160
        Me._tcChart_4.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_4.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_4.Header.Top = 0
        Me._tcChart_4.Legend.Visible = False
        Me._tcChart_4.Location = New System.Drawing.Point(103, 181)
        Me._tcChart_4.Name = "_tcChart_4"
        Me._tcChart_4.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
        Me._tcChart_4.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_4.Panel.Brush.Gradient.Visible = False
        Me._tcChart_4.Panel.MarginBottom = 0.0R
        Me._tcChart_4.Panel.MarginLeft = 0.0R
        Me._tcChart_4.Panel.MarginRight = 0.0R
        Me._tcChart_4.Panel.MarginTop = 0.0R
        Me._tcChart_4.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_4.TabIndex = 119
        Me._tcChart_4.Visible = False
        Me._tcChart_4.Walls.Visible = False
        '
        '_tcChart_5
        '
        Me._tcChart_5.Aspect.View3D = False
        Me._tcChart_5.Axes.Left.Automatic = False
        Me._tcChart_5.Axes.Left.AutomaticMaximum = False
        Me._tcChart_5.Axes.Left.AutomaticMinimum = False
        Me._tcChart_5.Axes.Left.Maximum = 1000.0R
        Me._tcChart_5.Axes.Left.Minimum = 0.0R
        Me._tcChart_5.Axes.Visible = False
        Me._tcChart_5.Header.AdjustFrame = False
        Me._tcChart_5.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_5.Header.Bottom = 21
        Me._tcChart_5.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_5.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_5.Header.CustomPosition = True
        Me._tcChart_5.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_5.Header.Font.Brush.Gradient.Transparency = 50
    End Sub
#End Region
End Class
