Partial Class frmGraphs
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._chkAxisAuto_3 = New System.Windows.Forms.CheckBox
		Me._chkAxisAuto_2 = New System.Windows.Forms.CheckBox
		Me._chkAxisAuto_1 = New System.Windows.Forms.CheckBox
		Me._chkAxisAuto_0 = New System.Windows.Forms.CheckBox
		Me.butApply = New System.Windows.Forms.Button
		Me.butResetCrop = New System.Windows.Forms.Button
		Me._butMaximise_0 = New System.Windows.Forms.Button
		Me.chkLogScaleY = New System.Windows.Forms.CheckBox
		Me.chkLine = New System.Windows.Forms.CheckBox
		Me.chkNetwork = New System.Windows.Forms.CheckBox
		Me.chkNormalise = New System.Windows.Forms.CheckBox
		Me.chkHistogram = New System.Windows.Forms.CheckBox
		Me.chkTotalMouseover = New System.Windows.Forms.CheckBox
		Me._chkTotalGraphType_1 = New System.Windows.Forms.CheckBox
		Me._chkTotalGraphType_0 = New System.Windows.Forms.CheckBox
		Me.chkShowCurrent = New System.Windows.Forms.CheckBox
		Me._chkSupp_0 = New System.Windows.Forms.CheckBox
		Me.butStatAbort = New System.Windows.Forms.Button
		Me.chkColourLog = New System.Windows.Forms.CheckBox
		Me.chkTotalLogScale = New System.Windows.Forms.CheckBox
		Me.chkMinMaxTotal = New System.Windows.Forms.CheckBox
		Me.chkLogScaleX = New System.Windows.Forms.CheckBox
		Me.chkLogScale = New System.Windows.Forms.CheckBox
		Me.chkFixAxes = New System.Windows.Forms.CheckBox
		Me.chkLogScaleCh = New System.Windows.Forms.CheckBox
		Me.butAbortNetwork = New System.Windows.Forms.Button
		Me.butAbort = New System.Windows.Forms.Button
		Me._butMaximise_1 = New System.Windows.Forms.Button
		Me._butMaximise_2 = New System.Windows.Forms.Button
		Me.butCustomNew = New System.Windows.Forms.Button
		Me.butCustomDelete = New System.Windows.Forms.Button
		Me.butCustomCopy = New System.Windows.Forms.Button
		Me.butCustomUpdate = New System.Windows.Forms.Button
		Me.chkFuzzyX = New System.Windows.Forms.CheckBox
		Me.chkFuzzyY = New System.Windows.Forms.CheckBox
		Me.butRefresh = New System.Windows.Forms.Button
		Me.chkHighlightDiag = New System.Windows.Forms.CheckBox
		Me.butAbortNetworkCD = New System.Windows.Forms.Button
		Me.butPrevZoom = New System.Windows.Forms.Button
		Me.butNextZoom = New System.Windows.Forms.Button
		Me.chkTotalNetwork = New System.Windows.Forms.CheckBox
		Me.butBinUpdate = New System.Windows.Forms.Button
		Me.chkNetworkCD = New System.Windows.Forms.CheckBox
		Me.chkObsolete = New System.Windows.Forms.CheckBox
		Me.chkLinesDiag = New System.Windows.Forms.CheckBox
		Me.chkCurrent = New System.Windows.Forms.CheckBox
		Me._butDeleteSettings_1 = New System.Windows.Forms.Button
		Me._butAddSettings_1 = New System.Windows.Forms.Button
		Me.butSwitchAxes = New System.Windows.Forms.Button
		Me._butDeleteSettings_0 = New System.Windows.Forms.Button
		Me._butAddSettings_0 = New System.Windows.Forms.Button
		Me._butDeleteSettings_2 = New System.Windows.Forms.Button
		Me._butAddSettings_2 = New System.Windows.Forms.Button
		Me.chkMulti = New System.Windows.Forms.CheckBox
		Me.cbRehab = New System.Windows.Forms.CheckBox
		Me.frmCrop = New System.Windows.Forms.GroupBox
		Me._txtCrop_2 = New System.Windows.Forms.TextBox
		Me._txtCrop_3 = New System.Windows.Forms.TextBox
		Me._lblCrop_2 = New System.Windows.Forms.Label
		Me._lblCrop_3 = New System.Windows.Forms.Label
		Me._txtAxis_3 = New System.Windows.Forms.TextBox
		Me._txtAxis_2 = New System.Windows.Forms.TextBox
		Me._txtAxis_1 = New System.Windows.Forms.TextBox
		Me._txtAxis_0 = New System.Windows.Forms.TextBox
		Me._txtCrop_0 = New System.Windows.Forms.TextBox
		Me._txtCrop_1 = New System.Windows.Forms.TextBox
		Me._lblAxis_3 = New System.Windows.Forms.Label
		Me._lblAxis_2 = New System.Windows.Forms.Label
		Me._lblAxis_1 = New System.Windows.Forms.Label
		Me._lblAxis_0 = New System.Windows.Forms.Label
		Me._lblCrop_0 = New System.Windows.Forms.Label
		Me._lblCrop_1 = New System.Windows.Forms.Label
		Me.frmButtons = New System.Windows.Forms.Panel
		Me.butExportData = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.butOK = New System.Windows.Forms.Button
		Me.butExport = New System.Windows.Forms.Button
		Me.butExportGraph = New System.Windows.Forms.Button
		Me.butLast = New System.Windows.Forms.Button
		Me.cdExportSave = New System.Windows.Forms.SaveFileDialog
		Me.ssTabs = New System.Windows.Forms.TabControl
		Me._ssTabs_TabPage0 = New System.Windows.Forms.TabPage
		Me.ssMode = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.txtRehab = New System.Windows.Forms.TextBox
		Me._lblCrop_6 = New System.Windows.Forms.Label
		Me.cbDisplay = New System.Windows.Forms.ComboBox
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.txtZoom = New System.Windows.Forms.TextBox
		Me.butResetZoom = New System.Windows.Forms.Button
		Me._lblCrop_4 = New System.Windows.Forms.Label
		Me.TabPage3 = New System.Windows.Forms.TabPage
		Me.txtBinSize = New System.Windows.Forms.TextBox
		Me.lblBinSize = New System.Windows.Forms.Label
		Me.pbNetworkCD = New System.Windows.Forms.ProgressBar
		Me.tcCum = New Steema.TeeChart.TChart
		Me.gbCum = New System.Windows.Forms.GroupBox
		Me._butPrevSettings_0 = New System.Windows.Forms.Button
		Me.Label6 = New System.Windows.Forms.Label
		Me._lblPrevSettings_0 = New System.Windows.Forms.Label
		Me._butShowParams_0 = New System.Windows.Forms.Button
		Me._butClearParams_0 = New System.Windows.Forms.Button
		Me._cbPrevSettings_0 = New System.Windows.Forms.ComboBox
		Me._txtOptions_0 = New System.Windows.Forms.TextBox
		Me._tvOptions_0 = New System.Windows.Forms.TreeView
		Me._butHideParams_0 = New System.Windows.Forms.Button
		Me._ssTabs_TabPage1 = New System.Windows.Forms.TabPage
		Me.lblFilter = New System.Windows.Forms.Label
		Me.gbLegend = New System.Windows.Forms.GroupBox
		Me.lblScale1 = New System.Windows.Forms.Label
		Me.lblScale3 = New System.Windows.Forms.Label
		Me.lblScale2 = New System.Windows.Forms.Label
		Me.lblScale4 = New System.Windows.Forms.Label
		Me.lblScale0 = New System.Windows.Forms.Label
		Me.pbScale = New System.Windows.Forms.PictureBox
		Me.pbNetwork = New System.Windows.Forms.ProgressBar
		Me.frmOptions = New System.Windows.Forms.GroupBox
		Me.Label13 = New System.Windows.Forms.Label
		Me.numSize = New System.Windows.Forms.NumericUpDown
		Me.cbColourVar = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.tcDiag = New Steema.TeeChart.TChart
		Me.gbDiag = New System.Windows.Forms.GroupBox
		Me.butFunctionY = New System.Windows.Forms.Button
		Me.butFunctionX = New System.Windows.Forms.Button
		Me._butShowParams_5 = New System.Windows.Forms.Button
		Me._txtOptions_5 = New System.Windows.Forms.TextBox
		Me.Label10 = New System.Windows.Forms.Label
		Me._butShowParams_2 = New System.Windows.Forms.Button
		Me._butShowParams_1 = New System.Windows.Forms.Button
		Me._txtOptions_2 = New System.Windows.Forms.TextBox
		Me._txtOptions_1 = New System.Windows.Forms.TextBox
		Me._butPrevSettings_1 = New System.Windows.Forms.Button
		Me._cbPrevSettings_1 = New System.Windows.Forms.ComboBox
		Me._lblPrevSettings_1 = New System.Windows.Forms.Label
		Me._lblLabel_1 = New System.Windows.Forms.Label
		Me._lblLabel_0 = New System.Windows.Forms.Label
		Me._tvOptions_1 = New System.Windows.Forms.TreeView
		Me._butHideParams_1 = New System.Windows.Forms.Button
		Me._butHideParams_2 = New System.Windows.Forms.Button
		Me._tvOptions_2 = New System.Windows.Forms.TreeView
		Me._tvOptions_5 = New System.Windows.Forms.TreeView
		Me._butHideParams_5 = New System.Windows.Forms.Button
		Me._ssTabs_TabPage2 = New System.Windows.Forms.TabPage
		Me.pbTotal = New System.Windows.Forms.ProgressBar
		Me.frmTotalGraphType = New System.Windows.Forms.GroupBox
		Me.cbDisplayNet = New System.Windows.Forms.ComboBox
		Me.txtNormPerc = New System.Windows.Forms.TextBox
		Me.txtNetBin = New System.Windows.Forms.TextBox
		Me.tcTotal = New Steema.TeeChart.TChart
		Me.gbTotal = New System.Windows.Forms.GroupBox
		Me._butPrevSettings_2 = New System.Windows.Forms.Button
		Me._txtOptions_3 = New System.Windows.Forms.TextBox
		Me._cbPrevSettings_2 = New System.Windows.Forms.ComboBox
		Me._butShowParams_3 = New System.Windows.Forms.Button
		Me._tvOptions_3 = New System.Windows.Forms.TreeView
		Me._butHideParams_3 = New System.Windows.Forms.Button
		Me._lblPrevSettings_2 = New System.Windows.Forms.Label
		Me._lblLabel_5 = New System.Windows.Forms.Label
		Me._ssTabs_TabPage3 = New System.Windows.Forms.TabPage
		Me.butWizard = New System.Windows.Forms.Button
		Me.butResGenerate = New System.Windows.Forms.Button
		Me.cbResOption = New System.Windows.Forms.ComboBox
		Me.txtResPost = New System.Windows.Forms.TextBox
		Me.txtResPre = New System.Windows.Forms.TextBox
		Me._butResCurrent_1 = New System.Windows.Forms.Button
		Me._butResSelect_1 = New System.Windows.Forms.Button
		Me._butResSelect_0 = New System.Windows.Forms.Button
		Me._butResCurrent_0 = New System.Windows.Forms.Button
		Me.ssRes = New System.Windows.Forms.TabControl
		Me._ssRes_TabPage0 = New System.Windows.Forms.TabPage
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.lblResGMPWarn = New System.Windows.Forms.Label
		Me.lblTitle0 = New System.Windows.Forms.Label
		Me._frmResTerm_0 = New System.Windows.Forms.GroupBox
		Me.butResTermCustom = New System.Windows.Forms.Button
		Me.sldResTerm = New System.Windows.Forms.TrackBar
		Me.lblResTerm = New System.Windows.Forms.Label
		Me.frmResGMP = New System.Windows.Forms.GroupBox
		Me.txtResGMPFc = New System.Windows.Forms.TextBox
		Me.txtDataEntry = New System.Windows.Forms.TextBox
		Me.vsSections = New System.Windows.Forms.VScrollBar
		Me.txtSections = New System.Windows.Forms.TextBox
		Me.Label31 = New System.Windows.Forms.Label
		Me._lblLabel_9 = New System.Windows.Forms.Label
		Me._frmResLifeParam_0 = New System.Windows.Forms.GroupBox
		Me.txtResPreNp = New System.Windows.Forms.TextBox
		Me.txtResPreNf = New System.Windows.Forms.TextBox
		Me.Label43 = New System.Windows.Forms.Label
		Me.Label42 = New System.Windows.Forms.Label
		Me.frmResPreRatios = New System.Windows.Forms.GroupBox
		Me.txtResPreNpRatio = New System.Windows.Forms.TextBox
		Me.txtResPreNfRatio = New System.Windows.Forms.TextBox
		Me.Label41 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.tcResPre = New Steema.TeeChart.TChart
		Me._ssRes_TabPage1 = New System.Windows.Forms.TabPage
		Me.lblTitle2 = New System.Windows.Forms.Label
		Me.frmResNoPre = New System.Windows.Forms.GroupBox
		Me.txtResNoPreNf = New System.Windows.Forms.TextBox
		Me.txtResNoPreNa = New System.Windows.Forms.TextBox
		Me.txtResNoPreNp = New System.Windows.Forms.TextBox
		Me.txtResNoPreDepth = New System.Windows.Forms.TextBox
		Me.Label8 = New System.Windows.Forms.Label
		Me._lblLabel_16 = New System.Windows.Forms.Label
		Me._lblLabel_17 = New System.Windows.Forms.Label
		Me._lblLabel_11 = New System.Windows.Forms.Label
		Me.lblTitle1 = New System.Windows.Forms.Label
		Me.lblResWarning = New System.Windows.Forms.Label
		Me.frmResRatios = New System.Windows.Forms.GroupBox
		Me.txtResNoPreNfRatio = New System.Windows.Forms.TextBox
		Me.txtResNoPreNpRatio = New System.Windows.Forms.TextBox
		Me._lblLabel_20 = New System.Windows.Forms.Label
		Me._lblLabel_19 = New System.Windows.Forms.Label
		Me.lblResNoPre = New System.Windows.Forms.Label
		Me._frmResTerm_1 = New System.Windows.Forms.GroupBox
		Me.sldResNoPreTerm = New System.Windows.Forms.TrackBar
		Me.butResNoPreTermCustom = New System.Windows.Forms.Button
		Me.txtResNoPreCBR = New System.Windows.Forms.TextBox
		Me.lblResNoPreTerm = New System.Windows.Forms.Label
		Me._lblLabel_15 = New System.Windows.Forms.Label
		Me.tcResNoPre = New Steema.TeeChart.TChart
		Me._ssRes_TabPage2 = New System.Windows.Forms.TabPage
		Me.lblResLife = New System.Windows.Forms.Label
		Me.lblResPostLife = New System.Windows.Forms.Label
		Me.lblResPost = New System.Windows.Forms.Label
		Me._frmResLifeParam_1 = New System.Windows.Forms.GroupBox
		Me.txtResLf = New System.Windows.Forms.TextBox
		Me.txtResNf = New System.Windows.Forms.TextBox
		Me.txtResNp = New System.Windows.Forms.TextBox
		Me.txtResFP = New System.Windows.Forms.TextBox
		Me._lblLabel_2 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me._lblLabel_3 = New System.Windows.Forms.Label
		Me._lblLabel_7 = New System.Windows.Forms.Label
		Me.frmResAllow = New System.Windows.Forms.GroupBox
		Me.txtResPreStr = New System.Windows.Forms.TextBox
		Me.txtResAllowStr = New System.Windows.Forms.TextBox
		Me.Label29 = New System.Windows.Forms.Label
		Me._lblLabel_25 = New System.Windows.Forms.Label
		Me._lblLabel_24 = New System.Windows.Forms.Label
		Me._lblLabel_13 = New System.Windows.Forms.Label
		Me._lblLabel_14 = New System.Windows.Forms.Label
		Me.frmResPostRel = New System.Windows.Forms.GroupBox
		Me.txtResReqRel = New System.Windows.Forms.TextBox
		Me.lblResAchRel = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me._lblLabel_23 = New System.Windows.Forms.Label
		Me._lblLabel_21 = New System.Windows.Forms.Label
		Me.frmResSSR = New System.Windows.Forms.GroupBox
		Me.lblResPostNfRatio = New System.Windows.Forms.Label
		Me.lblResPostNpRatio = New System.Windows.Forms.Label
		Me.Label32 = New System.Windows.Forms.Label
		Me._lblLabel_22 = New System.Windows.Forms.Label
		Me.frmResPostGMP = New System.Windows.Forms.GroupBox
		Me.txtResPrecGMPStr = New System.Windows.Forms.TextBox
		Me.txtResGMPssf = New System.Windows.Forms.TextBox
		Me.txtResGMPNf = New System.Windows.Forms.TextBox
		Me.txtResGMPLf = New System.Windows.Forms.TextBox
		Me.txtResAllowGMPStr = New System.Windows.Forms.TextBox
		Me.Label39 = New System.Windows.Forms.Label
		Me.Label38 = New System.Windows.Forms.Label
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label35 = New System.Windows.Forms.Label
		Me.tcResPost = New Steema.TeeChart.TChart
		Me._ssRes_TabPage3 = New System.Windows.Forms.TabPage
		Me.lblResDCLife = New System.Windows.Forms.Label
		Me.lblResDC = New System.Windows.Forms.Label
		Me.lblDC1 = New System.Windows.Forms.Label
		Me.lblDC2 = New System.Windows.Forms.Label
		Me.lblResDCTraffic = New System.Windows.Forms.Label
		Me.frmResSurface = New System.Windows.Forms.GroupBox
		Me.txtDeflFac = New System.Windows.Forms.TextBox
		Me.txtCurvFac = New System.Windows.Forms.TextBox
		Me._optResDCSurface_2 = New System.Windows.Forms.RadioButton
		Me._optResDCSurface_1 = New System.Windows.Forms.RadioButton
		Me._optResDCSurface_0 = New System.Windows.Forms.RadioButton
		Me.Label40 = New System.Windows.Forms.Label
		Me.lblCurvFac = New System.Windows.Forms.Label
		Me._frmResLifeParam_2 = New System.Windows.Forms.GroupBox
		Me.txtResDCLife = New System.Windows.Forms.TextBox
		Me.Label45 = New System.Windows.Forms.Label
		Me.tcResDC = New Steema.TeeChart.TChart
		Me._ssRes_TabPage4 = New System.Windows.Forms.TabPage
		Me._frmOpt_10 = New System.Windows.Forms.Panel
		Me._optResK_1 = New System.Windows.Forms.RadioButton
		Me._optResK_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_9 = New System.Windows.Forms.Panel
		Me._optResJ_0 = New System.Windows.Forms.RadioButton
		Me._optResJ_1 = New System.Windows.Forms.RadioButton
		Me.txtResQuestions = New System.Windows.Forms.TextBox
		Me._frmOpt_8 = New System.Windows.Forms.Panel
		Me._optResI_1 = New System.Windows.Forms.RadioButton
		Me._optResI_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_7 = New System.Windows.Forms.Panel
		Me._optResH_0 = New System.Windows.Forms.RadioButton
		Me._optResH_1 = New System.Windows.Forms.RadioButton
		Me.butResOK = New System.Windows.Forms.Button
		Me._frmOpt_6 = New System.Windows.Forms.Panel
		Me._optResG_1 = New System.Windows.Forms.RadioButton
		Me._optResG_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_5 = New System.Windows.Forms.Panel
		Me._optResF_1 = New System.Windows.Forms.RadioButton
		Me._optResF_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_4 = New System.Windows.Forms.Panel
		Me._optResE_1 = New System.Windows.Forms.RadioButton
		Me._optResE_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_3 = New System.Windows.Forms.Panel
		Me._optResD_1 = New System.Windows.Forms.RadioButton
		Me._optResD_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_2 = New System.Windows.Forms.Panel
		Me._optResC_1 = New System.Windows.Forms.RadioButton
		Me._optResC_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_1 = New System.Windows.Forms.Panel
		Me._optResB_1 = New System.Windows.Forms.RadioButton
		Me._optResB_0 = New System.Windows.Forms.RadioButton
		Me._frmOpt_0 = New System.Windows.Forms.Panel
		Me._optResA_1 = New System.Windows.Forms.RadioButton
		Me._optResA_0 = New System.Windows.Forms.RadioButton
		Me.txtResult = New System.Windows.Forms.TextBox
		Me._ssRes_TabPage5 = New System.Windows.Forms.TabPage
		Me.tcSupp = New Steema.TeeChart.TChart
		Me.Label46 = New System.Windows.Forms.Label
		Me.frmResSupp = New System.Windows.Forms.GroupBox
		Me._optSupp_0 = New System.Windows.Forms.RadioButton
		Me._optSupp_1 = New System.Windows.Forms.RadioButton
		Me._chkSupp_3 = New System.Windows.Forms.CheckBox
		Me._chkSupp_2 = New System.Windows.Forms.CheckBox
		Me._chkSupp_1 = New System.Windows.Forms.CheckBox
		Me.txtSuppSf = New System.Windows.Forms.TextBox
		Me.txtSuppSc = New System.Windows.Forms.TextBox
		Me.Label44 = New System.Windows.Forms.Label
		Me.lblRationale = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me._lblLabel_4 = New System.Windows.Forms.Label
		Me._lblLabel_18 = New System.Windows.Forms.Label
		Me._ssTabs_TabPage4 = New System.Windows.Forms.TabPage
		Me.frmStatVariables = New System.Windows.Forms.GroupBox
		Me._txtOptions_4 = New System.Windows.Forms.TextBox
		Me._butShowParams_4 = New System.Windows.Forms.Button
		Me.butStatAdd = New System.Windows.Forms.Button
		Me.butStatRemove = New System.Windows.Forms.Button
		Me.lstStats = New System.Windows.Forms.ListBox
		Me._tvOptions_4 = New System.Windows.Forms.TreeView
		Me._butHideParams_4 = New System.Windows.Forms.Button
		Me.Label51 = New System.Windows.Forms.Label
		Me.Label49 = New System.Windows.Forms.Label
		Me.frmStatPerc = New System.Windows.Forms.GroupBox
		Me.txtStatPerc = New System.Windows.Forms.TextBox
		Me._optPerc_5 = New System.Windows.Forms.RadioButton
		Me._optPerc_4 = New System.Windows.Forms.RadioButton
		Me._optPerc_3 = New System.Windows.Forms.RadioButton
		Me._optPerc_2 = New System.Windows.Forms.RadioButton
		Me._optPerc_1 = New System.Windows.Forms.RadioButton
		Me.butPercRemove = New System.Windows.Forms.Button
		Me.butPercAdd = New System.Windows.Forms.Button
		Me._optPerc_0 = New System.Windows.Forms.RadioButton
		Me._optPerc_6 = New System.Windows.Forms.RadioButton
		Me.lstPercs = New System.Windows.Forms.ListBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.frmStatPresets = New System.Windows.Forms.GroupBox
		Me.cbStatPreset = New System.Windows.Forms.ComboBox
		Me.Label52 = New System.Windows.Forms.Label
		Me.frmStatOptions = New System.Windows.Forms.GroupBox
		Me.txtMinPoints = New System.Windows.Forms.TextBox
		Me._chkStatNetwork_1 = New System.Windows.Forms.CheckBox
		Me.cbStatSection = New System.Windows.Forms.ComboBox
		Me._chkStatNetwork_0 = New System.Windows.Forms.CheckBox
		Me.Label48 = New System.Windows.Forms.Label
		Me.butStats = New System.Windows.Forms.Button
		Me.pbStatNetwork = New System.Windows.Forms.ProgressBar
		Me._txtMin_1 = New System.Windows.Forms.TextBox
		Me._txtMax_1 = New System.Windows.Forms.TextBox
		Me._lblLabel_12 = New System.Windows.Forms.Label
		Me._lblLabel_8 = New System.Windows.Forms.Label
		Me._lblLabel_6 = New System.Windows.Forms.Label
		Me._lblLabel_28 = New System.Windows.Forms.Label
		Me._lblCrop_5 = New System.Windows.Forms.Label
		Me._menLane_0 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_3 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_5 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_6 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_7 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_8 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_9 = New System.Windows.Forms.ToolStripMenuItem
		Me._menLane_10 = New System.Windows.Forms.ToolStripMenuItem
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.menOptions = New System.Windows.Forms.ToolStripMenuItem
		Me.menRecent = New System.Windows.Forms.ToolStripMenuItem
		Me.menSelectRange = New System.Windows.Forms.ToolStripMenuItem
		Me.menAddToProfile = New System.Windows.Forms.ToolStripMenuItem
		Me.menLanes = New System.Windows.Forms.ToolStripMenuItem
		Me.STLGraphsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.menShowMouse = New System.Windows.Forms.ToolStripMenuItem
		Me.menShowCustom = New System.Windows.Forms.ToolStripMenuItem
		Me.menDataFilter = New System.Windows.Forms.ToolStripMenuItem
		Me.cdExport = New System.Windows.Forms.SaveFileDialog
		Me.txtMouseover = New System.Windows.Forms.TextBox
		Me.Axis1 = New Steema.TeeChart.Axis(Me.components)
		Me.Axis2 = New Steema.TeeChart.Axis(Me.components)
		Me.Axis3 = New Steema.TeeChart.Axis(Me.components)
		Me.Axis4 = New Steema.TeeChart.Axis(Me.components)
		Me.lblResPre = New System.Windows.Forms.Label
		Me.lblResPreWarning = New System.Windows.Forms.Label
		Me.txtCustom = New System.Windows.Forms.TextBox
		Me.frmCustom = New System.Windows.Forms.GroupBox
		Me.rmbMenu = New System.Windows.Forms.ContextMenuStrip(components)
		Me.rmbZoomSel = New System.Windows.Forms.ToolStripMenuItem
		Me.rmbCumDist = New System.Windows.Forms.ToolStripMenuItem
		Me.chkLegend = New System.Windows.Forms.CheckBox
		Me.frmCrop.SuspendLayout()
		Me.frmButtons.SuspendLayout()
		Me.ssTabs.SuspendLayout()
		Me._ssTabs_TabPage0.SuspendLayout()
		Me.ssMode.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.TabPage3.SuspendLayout()
		Me.gbCum.SuspendLayout()
		Me._ssTabs_TabPage1.SuspendLayout()
		Me.gbLegend.SuspendLayout()
		CType(Me.pbScale, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frmOptions.SuspendLayout()
		CType(Me.numSize, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbDiag.SuspendLayout()
		Me._ssTabs_TabPage2.SuspendLayout()
		Me.frmTotalGraphType.SuspendLayout()
		Me.gbTotal.SuspendLayout()
		Me._ssTabs_TabPage3.SuspendLayout()
		Me.ssRes.SuspendLayout()
		Me._ssRes_TabPage0.SuspendLayout()
		Me._frmResTerm_0.SuspendLayout()
		CType(Me.sldResTerm, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frmResGMP.SuspendLayout()
		Me._frmResLifeParam_0.SuspendLayout()
		Me.frmResPreRatios.SuspendLayout()
		Me._ssRes_TabPage1.SuspendLayout()
		Me.frmResNoPre.SuspendLayout()
		Me.frmResRatios.SuspendLayout()
		Me._frmResTerm_1.SuspendLayout()
		CType(Me.sldResNoPreTerm, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._ssRes_TabPage2.SuspendLayout()
		Me._frmResLifeParam_1.SuspendLayout()
		Me.frmResAllow.SuspendLayout()
		Me.frmResPostRel.SuspendLayout()
		Me.frmResSSR.SuspendLayout()
		Me.frmResPostGMP.SuspendLayout()
		Me._ssRes_TabPage3.SuspendLayout()
		Me.frmResSurface.SuspendLayout()
		Me._frmResLifeParam_2.SuspendLayout()
		Me._ssRes_TabPage4.SuspendLayout()
		Me._frmOpt_10.SuspendLayout()
		Me._frmOpt_9.SuspendLayout()
		Me._frmOpt_8.SuspendLayout()
		Me._frmOpt_7.SuspendLayout()
		Me._frmOpt_6.SuspendLayout()
		Me._frmOpt_5.SuspendLayout()
		Me._frmOpt_4.SuspendLayout()
		Me._frmOpt_3.SuspendLayout()
		Me._frmOpt_2.SuspendLayout()
		Me._frmOpt_1.SuspendLayout()
		Me._frmOpt_0.SuspendLayout()
		Me._ssRes_TabPage5.SuspendLayout()
		Me.frmResSupp.SuspendLayout()
		Me._ssTabs_TabPage4.SuspendLayout()
		Me.frmStatVariables.SuspendLayout()
		Me.frmStatPerc.SuspendLayout()
		Me.frmStatPresets.SuspendLayout()
		Me.frmStatOptions.SuspendLayout()
		Me.MainMenu1.SuspendLayout()
		Me.frmCustom.SuspendLayout()
		Me.rmbMenu.SuspendLayout()
		Me.SuspendLayout()
		'
		'_chkAxisAuto_3
		'
		Me._chkAxisAuto_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkAxisAuto_3.Checked = True
		Me._chkAxisAuto_3.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkAxisAuto_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkAxisAuto_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._chkAxisAuto_3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkAxisAuto_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chkAxisAuto_3.Location = New System.Drawing.Point(235, 28)
		Me._chkAxisAuto_3.Name = "_chkAxisAuto_3"
		Me._chkAxisAuto_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkAxisAuto_3.Size = New System.Drawing.Size(41, 17)
		Me._chkAxisAuto_3.TabIndex = 303
		Me._chkAxisAuto_3.Text = "Auto"
		Me.ToolTip1.SetToolTip(Me._chkAxisAuto_3, "Log Scale")
		Me._chkAxisAuto_3.UseVisualStyleBackColor = False
		'
		'_chkAxisAuto_2
		'
		Me._chkAxisAuto_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkAxisAuto_2.Checked = True
		Me._chkAxisAuto_2.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkAxisAuto_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkAxisAuto_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._chkAxisAuto_2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkAxisAuto_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chkAxisAuto_2.Location = New System.Drawing.Point(235, 12)
		Me._chkAxisAuto_2.Name = "_chkAxisAuto_2"
		Me._chkAxisAuto_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkAxisAuto_2.Size = New System.Drawing.Size(41, 17)
		Me._chkAxisAuto_2.TabIndex = 302
		Me._chkAxisAuto_2.Text = "Auto"
		Me.ToolTip1.SetToolTip(Me._chkAxisAuto_2, "Log Scale")
		Me._chkAxisAuto_2.UseVisualStyleBackColor = False
		'
		'_chkAxisAuto_1
		'
		Me._chkAxisAuto_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkAxisAuto_1.Checked = True
		Me._chkAxisAuto_1.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkAxisAuto_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkAxisAuto_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._chkAxisAuto_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkAxisAuto_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chkAxisAuto_1.Location = New System.Drawing.Point(100, 28)
		Me._chkAxisAuto_1.Name = "_chkAxisAuto_1"
		Me._chkAxisAuto_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkAxisAuto_1.Size = New System.Drawing.Size(41, 17)
		Me._chkAxisAuto_1.TabIndex = 297
		Me._chkAxisAuto_1.Text = "Auto"
		Me.ToolTip1.SetToolTip(Me._chkAxisAuto_1, "Log Scale")
		Me._chkAxisAuto_1.UseVisualStyleBackColor = False
		'
		'_chkAxisAuto_0
		'
		Me._chkAxisAuto_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkAxisAuto_0.Checked = True
		Me._chkAxisAuto_0.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkAxisAuto_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkAxisAuto_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._chkAxisAuto_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkAxisAuto_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chkAxisAuto_0.Location = New System.Drawing.Point(100, 12)
		Me._chkAxisAuto_0.Name = "_chkAxisAuto_0"
		Me._chkAxisAuto_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkAxisAuto_0.Size = New System.Drawing.Size(41, 17)
		Me._chkAxisAuto_0.TabIndex = 296
		Me._chkAxisAuto_0.Text = "Auto"
		Me.ToolTip1.SetToolTip(Me._chkAxisAuto_0, "Log Scale")
		Me._chkAxisAuto_0.UseVisualStyleBackColor = False
		'
		'butApply
		'
		Me.butApply.BackColor = System.Drawing.SystemColors.Control
		Me.butApply.Cursor = System.Windows.Forms.Cursors.Default
		Me.butApply.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butApply.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butApply.Location = New System.Drawing.Point(572, 16)
		Me.butApply.Name = "butApply"
		Me.butApply.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butApply.Size = New System.Drawing.Size(37, 21)
		Me.butApply.TabIndex = 251
		Me.butApply.Text = "Apply"
		Me.ToolTip1.SetToolTip(Me.butApply, "Refresh Graph")
		Me.butApply.UseVisualStyleBackColor = False
		'
		'butResetCrop
		'
		Me.butResetCrop.BackColor = System.Drawing.SystemColors.Control
		Me.butResetCrop.Cursor = System.Windows.Forms.Cursors.Default
		Me.butResetCrop.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butResetCrop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butResetCrop.Location = New System.Drawing.Point(612, 16)
		Me.butResetCrop.Name = "butResetCrop"
		Me.butResetCrop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butResetCrop.Size = New System.Drawing.Size(37, 21)
		Me.butResetCrop.TabIndex = 250
		Me.butResetCrop.Text = "Reset"
		Me.ToolTip1.SetToolTip(Me.butResetCrop, "MELDAVEL Running Strength Graphs")
		Me.butResetCrop.UseVisualStyleBackColor = False
		'
		'_butMaximise_0
		'
		Me._butMaximise_0.BackColor = System.Drawing.SystemColors.Control
		Me._butMaximise_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._butMaximise_0.Font = New System.Drawing.Font("Wingdings", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butMaximise_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butMaximise_0.Location = New System.Drawing.Point(621, 60)
		Me._butMaximise_0.Name = "_butMaximise_0"
		Me._butMaximise_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butMaximise_0.Size = New System.Drawing.Size(18, 18)
		Me._butMaximise_0.TabIndex = 15
		Me._butMaximise_0.Text = "á"
		Me.ToolTip1.SetToolTip(Me._butMaximise_0, "Toggle current graph between normal and full-screen views")
		Me._butMaximise_0.UseVisualStyleBackColor = False
		'
		'chkLogScaleY
		'
		Me.chkLogScaleY.BackColor = System.Drawing.SystemColors.Window
		Me.chkLogScaleY.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLogScaleY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkLogScaleY.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkLogScaleY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkLogScaleY.Location = New System.Drawing.Point(9, 106)
		Me.chkLogScaleY.Name = "chkLogScaleY"
		Me.chkLogScaleY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLogScaleY.Size = New System.Drawing.Size(69, 25)
		Me.chkLogScaleY.TabIndex = 8
		Me.chkLogScaleY.Text = "Log Scale"
		Me.ToolTip1.SetToolTip(Me.chkLogScaleY, "Log Scale")
		Me.chkLogScaleY.UseVisualStyleBackColor = False
		'
		'chkLine
		'
		Me.chkLine.BackColor = System.Drawing.SystemColors.Control
		Me.chkLine.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkLine.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLine.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkLine.Location = New System.Drawing.Point(139, 8)
		Me.chkLine.Name = "chkLine"
		Me.chkLine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLine.Size = New System.Drawing.Size(36, 21)
		Me.chkLine.TabIndex = 216
		Me.chkLine.Text = "1:1"
		Me.ToolTip1.SetToolTip(Me.chkLine, "Log Scale")
		Me.chkLine.UseVisualStyleBackColor = False
		'
		'chkNetwork
		'
		Me.chkNetwork.BackColor = System.Drawing.SystemColors.Control
		Me.chkNetwork.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNetwork.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkNetwork.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNetwork.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNetwork.Location = New System.Drawing.Point(8, 8)
		Me.chkNetwork.Name = "chkNetwork"
		Me.chkNetwork.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNetwork.Size = New System.Drawing.Size(64, 21)
		Me.chkNetwork.TabIndex = 214
		Me.chkNetwork.Text = "Network"
		Me.ToolTip1.SetToolTip(Me.chkNetwork, "Log Scale")
		Me.chkNetwork.UseVisualStyleBackColor = False
		'
		'chkNormalise
		'
		Me.chkNormalise.BackColor = System.Drawing.SystemColors.Control
		Me.chkNormalise.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNormalise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkNormalise.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNormalise.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNormalise.Location = New System.Drawing.Point(275, 16)
		Me.chkNormalise.Name = "chkNormalise"
		Me.chkNormalise.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNormalise.Size = New System.Drawing.Size(75, 18)
		Me.chkNormalise.TabIndex = 269
		Me.chkNormalise.Text = "Normalise"
		Me.ToolTip1.SetToolTip(Me.chkNormalise, "Log Scale")
		Me.chkNormalise.UseVisualStyleBackColor = False
		'
		'chkHistogram
		'
		Me.chkHistogram.BackColor = System.Drawing.SystemColors.Control
		Me.chkHistogram.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkHistogram.Enabled = False
		Me.chkHistogram.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkHistogram.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkHistogram.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkHistogram.Location = New System.Drawing.Point(428, 41)
		Me.chkHistogram.Name = "chkHistogram"
		Me.chkHistogram.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkHistogram.Size = New System.Drawing.Size(65, 21)
		Me.chkHistogram.TabIndex = 266
		Me.chkHistogram.Text = "Histogram"
		Me.ToolTip1.SetToolTip(Me.chkHistogram, "Log Scale")
		Me.chkHistogram.UseVisualStyleBackColor = False
		'
		'chkTotalMouseover
		'
		Me.chkTotalMouseover.BackColor = System.Drawing.SystemColors.Control
		Me.chkTotalMouseover.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTotalMouseover.Enabled = False
		Me.chkTotalMouseover.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkTotalMouseover.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTotalMouseover.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkTotalMouseover.Location = New System.Drawing.Point(357, 41)
		Me.chkTotalMouseover.Name = "chkTotalMouseover"
		Me.chkTotalMouseover.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTotalMouseover.Size = New System.Drawing.Size(65, 21)
		Me.chkTotalMouseover.TabIndex = 215
		Me.chkTotalMouseover.Text = "Mouseover Variables"
		Me.ToolTip1.SetToolTip(Me.chkTotalMouseover, "Log Scale")
		Me.chkTotalMouseover.UseVisualStyleBackColor = False
		'
		'_chkTotalGraphType_1
		'
		Me._chkTotalGraphType_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkTotalGraphType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTotalGraphType_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._chkTotalGraphType_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTotalGraphType_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chkTotalGraphType_1.Location = New System.Drawing.Point(144, 16)
		Me._chkTotalGraphType_1.Name = "_chkTotalGraphType_1"
		Me._chkTotalGraphType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTotalGraphType_1.Size = New System.Drawing.Size(63, 18)
		Me._chkTotalGraphType_1.TabIndex = 197
		Me._chkTotalGraphType_1.Text = "Individual"
		Me.ToolTip1.SetToolTip(Me._chkTotalGraphType_1, "Log Scale")
		Me._chkTotalGraphType_1.UseVisualStyleBackColor = False
		'
		'_chkTotalGraphType_0
		'
		Me._chkTotalGraphType_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkTotalGraphType_0.Checked = True
		Me._chkTotalGraphType_0.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkTotalGraphType_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTotalGraphType_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._chkTotalGraphType_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTotalGraphType_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chkTotalGraphType_0.Location = New System.Drawing.Point(73, 16)
		Me._chkTotalGraphType_0.Name = "_chkTotalGraphType_0"
		Me._chkTotalGraphType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTotalGraphType_0.Size = New System.Drawing.Size(65, 18)
		Me._chkTotalGraphType_0.TabIndex = 196
		Me._chkTotalGraphType_0.Text = "Composite"
		Me.ToolTip1.SetToolTip(Me._chkTotalGraphType_0, "Log Scale")
		Me._chkTotalGraphType_0.UseVisualStyleBackColor = False
		'
		'chkShowCurrent
		'
		Me.chkShowCurrent.BackColor = System.Drawing.SystemColors.Control
		Me.chkShowCurrent.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkShowCurrent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkShowCurrent.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkShowCurrent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkShowCurrent.Location = New System.Drawing.Point(213, 16)
		Me.chkShowCurrent.Name = "chkShowCurrent"
		Me.chkShowCurrent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkShowCurrent.Size = New System.Drawing.Size(61, 18)
		Me.chkShowCurrent.TabIndex = 14
		Me.chkShowCurrent.Text = "Highlight"
		Me.ToolTip1.SetToolTip(Me.chkShowCurrent, "Log Scale")
		Me.chkShowCurrent.UseVisualStyleBackColor = False
		'
		'_chkSupp_0
		'
		Me._chkSupp_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSupp_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSupp_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSupp_0.Location = New System.Drawing.Point(8, 32)
		Me._chkSupp_0.Name = "_chkSupp_0"
		Me._chkSupp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSupp_0.Size = New System.Drawing.Size(101, 13)
		Me._chkSupp_0.TabIndex = 203
		Me._chkSupp_0.Text = "Curvature"
		Me.ToolTip1.SetToolTip(Me._chkSupp_0, "The Curvature check is limited by Austroads Fig 10.4 (range of 1e2 to 1e8 ESAs)")
		Me._chkSupp_0.UseVisualStyleBackColor = False
		'
		'butStatAbort
		'
		Me.butStatAbort.BackColor = System.Drawing.SystemColors.Control
		Me.butStatAbort.Cursor = System.Windows.Forms.Cursors.Default
		Me.butStatAbort.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butStatAbort.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butStatAbort.Location = New System.Drawing.Point(516, 556)
		Me.butStatAbort.Name = "butStatAbort"
		Me.butStatAbort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butStatAbort.Size = New System.Drawing.Size(37, 17)
		Me.butStatAbort.TabIndex = 226
		Me.butStatAbort.Text = "Abort"
		Me.ToolTip1.SetToolTip(Me.butStatAbort, "Toggle current graph between normal and full-screen views")
		Me.butStatAbort.UseVisualStyleBackColor = False
		'
		'chkColourLog
		'
		Me.chkColourLog.BackColor = System.Drawing.SystemColors.Control
		Me.chkColourLog.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkColourLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkColourLog.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkColourLog.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkColourLog.Location = New System.Drawing.Point(544, 8)
		Me.chkColourLog.Name = "chkColourLog"
		Me.chkColourLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkColourLog.Size = New System.Drawing.Size(36, 21)
		Me.chkColourLog.TabIndex = 284
		Me.chkColourLog.Text = "Log"
		Me.ToolTip1.SetToolTip(Me.chkColourLog, "Log Scale")
		Me.chkColourLog.UseVisualStyleBackColor = False
		'
		'chkTotalLogScale
		'
		Me.chkTotalLogScale.BackColor = System.Drawing.SystemColors.Window
		Me.chkTotalLogScale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkTotalLogScale.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTotalLogScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkTotalLogScale.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkTotalLogScale.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkTotalLogScale.Location = New System.Drawing.Point(573, 524)
		Me.chkTotalLogScale.Name = "chkTotalLogScale"
		Me.chkTotalLogScale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTotalLogScale.Size = New System.Drawing.Size(65, 20)
		Me.chkTotalLogScale.TabIndex = 342
		Me.chkTotalLogScale.Text = "Log Scale"
		Me.ToolTip1.SetToolTip(Me.chkTotalLogScale, "Log Scale")
		Me.chkTotalLogScale.UseVisualStyleBackColor = False
		'
		'chkMinMaxTotal
		'
		Me.chkMinMaxTotal.BackColor = System.Drawing.SystemColors.Window
		Me.chkMinMaxTotal.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkMinMaxTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkMinMaxTotal.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkMinMaxTotal.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkMinMaxTotal.Location = New System.Drawing.Point(15, 524)
		Me.chkMinMaxTotal.Name = "chkMinMaxTotal"
		Me.chkMinMaxTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkMinMaxTotal.Size = New System.Drawing.Size(121, 20)
		Me.chkMinMaxTotal.TabIndex = 343
		Me.chkMinMaxTotal.Text = "Use Default Extents"
		Me.ToolTip1.SetToolTip(Me.chkMinMaxTotal, "Log Scale")
		Me.chkMinMaxTotal.UseVisualStyleBackColor = False
		'
		'chkLogScaleX
		'
		Me.chkLogScaleX.BackColor = System.Drawing.SystemColors.Window
		Me.chkLogScaleX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkLogScaleX.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLogScaleX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkLogScaleX.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkLogScaleX.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkLogScaleX.Location = New System.Drawing.Point(568, 533)
		Me.chkLogScaleX.Name = "chkLogScaleX"
		Me.chkLogScaleX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLogScaleX.Size = New System.Drawing.Size(65, 25)
		Me.chkLogScaleX.TabIndex = 350
		Me.chkLogScaleX.Text = "Log Scale"
		Me.ToolTip1.SetToolTip(Me.chkLogScaleX, "Log Scale")
		Me.chkLogScaleX.UseVisualStyleBackColor = False
		'
		'chkLogScale
		'
		Me.chkLogScale.BackColor = System.Drawing.SystemColors.Window
		Me.chkLogScale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkLogScale.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLogScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkLogScale.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkLogScale.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkLogScale.Location = New System.Drawing.Point(573, 513)
		Me.chkLogScale.Name = "chkLogScale"
		Me.chkLogScale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLogScale.Size = New System.Drawing.Size(65, 20)
		Me.chkLogScale.TabIndex = 338
		Me.chkLogScale.Text = "Log Scale"
		Me.ToolTip1.SetToolTip(Me.chkLogScale, "Log Scale")
		Me.chkLogScale.UseVisualStyleBackColor = False
		'
		'chkFixAxes
		'
		Me.chkFixAxes.BackColor = System.Drawing.SystemColors.Window
		Me.chkFixAxes.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFixAxes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkFixAxes.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkFixAxes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkFixAxes.Location = New System.Drawing.Point(15, 513)
		Me.chkFixAxes.Name = "chkFixAxes"
		Me.chkFixAxes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFixAxes.Size = New System.Drawing.Size(85, 20)
		Me.chkFixAxes.TabIndex = 340
		Me.chkFixAxes.Text = "Disjoint Axes"
		Me.ToolTip1.SetToolTip(Me.chkFixAxes, "Gives each graph it's own axis")
		Me.chkFixAxes.UseVisualStyleBackColor = False
		'
		'chkLogScaleCh
		'
		Me.chkLogScaleCh.BackColor = System.Drawing.SystemColors.Window
		Me.chkLogScaleCh.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLogScaleCh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkLogScaleCh.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkLogScaleCh.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkLogScaleCh.Location = New System.Drawing.Point(14, 59)
		Me.chkLogScaleCh.Name = "chkLogScaleCh"
		Me.chkLogScaleCh.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLogScaleCh.Size = New System.Drawing.Size(73, 25)
		Me.chkLogScaleCh.TabIndex = 339
		Me.chkLogScaleCh.Text = "Log Scale"
		Me.ToolTip1.SetToolTip(Me.chkLogScaleCh, "Log Scale")
		Me.chkLogScaleCh.UseVisualStyleBackColor = False
		'
		'butAbortNetwork
		'
		Me.butAbortNetwork.BackColor = System.Drawing.SystemColors.Control
		Me.butAbortNetwork.Cursor = System.Windows.Forms.Cursors.Default
		Me.butAbortNetwork.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butAbortNetwork.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butAbortNetwork.Location = New System.Drawing.Point(601, 100)
		Me.butAbortNetwork.Margin = New System.Windows.Forms.Padding(0)
		Me.butAbortNetwork.Name = "butAbortNetwork"
		Me.butAbortNetwork.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butAbortNetwork.Size = New System.Drawing.Size(38, 15)
		Me.butAbortNetwork.TabIndex = 352
		Me.butAbortNetwork.Text = "Abort"
		Me.ToolTip1.SetToolTip(Me.butAbortNetwork, "Refresh Graph")
		Me.butAbortNetwork.UseVisualStyleBackColor = False
		'
		'butAbort
		'
		Me.butAbort.BackColor = System.Drawing.SystemColors.Control
		Me.butAbort.Cursor = System.Windows.Forms.Cursors.Default
		Me.butAbort.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butAbort.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butAbort.Location = New System.Drawing.Point(600, 54)
		Me.butAbort.Margin = New System.Windows.Forms.Padding(0)
		Me.butAbort.Name = "butAbort"
		Me.butAbort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butAbort.Size = New System.Drawing.Size(38, 15)
		Me.butAbort.TabIndex = 348
		Me.butAbort.Text = "Abort"
		Me.ToolTip1.SetToolTip(Me.butAbort, "Refresh Graph")
		Me.butAbort.UseVisualStyleBackColor = False
		'
		'_butMaximise_1
		'
		Me._butMaximise_1.BackColor = System.Drawing.SystemColors.Control
		Me._butMaximise_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._butMaximise_1.Font = New System.Drawing.Font("Wingdings", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butMaximise_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butMaximise_1.Location = New System.Drawing.Point(619, 106)
		Me._butMaximise_1.Name = "_butMaximise_1"
		Me._butMaximise_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butMaximise_1.Size = New System.Drawing.Size(18, 18)
		Me._butMaximise_1.TabIndex = 354
		Me._butMaximise_1.Text = "á"
		Me.ToolTip1.SetToolTip(Me._butMaximise_1, "Toggle current graph between normal and full-screen views")
		Me._butMaximise_1.UseVisualStyleBackColor = False
		'
		'_butMaximise_2
		'
		Me._butMaximise_2.BackColor = System.Drawing.SystemColors.Control
		Me._butMaximise_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._butMaximise_2.Font = New System.Drawing.Font("Wingdings", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butMaximise_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butMaximise_2.Location = New System.Drawing.Point(621, 63)
		Me._butMaximise_2.Name = "_butMaximise_2"
		Me._butMaximise_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butMaximise_2.Size = New System.Drawing.Size(18, 18)
		Me._butMaximise_2.TabIndex = 350
		Me._butMaximise_2.Text = "á"
		Me.ToolTip1.SetToolTip(Me._butMaximise_2, "Toggle current graph between normal and full-screen views")
		Me._butMaximise_2.UseVisualStyleBackColor = False
		'
		'butCustomNew
		'
		Me.butCustomNew.BackColor = System.Drawing.SystemColors.Control
		Me.butCustomNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.butCustomNew.Enabled = False
		Me.butCustomNew.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butCustomNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butCustomNew.Location = New System.Drawing.Point(6, 13)
		Me.butCustomNew.Name = "butCustomNew"
		Me.butCustomNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butCustomNew.Size = New System.Drawing.Size(65, 21)
		Me.butCustomNew.TabIndex = 252
		Me.butCustomNew.Text = "New Line"
		Me.ToolTip1.SetToolTip(Me.butCustomNew, "You can also Ctrl-Click on the chart to add a new line")
		Me.butCustomNew.UseVisualStyleBackColor = False
		'
		'butCustomDelete
		'
		Me.butCustomDelete.BackColor = System.Drawing.SystemColors.Control
		Me.butCustomDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.butCustomDelete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butCustomDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butCustomDelete.Location = New System.Drawing.Point(77, 13)
		Me.butCustomDelete.Name = "butCustomDelete"
		Me.butCustomDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		InitializeComponentPart2()
		InitializeComponentPart3()
		InitializeComponentPart4()
		InitializeComponentPart5()
		InitializeComponentPart6()
		InitializeComponentPart7()
	End Sub
#End Region
End Class
