<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCustom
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
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lblComment As System.Windows.Forms.TextBox
    Public WithEvents _butMove_3 As System.Windows.Forms.Button
    Public WithEvents _butMove_1 As System.Windows.Forms.Button
    Public WithEvents _butMove_0 As System.Windows.Forms.Button
    Public WithEvents _butMove_2 As System.Windows.Forms.Button
    Public WithEvents butImport As System.Windows.Forms.Button
    Public WithEvents butNetwork As System.Windows.Forms.Button
    Public WithEvents butModify As System.Windows.Forms.Button
    Public WithEvents tvOptions As System.Windows.Forms.TreeView
    Public WithEvents _optOrder_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optOrder_0 As System.Windows.Forms.RadioButton
	Public WithEvents chkGroup As System.Windows.Forms.CheckBox
	Public WithEvents _chkAuto_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkAuto_0 As System.Windows.Forms.CheckBox
    Public WithEvents _cbGraphOpt_2 As System.Windows.Forms.ComboBox
	Public WithEvents _txtOptions_0 As System.Windows.Forms.TextBox
	Public WithEvents _txtOptions_1 As System.Windows.Forms.TextBox
	Public WithEvents _cbGraphOpt_0 As System.Windows.Forms.ComboBox
	Public WithEvents _cbGraphOpt_1 As System.Windows.Forms.ComboBox
	Public WithEvents _lblOptions_0 As System.Windows.Forms.Label
	Public WithEvents _lblOptions_4 As System.Windows.Forms.Label
	Public WithEvents _lblOptions_1 As System.Windows.Forms.Label
	Public WithEvents _lblOptions_2 As System.Windows.Forms.Label
	Public WithEvents _lblOptions_3 As System.Windows.Forms.Label
	Public WithEvents frameOptions As System.Windows.Forms.GroupBox
    Public WithEvents butDeselectAll As System.Windows.Forms.Button
    Public WithEvents butDeselect As System.Windows.Forms.Button
    Public WithEvents butSelect As System.Windows.Forms.Button
    Public WithEvents butCancel As System.Windows.Forms.Button
    Public WithEvents butOK As System.Windows.Forms.Button
    Public WithEvents tvSelected As System.Windows.Forms.TreeView
    Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._butMove_3 = New System.Windows.Forms.Button()
        Me._butMove_1 = New System.Windows.Forms.Button()
        Me._butMove_0 = New System.Windows.Forms.Button()
        Me._butMove_2 = New System.Windows.Forms.Button()
        Me.butImport = New System.Windows.Forms.Button()
        Me.butModify = New System.Windows.Forms.Button()
        Me.butDeselectAll = New System.Windows.Forms.Button()
        Me.butDeselect = New System.Windows.Forms.Button()
        Me.butSelect = New System.Windows.Forms.Button()
        Me.lblComment = New System.Windows.Forms.TextBox()
        Me.butNetwork = New System.Windows.Forms.Button()
        Me.tvOptions = New System.Windows.Forms.TreeView()
        Me._optOrder_1 = New System.Windows.Forms.RadioButton()
        Me._optOrder_0 = New System.Windows.Forms.RadioButton()
        Me.chkGroup = New System.Windows.Forms.CheckBox()
        Me.frameOptions = New System.Windows.Forms.GroupBox()
        Me._chkAuto_1 = New System.Windows.Forms.CheckBox()
        Me._chkAuto_0 = New System.Windows.Forms.CheckBox()
        Me._cbGraphOpt_2 = New System.Windows.Forms.ComboBox()
        Me._txtOptions_0 = New System.Windows.Forms.TextBox()
        Me._txtOptions_1 = New System.Windows.Forms.TextBox()
        Me._cbGraphOpt_0 = New System.Windows.Forms.ComboBox()
        Me._cbGraphOpt_1 = New System.Windows.Forms.ComboBox()
        Me._lblOptions_0 = New System.Windows.Forms.Label()
        Me._lblOptions_4 = New System.Windows.Forms.Label()
        Me._lblOptions_1 = New System.Windows.Forms.Label()
        Me._lblOptions_2 = New System.Windows.Forms.Label()
        Me._lblOptions_3 = New System.Windows.Forms.Label()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.tvSelected = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.frameOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        '_butMove_3
        '
        Me._butMove_3.BackColor = System.Drawing.SystemColors.Control
        Me._butMove_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._butMove_3.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._butMove_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butMove_3.Location = New System.Drawing.Point(432, 364)
        Me._butMove_3.Name = "_butMove_3"
        Me._butMove_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butMove_3.Size = New System.Drawing.Size(25, 25)
        Me._butMove_3.TabIndex = 17
        Me._butMove_3.Text = "ê"
        Me.ToolTip1.SetToolTip(Me._butMove_3, "Move to Bottom")
        Me._butMove_3.UseVisualStyleBackColor = False
        '
        '_butMove_1
        '
        Me._butMove_1.BackColor = System.Drawing.SystemColors.Control
        Me._butMove_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._butMove_1.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._butMove_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butMove_1.Location = New System.Drawing.Point(432, 340)
        Me._butMove_1.Name = "_butMove_1"
        Me._butMove_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butMove_1.Size = New System.Drawing.Size(25, 25)
        Me._butMove_1.TabIndex = 7
        Me._butMove_1.Text = "â"
        Me.ToolTip1.SetToolTip(Me._butMove_1, "Move Down")
        Me._butMove_1.UseVisualStyleBackColor = False
        '
        '_butMove_0
        '
        Me._butMove_0.BackColor = System.Drawing.SystemColors.Control
        Me._butMove_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._butMove_0.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._butMove_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butMove_0.Location = New System.Drawing.Point(432, 316)
        Me._butMove_0.Name = "_butMove_0"
        Me._butMove_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butMove_0.Size = New System.Drawing.Size(25, 25)
        Me._butMove_0.TabIndex = 6
        Me._butMove_0.Text = "á"
        Me.ToolTip1.SetToolTip(Me._butMove_0, "Move Up")
        Me._butMove_0.UseVisualStyleBackColor = False
        '
        '_butMove_2
        '
        Me._butMove_2.BackColor = System.Drawing.SystemColors.Control
        Me._butMove_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._butMove_2.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._butMove_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butMove_2.Location = New System.Drawing.Point(432, 292)
        Me._butMove_2.Name = "_butMove_2"
        Me._butMove_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butMove_2.Size = New System.Drawing.Size(25, 25)
        Me._butMove_2.TabIndex = 30
        Me._butMove_2.Text = "é"
        Me.ToolTip1.SetToolTip(Me._butMove_2, "Move to Top")
        Me._butMove_2.UseVisualStyleBackColor = False
        '
        'butImport
        '
        Me.butImport.BackColor = System.Drawing.SystemColors.Control
        Me.butImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.butImport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.butImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butImport.Location = New System.Drawing.Point(828, 620)
        Me.butImport.Name = "butImport"
        Me.butImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butImport.Size = New System.Drawing.Size(65, 25)
        Me.butImport.TabIndex = 29
        Me.butImport.Text = "Recent"
        Me.ToolTip1.SetToolTip(Me.butImport, "Imports most recent custom settings")
        Me.butImport.UseVisualStyleBackColor = False
        '
        'butModify
        '
        Me.butModify.BackColor = System.Drawing.SystemColors.Control
        Me.butModify.Cursor = System.Windows.Forms.Cursors.Default
        Me.butModify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butModify.Location = New System.Drawing.Point(828, 592)
        Me.butModify.Name = "butModify"
        Me.butModify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butModify.Size = New System.Drawing.Size(65, 25)
        Me.butModify.TabIndex = 27
        Me.butModify.Text = "Update"
        Me.ToolTip1.SetToolTip(Me.butModify, "Change Options")
        Me.butModify.UseVisualStyleBackColor = False
        '
        'butDeselectAll
        '
        Me.butDeselectAll.BackColor = System.Drawing.SystemColors.Control
        Me.butDeselectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.butDeselectAll.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butDeselectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butDeselectAll.Location = New System.Drawing.Point(432, 260)
        Me.butDeselectAll.Name = "butDeselectAll"
        Me.butDeselectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butDeselectAll.Size = New System.Drawing.Size(25, 25)
        Me.butDeselectAll.TabIndex = 5
        Me.butDeselectAll.Text = "ç"
        Me.ToolTip1.SetToolTip(Me.butDeselectAll, "DeSelect All Graphs")
        Me.butDeselectAll.UseVisualStyleBackColor = False
        '
        'butDeselect
        '
        Me.butDeselect.BackColor = System.Drawing.SystemColors.Control
        Me.butDeselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.butDeselect.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butDeselect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butDeselect.Location = New System.Drawing.Point(432, 236)
        Me.butDeselect.Name = "butDeselect"
        Me.butDeselect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butDeselect.Size = New System.Drawing.Size(25, 25)
        Me.butDeselect.TabIndex = 4
        Me.butDeselect.Text = "ß"
        Me.ToolTip1.SetToolTip(Me.butDeselect, "DeSelect Graph")
        Me.butDeselect.UseVisualStyleBackColor = False
        '
        'butSelect
        '
        Me.butSelect.BackColor = System.Drawing.SystemColors.Control
        Me.butSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.butSelect.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butSelect.Location = New System.Drawing.Point(432, 212)
        Me.butSelect.Name = "butSelect"
        Me.butSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butSelect.Size = New System.Drawing.Size(25, 25)
        Me.butSelect.TabIndex = 3
        Me.butSelect.Text = "à"
        Me.ToolTip1.SetToolTip(Me.butSelect, "Select Graph")
        Me.butSelect.UseVisualStyleBackColor = False
        '
        'lblComment
        '
        Me.lblComment.AcceptsReturn = True
        Me.lblComment.BackColor = System.Drawing.SystemColors.Window
        Me.lblComment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblComment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblComment.Location = New System.Drawing.Point(8, 596)
        Me.lblComment.MaxLength = 0
        Me.lblComment.Multiline = True
        Me.lblComment.Name = "lblComment"
        Me.lblComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComment.Size = New System.Drawing.Size(565, 141)
        Me.lblComment.TabIndex = 31
        '
        'butNetwork
        '
        Me.butNetwork.BackColor = System.Drawing.SystemColors.Control
        Me.butNetwork.Cursor = System.Windows.Forms.Cursors.Default
        Me.butNetwork.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butNetwork.Location = New System.Drawing.Point(828, 648)
        Me.butNetwork.Name = "butNetwork"
        Me.butNetwork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butNetwork.Size = New System.Drawing.Size(65, 25)
        Me.butNetwork.TabIndex = 28
        Me.butNetwork.Text = "Network"
        Me.butNetwork.UseVisualStyleBackColor = False
        '
        'tvOptions
        '
        Me.tvOptions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvOptions.Location = New System.Drawing.Point(4, 20)
        Me.tvOptions.Name = "tvOptions"
        Me.tvOptions.Size = New System.Drawing.Size(421, 565)
        Me.tvOptions.TabIndex = 15
        '
        '_optOrder_1
        '
        Me._optOrder_1.BackColor = System.Drawing.SystemColors.Control
        Me._optOrder_1.Checked = True
        Me._optOrder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrder_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optOrder_1.Location = New System.Drawing.Point(132, 4)
        Me._optOrder_1.Name = "_optOrder_1"
        Me._optOrder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrder_1.Size = New System.Drawing.Size(69, 13)
        Me._optOrder_1.TabIndex = 1
        Me._optOrder_1.TabStop = True
        Me._optOrder_1.Text = "Pre-defined"
        Me._optOrder_1.UseVisualStyleBackColor = False
        '
        '_optOrder_0
        '
        Me._optOrder_0.BackColor = System.Drawing.SystemColors.Control
        Me._optOrder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrder_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optOrder_0.Location = New System.Drawing.Point(200, 4)
        Me._optOrder_0.Name = "_optOrder_0"
        Me._optOrder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrder_0.Size = New System.Drawing.Size(73, 13)
        Me._optOrder_0.TabIndex = 2
        Me._optOrder_0.TabStop = True
        Me._optOrder_0.Text = "Alphabetical"
        Me._optOrder_0.UseVisualStyleBackColor = False
        '
        'chkGroup
        '
        Me.chkGroup.BackColor = System.Drawing.SystemColors.Control
        Me.chkGroup.Checked = True
        Me.chkGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGroup.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGroup.Location = New System.Drawing.Point(4, 4)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGroup.Size = New System.Drawing.Size(85, 13)
        Me.chkGroup.TabIndex = 0
        Me.chkGroup.Text = "Show in Groups"
        Me.chkGroup.UseVisualStyleBackColor = False
        '
        'frameOptions
        '
        Me.frameOptions.BackColor = System.Drawing.SystemColors.Control
        Me.frameOptions.Controls.Add(Me._chkAuto_1)
        Me.frameOptions.Controls.Add(Me._chkAuto_0)
        Me.frameOptions.Controls.Add(Me._cbGraphOpt_2)
        Me.frameOptions.Controls.Add(Me._txtOptions_0)
        Me.frameOptions.Controls.Add(Me._txtOptions_1)
        Me.frameOptions.Controls.Add(Me._cbGraphOpt_0)
        Me.frameOptions.Controls.Add(Me._cbGraphOpt_1)
        Me.frameOptions.Controls.Add(Me._lblOptions_0)
        Me.frameOptions.Controls.Add(Me._lblOptions_4)
        Me.frameOptions.Controls.Add(Me._lblOptions_1)
        Me.frameOptions.Controls.Add(Me._lblOptions_2)
        Me.frameOptions.Controls.Add(Me._lblOptions_3)
        Me.frameOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameOptions.Location = New System.Drawing.Point(580, 592)
        Me.frameOptions.Name = "frameOptions"
        Me.frameOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameOptions.Size = New System.Drawing.Size(241, 149)
        Me.frameOptions.TabIndex = 18
        Me.frameOptions.TabStop = False
        Me.frameOptions.Text = "Options"
        '
        '_chkAuto_1
        '
        Me._chkAuto_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkAuto_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkAuto_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkAuto_1.Location = New System.Drawing.Point(160, 44)
        Me._chkAuto_1.Name = "_chkAuto_1"
        Me._chkAuto_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkAuto_1.Size = New System.Drawing.Size(73, 17)
        Me._chkAuto_1.TabIndex = 26
        Me._chkAuto_1.Text = "Auto"
        Me._chkAuto_1.UseVisualStyleBackColor = False
        '
        '_chkAuto_0
        '
        Me._chkAuto_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkAuto_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkAuto_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkAuto_0.Location = New System.Drawing.Point(160, 20)
        Me._chkAuto_0.Name = "_chkAuto_0"
        Me._chkAuto_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkAuto_0.Size = New System.Drawing.Size(73, 17)
        Me._chkAuto_0.TabIndex = 24
        Me._chkAuto_0.Text = "Auto"
        Me._chkAuto_0.UseVisualStyleBackColor = False
        '
        '_cbGraphOpt_2
        '
        Me._cbGraphOpt_2.BackColor = System.Drawing.SystemColors.Window
        Me._cbGraphOpt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cbGraphOpt_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cbGraphOpt_2.Items.AddRange(New Object() {"Linear", "Logarithmic", "Inverted Linear", "Inverted Logarithmic"})
        Me._cbGraphOpt_2.Location = New System.Drawing.Point(64, 68)
        Me._cbGraphOpt_2.Name = "_cbGraphOpt_2"
        Me._cbGraphOpt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cbGraphOpt_2.Size = New System.Drawing.Size(93, 21)
        Me._cbGraphOpt_2.TabIndex = 10
        '
        '_txtOptions_0
        '
        Me._txtOptions_0.AcceptsReturn = True
        Me._txtOptions_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtOptions_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOptions_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOptions_0.Location = New System.Drawing.Point(64, 20)
        Me._txtOptions_0.MaxLength = 0
        Me._txtOptions_0.Name = "_txtOptions_0"
        Me._txtOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOptions_0.Size = New System.Drawing.Size(89, 21)
        Me._txtOptions_0.TabIndex = 8
        '
        '_txtOptions_1
        '
        Me._txtOptions_1.AcceptsReturn = True
        Me._txtOptions_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtOptions_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOptions_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOptions_1.Location = New System.Drawing.Point(64, 44)
        Me._txtOptions_1.MaxLength = 0
        Me._txtOptions_1.Name = "_txtOptions_1"
        Me._txtOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOptions_1.Size = New System.Drawing.Size(89, 21)
        Me._txtOptions_1.TabIndex = 9
        '
        '_cbGraphOpt_0
        '
        Me._cbGraphOpt_0.BackColor = System.Drawing.SystemColors.Window
        Me._cbGraphOpt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cbGraphOpt_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cbGraphOpt_0.Items.AddRange(New Object() {"White", "Light Blue", "Dark Blue", "Purple", "Yellow", "Orange", "Brown", "Light Gray", "Dark Gray", "Blue", "Green", "Cyan", "Red", "Pink"})
        Me._cbGraphOpt_0.Location = New System.Drawing.Point(64, 116)
        Me._cbGraphOpt_0.Name = "_cbGraphOpt_0"
        Me._cbGraphOpt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cbGraphOpt_0.Size = New System.Drawing.Size(93, 21)
        Me._cbGraphOpt_0.TabIndex = 12
        '
        '_cbGraphOpt_1
        '
        Me._cbGraphOpt_1.BackColor = System.Drawing.SystemColors.Window
        Me._cbGraphOpt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cbGraphOpt_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cbGraphOpt_1.Items.AddRange(New Object() {"Line", "Area"})
        Me._cbGraphOpt_1.Location = New System.Drawing.Point(64, 92)
        Me._cbGraphOpt_1.Name = "_cbGraphOpt_1"
        Me._cbGraphOpt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cbGraphOpt_1.Size = New System.Drawing.Size(93, 21)
        Me._cbGraphOpt_1.TabIndex = 11
        '
        '_lblOptions_0
        '
        Me._lblOptions_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_0.Location = New System.Drawing.Point(12, 24)
        Me._lblOptions_0.Name = "_lblOptions_0"
        Me._lblOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_0.Size = New System.Drawing.Size(49, 13)
        Me._lblOptions_0.TabIndex = 25
        Me._lblOptions_0.Text = "Minimum:"
        Me._lblOptions_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblOptions_4
        '
        Me._lblOptions_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_4.Location = New System.Drawing.Point(24, 72)
        Me._lblOptions_4.Name = "_lblOptions_4"
        Me._lblOptions_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_4.Size = New System.Drawing.Size(37, 13)
        Me._lblOptions_4.TabIndex = 22
        Me._lblOptions_4.Text = "Y-Axis:"
        Me._lblOptions_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblOptions_1
        '
        Me._lblOptions_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_1.Location = New System.Drawing.Point(8, 48)
        Me._lblOptions_1.Name = "_lblOptions_1"
        Me._lblOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_1.Size = New System.Drawing.Size(53, 13)
        Me._lblOptions_1.TabIndex = 21
        Me._lblOptions_1.Text = "Maximum:"
        Me._lblOptions_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblOptions_2
        '
        Me._lblOptions_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_2.Location = New System.Drawing.Point(24, 120)
        Me._lblOptions_2.Name = "_lblOptions_2"
        Me._lblOptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_2.Size = New System.Drawing.Size(37, 13)
        Me._lblOptions_2.TabIndex = 20
        Me._lblOptions_2.Text = "Colour:"
        Me._lblOptions_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblOptions_3
        '
        Me._lblOptions_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_3.Location = New System.Drawing.Point(28, 96)
        Me._lblOptions_3.Name = "_lblOptions_3"
        Me._lblOptions_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_3.Size = New System.Drawing.Size(33, 13)
        Me._lblOptions_3.TabIndex = 19
        Me._lblOptions_3.Text = "Mode:"
        Me._lblOptions_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'butCancel
        '
        Me.butCancel.BackColor = System.Drawing.SystemColors.Control
        Me.butCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.butCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butCancel.Location = New System.Drawing.Point(828, 716)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butCancel.Size = New System.Drawing.Size(65, 25)
        Me.butCancel.TabIndex = 14
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'butOK
        '
        Me.butOK.BackColor = System.Drawing.SystemColors.Control
        Me.butOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.butOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butOK.Location = New System.Drawing.Point(828, 688)
        Me.butOK.Name = "butOK"
        Me.butOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butOK.Size = New System.Drawing.Size(65, 25)
        Me.butOK.TabIndex = 13
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = False
        '
        'tvSelected
        '
        Me.tvSelected.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvSelected.Location = New System.Drawing.Point(464, 20)
        Me.tvSelected.Name = "tvSelected"
        Me.tvSelected.Size = New System.Drawing.Size(429, 565)
        Me.tvSelected.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(104, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Order:"
        '
        'frmCustom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(898, 746)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me._butMove_3)
        Me.Controls.Add(Me._butMove_1)
        Me.Controls.Add(Me._butMove_0)
        Me.Controls.Add(Me._butMove_2)
        Me.Controls.Add(Me.butImport)
        Me.Controls.Add(Me.butNetwork)
        Me.Controls.Add(Me.butModify)
        Me.Controls.Add(Me.tvOptions)
        Me.Controls.Add(Me._optOrder_1)
        Me.Controls.Add(Me._optOrder_0)
        Me.Controls.Add(Me.chkGroup)
        Me.Controls.Add(Me.frameOptions)
        Me.Controls.Add(Me.butDeselectAll)
        Me.Controls.Add(Me.butDeselect)
        Me.Controls.Add(Me.butSelect)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.tvSelected)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 28)
        Me.Name = "frmCustom"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customize Graph"
        Me.frameOptions.ResumeLayout(False)
        Me.frameOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
