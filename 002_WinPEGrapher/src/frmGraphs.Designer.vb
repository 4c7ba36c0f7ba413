Partial Class frmGraphs
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents _chkAxisAuto_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkAxisAuto_2 As System.Windows.Forms.CheckBox
	Public WithEvents _txtAxis_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtAxis_2 As System.Windows.Forms.TextBox
	Public WithEvents _chkAxisAuto_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkAxisAuto_0 As System.Windows.Forms.CheckBox
	Public WithEvents _txtAxis_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtAxis_0 As System.Windows.Forms.TextBox
	Public WithEvents _txtCrop_0 As System.Windows.Forms.TextBox
	Public WithEvents _txtCrop_1 As System.Windows.Forms.TextBox
	Public WithEvents butApply As System.Windows.Forms.Button
	Public WithEvents butResetCrop As System.Windows.Forms.Button
	Public WithEvents _lblAxis_3 As System.Windows.Forms.Label
	Public WithEvents _lblAxis_2 As System.Windows.Forms.Label
	Public WithEvents _lblAxis_1 As System.Windows.Forms.Label
	Public WithEvents _lblAxis_0 As System.Windows.Forms.Label
	Public WithEvents _lblCrop_0 As System.Windows.Forms.Label
	Public WithEvents _lblCrop_1 As System.Windows.Forms.Label
	Public WithEvents frmCrop As System.Windows.Forms.GroupBox
	Public WithEvents butOK As System.Windows.Forms.Button
	Public WithEvents butExport As System.Windows.Forms.Button
	Public WithEvents butExportGraph As System.Windows.Forms.Button
	Public WithEvents butLast As System.Windows.Forms.Button
	Public WithEvents frmButtons As System.Windows.Forms.Panel
	Public WithEvents _butMaximise_0 As System.Windows.Forms.Button
	Public WithEvents _ssTabs_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents chkLogScaleY As System.Windows.Forms.CheckBox
	Public WithEvents chkLine As System.Windows.Forms.CheckBox
	Public WithEvents chkNetwork As System.Windows.Forms.CheckBox
	Public WithEvents frmOptions As System.Windows.Forms.GroupBox
	Public WithEvents _ssTabs_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents cbDisplayNet As System.Windows.Forms.ComboBox
	Public WithEvents chkNormalise As System.Windows.Forms.CheckBox
	Public WithEvents txtNormPerc As System.Windows.Forms.TextBox
	Public WithEvents txtNetBin As System.Windows.Forms.TextBox
	Public WithEvents chkHistogram As System.Windows.Forms.CheckBox
	Public WithEvents chkTotalMouseover As System.Windows.Forms.CheckBox
	Public WithEvents _chkTotalGraphType_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkTotalGraphType_0 As System.Windows.Forms.CheckBox
	Public WithEvents chkShowCurrent As System.Windows.Forms.CheckBox
	Public WithEvents frmTotalGraphType As System.Windows.Forms.GroupBox
	Public WithEvents _ssTabs_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents butWizard As System.Windows.Forms.Button
	Public WithEvents butResGenerate As System.Windows.Forms.Button
	Public WithEvents cbResOption As System.Windows.Forms.ComboBox
	Public WithEvents txtResPost As System.Windows.Forms.TextBox
	Public WithEvents txtResPre As System.Windows.Forms.TextBox
#End Region
End Class
