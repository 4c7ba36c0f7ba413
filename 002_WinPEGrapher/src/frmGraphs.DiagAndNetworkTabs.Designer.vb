Partial Class frmGraphs
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
		Me.tcCum.TabIndex = 341
		Me.gbCum.Controls.Add(_butDeleteSettings_0)
		Me.gbCum.Controls.Add(_butPrevSettings_0)
		Me.gbCum.Controls.Add(_butAddSettings_0)
		Me.gbCum.Controls.Add(Label6)
		Me.gbCum.Controls.Add(_lblPrevSettings_0)
		Me.gbCum.Controls.Add(_butShowParams_0)
		Me.gbCum.Controls.Add(_butClearParams_0)
		Me.gbCum.Controls.Add(_cbPrevSettings_0)
		Me.gbCum.Controls.Add(_txtOptions_0)
		Me.gbCum.Controls.Add(_tvOptions_0)
		Me.gbCum.Controls.Add(_butHideParams_0)
		Me.gbCum.Location = New System.Drawing.Point(0, -6)
		Me.gbCum.Name = "gbCum"
		Me.gbCum.Size = New System.Drawing.Size(645, 60)
		Me.gbCum.TabIndex = 365
		Me.gbCum.TabStop = False
		Me._butPrevSettings_0.BackColor = System.Drawing.SystemColors.Control
		Me._butPrevSettings_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._butPrevSettings_0.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butPrevSettings_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butPrevSettings_0.Location = New System.Drawing.Point(580, 9)
		Me._butPrevSettings_0.Name = "_butPrevSettings_0"
		Me._butPrevSettings_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butPrevSettings_0.Size = New System.Drawing.Size(20, 21)
		Me._butPrevSettings_0.TabIndex = 374
		Me._butPrevSettings_0.Text = "ü"
		Me._butPrevSettings_0.UseVisualStyleBackColor = False
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(10, 37)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(57, 13)
		Me.Label6.TabIndex = 372
		Me.Label6.Text = "X Axis:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblPrevSettings_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblPrevSettings_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblPrevSettings_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblPrevSettings_0.Location = New System.Drawing.Point(10, 13)
		Me._lblPrevSettings_0.Name = "_lblPrevSettings_0"
		Me._lblPrevSettings_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblPrevSettings_0.Size = New System.Drawing.Size(57, 13)
		Me._lblPrevSettings_0.TabIndex = 370
		Me._lblPrevSettings_0.Text = "Settings:"
		Me._lblPrevSettings_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._butShowParams_0.BackColor = System.Drawing.SystemColors.Control
		Me._butShowParams_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._butShowParams_0.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butShowParams_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butShowParams_0.Location = New System.Drawing.Point(557, 33)
		Me._butShowParams_0.Name = "_butShowParams_0"
		Me._butShowParams_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butShowParams_0.Size = New System.Drawing.Size(17, 21)
		Me._butShowParams_0.TabIndex = 366
		Me._butShowParams_0.Text = "6"
		Me._butShowParams_0.UseVisualStyleBackColor = False
		Me._butClearParams_0.BackColor = System.Drawing.SystemColors.Control
		Me._butClearParams_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._butClearParams_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butClearParams_0.Location = New System.Drawing.Point(580, 33)
		Me._butClearParams_0.Name = "_butClearParams_0"
		Me._butClearParams_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butClearParams_0.Size = New System.Drawing.Size(61, 21)
		Me._butClearParams_0.TabIndex = 367
		Me._butClearParams_0.Text = "Clear"
		Me._butClearParams_0.UseVisualStyleBackColor = False
		Me._cbPrevSettings_0.BackColor = System.Drawing.SystemColors.Window
		Me._cbPrevSettings_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cbPrevSettings_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cbPrevSettings_0.Location = New System.Drawing.Point(70, 9)
		Me._cbPrevSettings_0.Name = "_cbPrevSettings_0"
		Me._cbPrevSettings_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cbPrevSettings_0.Size = New System.Drawing.Size(504, 21)
		Me._cbPrevSettings_0.TabIndex = 369
		Me._txtOptions_0.AcceptsReturn = True
		Me._txtOptions_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtOptions_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtOptions_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtOptions_0.Location = New System.Drawing.Point(70, 33)
		Me._txtOptions_0.MaxLength = 0
		Me._txtOptions_0.Name = "_txtOptions_0"
		Me._txtOptions_0.ReadOnly = True
		Me._txtOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtOptions_0.Size = New System.Drawing.Size(489, 21)
		Me._txtOptions_0.TabIndex = 371
		Me._tvOptions_0.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._tvOptions_0.Location = New System.Drawing.Point(70, 33)
		Me._tvOptions_0.Name = "_tvOptions_0"
		Me._tvOptions_0.Scrollable = False
		Me._tvOptions_0.Size = New System.Drawing.Size(489, 21)
		Me._tvOptions_0.TabIndex = 365
		Me._butHideParams_0.BackColor = System.Drawing.SystemColors.Control
		Me._butHideParams_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._butHideParams_0.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butHideParams_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butHideParams_0.Location = New System.Drawing.Point(557, 33)
		Me._butHideParams_0.Name = "_butHideParams_0"
		Me._butHideParams_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butHideParams_0.Size = New System.Drawing.Size(17, 21)
		Me._butHideParams_0.TabIndex = 368
		Me._butHideParams_0.Text = "5"
		Me._butHideParams_0.UseVisualStyleBackColor = False
		Me._ssTabs_TabPage1.Controls.Add(lblFilter)
		Me._ssTabs_TabPage1.Controls.Add(butRefresh)
		Me._ssTabs_TabPage1.Controls.Add(gbLegend)
		Me._ssTabs_TabPage1.Controls.Add(butAbortNetwork)
		Me._ssTabs_TabPage1.Controls.Add(_butMaximise_1)
		Me._ssTabs_TabPage1.Controls.Add(pbNetwork)
		Me._ssTabs_TabPage1.Controls.Add(chkLogScaleX)
		Me._ssTabs_TabPage1.Controls.Add(chkLogScaleY)
		Me._ssTabs_TabPage1.Controls.Add(frmOptions)
		Me._ssTabs_TabPage1.Controls.Add(tcDiag)
		Me._ssTabs_TabPage1.Controls.Add(gbDiag)
		Me._ssTabs_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._ssTabs_TabPage1.Name = "_ssTabs_TabPage1"
		Me._ssTabs_TabPage1.Size = New System.Drawing.Size(645, 604)
		Me._ssTabs_TabPage1.TabIndex = 1
		Me._ssTabs_TabPage1.Text = "Parameter Diag."
		Me.lblFilter.BackColor = System.Drawing.SystemColors.Window
		Me.lblFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilter.ForeColor = System.Drawing.Color.Red
		Me.lblFilter.Location = New System.Drawing.Point(12, 536)
		Me.lblFilter.Name = "lblFilter"
		Me.lblFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFilter.Size = New System.Drawing.Size(82, 17)
		Me.lblFilter.TabIndex = 358
		Me.lblFilter.Text = "Data Filtered"
		Me.lblFilter.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblFilter.Visible = False
		Me.gbLegend.BackColor = System.Drawing.Color.White
		Me.gbLegend.Controls.Add(lblScale1)
		Me.gbLegend.Controls.Add(lblScale3)
		Me.gbLegend.Controls.Add(lblScale2)
		Me.gbLegend.Controls.Add(lblScale4)
		Me.gbLegend.Controls.Add(lblScale0)
		Me.gbLegend.Controls.Add(pbScale)
		Me.gbLegend.Location = New System.Drawing.Point(152, 495)
		Me.gbLegend.Name = "gbLegend"
		Me.gbLegend.Size = New System.Drawing.Size(344, 63)
		Me.gbLegend.TabIndex = 355
		Me.gbLegend.TabStop = False
		Me.gbLegend.Text = "Legend"
		Me.lblScale1.Location = New System.Drawing.Point(81, 42)
		Me.lblScale1.Name = "lblScale1"
		Me.lblScale1.Size = New System.Drawing.Size(40, 13)
		Me.lblScale1.TabIndex = 5
		Me.lblScale1.Text = "1"
		Me.lblScale1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblScale3.Location = New System.Drawing.Point(226, 42)
		Me.lblScale3.Name = "lblScale3"
		Me.lblScale3.Size = New System.Drawing.Size(40, 13)
		Me.lblScale3.TabIndex = 4
		Me.lblScale3.Text = "3"
		Me.lblScale3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblScale2.Location = New System.Drawing.Point(153, 42)
		Me.lblScale2.Name = "lblScale2"
		Me.lblScale2.Size = New System.Drawing.Size(40, 13)
		Me.lblScale2.TabIndex = 3
		Me.lblScale2.Text = "2"
		Me.lblScale2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblScale4.Location = New System.Drawing.Point(298, 42)
		Me.lblScale4.Name = "lblScale4"
		Me.lblScale4.Size = New System.Drawing.Size(40, 13)
		Me.lblScale4.TabIndex = 2
		Me.lblScale4.Text = "4"
		Me.lblScale4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblScale0.Location = New System.Drawing.Point(8, 42)
		Me.lblScale0.Name = "lblScale0"
		Me.lblScale0.Size = New System.Drawing.Size(40, 13)
		Me.lblScale0.TabIndex = 1
		Me.lblScale0.Text = "0"
		Me.lblScale0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.pbScale.Image = Global.WinPEGrapher.My.Resources.Resources.ColorScaleGRB
		Me.pbScale.InitialImage = Nothing
		Me.pbScale.Location = New System.Drawing.Point(26, 14)
		Me.pbScale.Name = "pbScale"
		Me.pbScale.Size = New System.Drawing.Size(292, 21)
		Me.pbScale.TabIndex = 0
		Me.pbScale.TabStop = False
		Me.pbNetwork.Location = New System.Drawing.Point(6, 101)
		Me.pbNetwork.Name = "pbNetwork"
		Me.pbNetwork.Size = New System.Drawing.Size(594, 11)
		Me.pbNetwork.TabIndex = 351
		Me.frmOptions.BackColor = System.Drawing.SystemColors.Control
		Me.frmOptions.Controls.Add(chkLegend)
		Me.frmOptions.Controls.Add(chkLinesDiag)
		Me.frmOptions.Controls.Add(chkHighlightDiag)
		Me.frmOptions.Controls.Add(Label13)
		Me.frmOptions.Controls.Add(numSize)
		Me.frmOptions.Controls.Add(cbColourVar)
		Me.frmOptions.Controls.Add(Label1)
		Me.frmOptions.Controls.Add(chkLine)
		Me.frmOptions.Controls.Add(chkNetwork)
		Me.frmOptions.Controls.Add(chkColourLog)
		Me.frmOptions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.frmOptions.Location = New System.Drawing.Point(6, 568)
		Me.frmOptions.Name = "frmOptions"
		Me.frmOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmOptions.Size = New System.Drawing.Size(637, 33)
		Me.frmOptions.TabIndex = 212
		Me.frmOptions.TabStop = False
		Me.Label13.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.Label13.Location = New System.Drawing.Point(181, 8)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(26, 21)
		Me.Label13.TabIndex = 316
		Me.Label13.Text = "Size:"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.numSize.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.numSize.Location = New System.Drawing.Point(213, 11)
		Me.numSize.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
		Me.numSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.numSize.Name = "numSize"
		Me.numSize.Size = New System.Drawing.Size(31, 18)
		Me.numSize.TabIndex = 315
		Me.numSize.Value = New Decimal(New Integer() {4, 0, 0, 0})
		Me.cbColourVar.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.cbColourVar.FormattingEnabled = True
		Me.cbColourVar.Items.AddRange(New Object() {"< Default >"})
		Me.cbColourVar.Location = New System.Drawing.Point(378, 10)
		Me.cbColourVar.Name = "cbColourVar"
		Me.cbColourVar.Size = New System.Drawing.Size(160, 19)
		Me.cbColourVar.TabIndex = 278
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.Label1.Location = New System.Drawing.Point(317, 13)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(55, 12)
		Me.Label1.TabIndex = 281
		Me.Label1.Text = "Colour Var:"
		Me.tcDiag.Location = New System.Drawing.Point(5, 100)
		Me.tcDiag.Name = "tcDiag"
		Me.tcDiag.Size = New System.Drawing.Size(638, 462)
		Me.tcDiag.TabIndex = 353
		Me.gbDiag.Controls.Add(_butDeleteSettings_1)
		Me.gbDiag.Controls.Add(_butAddSettings_1)
		Me.gbDiag.Controls.Add(butFunctionY)
		Me.gbDiag.Controls.Add(butFunctionX)
		Me.gbDiag.Controls.Add(_butShowParams_5)
		Me.gbDiag.Controls.Add(_txtOptions_5)
		Me.gbDiag.Controls.Add(Label10)
		Me.gbDiag.Controls.Add(_butShowParams_2)
		Me.gbDiag.Controls.Add(_butShowParams_1)
		Me.gbDiag.Controls.Add(_txtOptions_2)
		Me.gbDiag.Controls.Add(_txtOptions_1)
		Me.gbDiag.Controls.Add(_butPrevSettings_1)
		Me.gbDiag.Controls.Add(_cbPrevSettings_1)
		Me.gbDiag.Controls.Add(butSwitchAxes)
		Me.gbDiag.Controls.Add(_lblPrevSettings_1)
		Me.gbDiag.Controls.Add(_lblLabel_1)
		Me.gbDiag.Controls.Add(_lblLabel_0)
		Me.gbDiag.Controls.Add(_tvOptions_1)
		Me.gbDiag.Controls.Add(_butHideParams_1)
		Me.gbDiag.Controls.Add(_butHideParams_2)
		Me.gbDiag.Controls.Add(_tvOptions_2)
		Me.gbDiag.Controls.Add(_tvOptions_5)
		Me.gbDiag.Controls.Add(_butHideParams_5)
		Me.gbDiag.Location = New System.Drawing.Point(0, -6)
		Me.gbDiag.Name = "gbDiag"
		Me.gbDiag.Size = New System.Drawing.Size(645, 107)
		Me.gbDiag.TabIndex = 363
		Me.gbDiag.TabStop = False
		Me.butFunctionY.BackColor = System.Drawing.SystemColors.Control
		Me.butFunctionY.Cursor = System.Windows.Forms.Cursors.Default
		Me.butFunctionY.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butFunctionY.Location = New System.Drawing.Point(580, 57)
		Me.butFunctionY.Name = "butFunctionY"
		Me.butFunctionY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butFunctionY.Size = New System.Drawing.Size(61, 21)
		Me.butFunctionY.TabIndex = 378
		Me.butFunctionY.Text = "Function"
		Me.butFunctionY.UseVisualStyleBackColor = False
		Me.butFunctionX.BackColor = System.Drawing.SystemColors.Control
		Me.butFunctionX.Cursor = System.Windows.Forms.Cursors.Default
		Me.butFunctionX.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butFunctionX.Location = New System.Drawing.Point(580, 33)
		Me.butFunctionX.Name = "butFunctionX"
		Me.butFunctionX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butFunctionX.Size = New System.Drawing.Size(61, 21)
		Me.butFunctionX.TabIndex = 377
		Me.butFunctionX.Text = "Function"
		Me.butFunctionX.UseVisualStyleBackColor = False
		Me._butShowParams_5.BackColor = System.Drawing.SystemColors.Control
		Me._butShowParams_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._butShowParams_5.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butShowParams_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butShowParams_5.Location = New System.Drawing.Point(557, 80)
		Me._butShowParams_5.Name = "_butShowParams_5"
		Me._butShowParams_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butShowParams_5.Size = New System.Drawing.Size(17, 21)
		Me._butShowParams_5.TabIndex = 374
		Me._butShowParams_5.Text = "6"
		Me._butShowParams_5.UseVisualStyleBackColor = False
		Me._txtOptions_5.AcceptsReturn = True
		Me._txtOptions_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtOptions_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtOptions_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtOptions_5.Location = New System.Drawing.Point(70, 80)
		Me._txtOptions_5.MaxLength = 0
		Me._txtOptions_5.Name = "_txtOptions_5"
		Me._txtOptions_5.ReadOnly = True
		Me._txtOptions_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtOptions_5.Size = New System.Drawing.Size(489, 21)
		Me._txtOptions_5.TabIndex = 375
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(3, 83)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(64, 13)
		Me.Label10.TabIndex = 373
		Me.Label10.Text = "Mouseover:"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._butShowParams_2.BackColor = System.Drawing.SystemColors.Control
		Me._butShowParams_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._butShowParams_2.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butShowParams_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butShowParams_2.Location = New System.Drawing.Point(557, 57)
		Me._butShowParams_2.Name = "_butShowParams_2"
		Me._butShowParams_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butShowParams_2.Size = New System.Drawing.Size(17, 21)
		Me._butShowParams_2.TabIndex = 366
		Me._butShowParams_2.Text = "6"
		Me._butShowParams_2.UseVisualStyleBackColor = False
		Me._butShowParams_1.BackColor = System.Drawing.SystemColors.Control
		Me._butShowParams_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._butShowParams_1.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butShowParams_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butShowParams_1.Location = New System.Drawing.Point(557, 33)
		Me._butShowParams_1.Name = "_butShowParams_1"
		Me._butShowParams_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butShowParams_1.Size = New System.Drawing.Size(17, 21)
		Me._butShowParams_1.TabIndex = 365
		Me._butShowParams_1.Text = "6"
		Me._butShowParams_1.UseVisualStyleBackColor = False
		Me._txtOptions_2.AcceptsReturn = True
		Me._txtOptions_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtOptions_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtOptions_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtOptions_2.Location = New System.Drawing.Point(70, 57)
		Me._txtOptions_2.MaxLength = 0
		Me._txtOptions_2.Name = "_txtOptions_2"
		Me._txtOptions_2.ReadOnly = True
		Me._txtOptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtOptions_2.Size = New System.Drawing.Size(489, 21)
		Me._txtOptions_2.TabIndex = 372
		Me._txtOptions_1.AcceptsReturn = True
		Me._txtOptions_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtOptions_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtOptions_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtOptions_1.Location = New System.Drawing.Point(70, 33)
		Me._txtOptions_1.MaxLength = 0
		Me._txtOptions_1.Name = "_txtOptions_1"
		Me._txtOptions_1.ReadOnly = True
		Me._txtOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtOptions_1.Size = New System.Drawing.Size(489, 21)
		Me._txtOptions_1.TabIndex = 371
		Me._butPrevSettings_1.BackColor = System.Drawing.SystemColors.Control
		Me._butPrevSettings_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._butPrevSettings_1.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butPrevSettings_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butPrevSettings_1.Location = New System.Drawing.Point(580, 9)
		Me._butPrevSettings_1.Name = "_butPrevSettings_1"
		Me._butPrevSettings_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butPrevSettings_1.Size = New System.Drawing.Size(20, 21)
		Me._butPrevSettings_1.TabIndex = 370
		Me._butPrevSettings_1.Text = "ü"
		Me._butPrevSettings_1.UseVisualStyleBackColor = False
		Me._cbPrevSettings_1.BackColor = System.Drawing.SystemColors.Window
		Me._cbPrevSettings_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cbPrevSettings_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cbPrevSettings_1.Location = New System.Drawing.Point(70, 9)
		Me._cbPrevSettings_1.Name = "_cbPrevSettings_1"
		Me._cbPrevSettings_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cbPrevSettings_1.Size = New System.Drawing.Size(504, 21)
		Me._cbPrevSettings_1.TabIndex = 368
		Me._lblPrevSettings_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblPrevSettings_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblPrevSettings_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblPrevSettings_1.Location = New System.Drawing.Point(10, 13)
		Me._lblPrevSettings_1.Name = "_lblPrevSettings_1"
		Me._lblPrevSettings_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblPrevSettings_1.Size = New System.Drawing.Size(57, 13)
		Me._lblPrevSettings_1.TabIndex = 369
		Me._lblPrevSettings_1.Text = "Settings:"
		Me._lblPrevSettings_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblLabel_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblLabel_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblLabel_1.Location = New System.Drawing.Point(10, 61)
		Me._lblLabel_1.Name = "_lblLabel_1"
		Me._lblLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblLabel_1.Size = New System.Drawing.Size(57, 13)
		Me._lblLabel_1.TabIndex = 364
		Me._lblLabel_1.Text = "Y Axis:"
		Me._lblLabel_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblLabel_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblLabel_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblLabel_0.Location = New System.Drawing.Point(10, 37)
		Me._lblLabel_0.Name = "_lblLabel_0"
		Me._lblLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblLabel_0.Size = New System.Drawing.Size(57, 13)
		Me._lblLabel_0.TabIndex = 363
		Me._lblLabel_0.Text = "X Axis:"
		Me._lblLabel_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._tvOptions_1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._tvOptions_1.Location = New System.Drawing.Point(70, 33)
		Me._tvOptions_1.Name = "_tvOptions_1"
		Me._tvOptions_1.Scrollable = False
		Me._tvOptions_1.Size = New System.Drawing.Size(484, 21)
		Me._tvOptions_1.TabIndex = 381
		Me._butHideParams_1.BackColor = System.Drawing.SystemColors.Control
		Me._butHideParams_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._butHideParams_1.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butHideParams_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butHideParams_1.Location = New System.Drawing.Point(557, 33)
		Me._butHideParams_1.Name = "_butHideParams_1"
		Me._butHideParams_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butHideParams_1.Size = New System.Drawing.Size(17, 21)
		Me._butHideParams_1.TabIndex = 385
		Me._butHideParams_1.Text = "5"
		Me._butHideParams_1.UseVisualStyleBackColor = False
		Me._butHideParams_2.BackColor = System.Drawing.SystemColors.Control
		Me._butHideParams_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._butHideParams_2.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butHideParams_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butHideParams_2.Location = New System.Drawing.Point(557, 57)
		Me._butHideParams_2.Name = "_butHideParams_2"
		Me._butHideParams_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butHideParams_2.Size = New System.Drawing.Size(17, 21)
		Me._butHideParams_2.TabIndex = 384
		Me._butHideParams_2.Text = "5"
		Me._butHideParams_2.UseVisualStyleBackColor = False
		Me._tvOptions_2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._tvOptions_2.Location = New System.Drawing.Point(70, 57)
		Me._tvOptions_2.Name = "_tvOptions_2"
		Me._tvOptions_2.Scrollable = False
		Me._tvOptions_2.Size = New System.Drawing.Size(484, 21)
		Me._tvOptions_2.TabIndex = 382
		Me._tvOptions_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._tvOptions_5.Location = New System.Drawing.Point(70, 80)
		Me._tvOptions_5.Name = "_tvOptions_5"
		Me._tvOptions_5.Size = New System.Drawing.Size(489, 21)
		Me._tvOptions_5.TabIndex = 383
		Me._butHideParams_5.BackColor = System.Drawing.SystemColors.Control
		Me._butHideParams_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._butHideParams_5.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butHideParams_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butHideParams_5.Location = New System.Drawing.Point(557, 80)
		Me._butHideParams_5.Name = "_butHideParams_5"
		Me._butHideParams_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butHideParams_5.Size = New System.Drawing.Size(17, 21)
		Me._butHideParams_5.TabIndex = 386
		Me._butHideParams_5.Text = "5"
		Me._butHideParams_5.UseVisualStyleBackColor = False
		Me._ssTabs_TabPage2.Controls.Add(_butMaximise_2)
		Me._ssTabs_TabPage2.Controls.Add(butAbort)
		Me._ssTabs_TabPage2.Controls.Add(pbTotal)
		Me._ssTabs_TabPage2.Controls.Add(chkMinMaxTotal)
		Me._ssTabs_TabPage2.Controls.Add(chkTotalLogScale)
		Me._ssTabs_TabPage2.Controls.Add(frmTotalGraphType)
		Me._ssTabs_TabPage2.Controls.Add(tcTotal)
		Me._ssTabs_TabPage2.Controls.Add(gbTotal)
		Me._ssTabs_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._ssTabs_TabPage2.Name = "_ssTabs_TabPage2"
		Me._ssTabs_TabPage2.Size = New System.Drawing.Size(645, 604)
		Me._ssTabs_TabPage2.TabIndex = 2
		Me._ssTabs_TabPage2.Text = "Network Data"
		Me.pbTotal.Location = New System.Drawing.Point(6, 54)
		Me.pbTotal.Name = "pbTotal"
		Me.pbTotal.Size = New System.Drawing.Size(594, 11)
		Me.pbTotal.TabIndex = 347
		Me.frmTotalGraphType.BackColor = System.Drawing.SystemColors.Control
		Me.frmTotalGraphType.Controls.Add(chkTotalNetwork)
		Me.frmTotalGraphType.Controls.Add(cbDisplayNet)
		Me.frmTotalGraphType.Controls.Add(txtNormPerc)
		Me.frmTotalGraphType.Controls.Add(txtNetBin)
		Me.frmTotalGraphType.Controls.Add(chkHistogram)
		Me.frmTotalGraphType.Controls.Add(chkTotalMouseover)
		Me.frmTotalGraphType.Controls.Add(_chkTotalGraphType_1)
		Me.frmTotalGraphType.Controls.Add(_chkTotalGraphType_0)
		Me.frmTotalGraphType.Controls.Add(chkShowCurrent)
		Me.frmTotalGraphType.Controls.Add(chkNormalise)
		Me.frmTotalGraphType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.frmTotalGraphType.Location = New System.Drawing.Point(5, 559)
		Me.frmTotalGraphType.Name = "frmTotalGraphType"
		Me.frmTotalGraphType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmTotalGraphType.Size = New System.Drawing.Size(637, 42)
		Me.frmTotalGraphType.TabIndex = 13
		Me.frmTotalGraphType.TabStop = False
		Me.cbDisplayNet.BackColor = System.Drawing.SystemColors.Window
		Me.cbDisplayNet.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbDisplayNet.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbDisplayNet.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbDisplayNet.Items.AddRange(New Object() {"Complete", "Model Sections", "Construction TL"})
		Me.cbDisplayNet.Location = New System.Drawing.Point(532, 44)
		Me.cbDisplayNet.Name = "cbDisplayNet"
		Me.cbDisplayNet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbDisplayNet.Size = New System.Drawing.Size(105, 19)
		Me.cbDisplayNet.TabIndex = 318
		Me.txtNormPerc.AcceptsReturn = True
		Me.txtNormPerc.BackColor = System.Drawing.SystemColors.Window
		Me.txtNormPerc.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNormPerc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNormPerc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNormPerc.Location = New System.Drawing.Point(337, 16)
		Me.txtNormPerc.MaxLength = 0
		Me.txtNormPerc.Name = "txtNormPerc"
		Me.txtNormPerc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNormPerc.Size = New System.Drawing.Size(29, 18)
		Me.txtNormPerc.TabIndex = 268
		Me.txtNormPerc.Text = "50"
		Me.txtNormPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtNetBin.AcceptsReturn = True
		Me.txtNetBin.BackColor = System.Drawing.SystemColors.Window
		Me.txtNetBin.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNetBin.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNetBin.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNetBin.Location = New System.Drawing.Point(499, 44)
		Me.txtNetBin.MaxLength = 0
		Me.txtNetBin.Name = "txtNetBin"
		Me.txtNetBin.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNetBin.Size = New System.Drawing.Size(29, 18)
		Me.txtNetBin.TabIndex = 267
		Me.txtNetBin.Text = "1"
		Me.txtNetBin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.tcTotal.Location = New System.Drawing.Point(6, 54)
		Me.tcTotal.Name = "tcTotal"
		Me.tcTotal.Size = New System.Drawing.Size(637, 499)
		Me.tcTotal.TabIndex = 349
		Me.gbTotal.Controls.Add(_butDeleteSettings_2)
		Me.gbTotal.Controls.Add(_butPrevSettings_2)
		Me.gbTotal.Controls.Add(_butAddSettings_2)
		Me.gbTotal.Controls.Add(chkMulti)
		Me.gbTotal.Controls.Add(_txtOptions_3)
		Me.gbTotal.Controls.Add(_cbPrevSettings_2)
		Me.gbTotal.Controls.Add(_butShowParams_3)
		Me.gbTotal.Controls.Add(_tvOptions_3)
		Me.gbTotal.Controls.Add(_butHideParams_3)
		Me.gbTotal.Controls.Add(_lblPrevSettings_2)
		Me.gbTotal.Controls.Add(_lblLabel_5)
		Me.gbTotal.Location = New System.Drawing.Point(0, -6)
		Me.gbTotal.Name = "gbTotal"
		Me.gbTotal.Size = New System.Drawing.Size(645, 60)
		Me.gbTotal.TabIndex = 365
		Me.gbTotal.TabStop = False
		Me._butPrevSettings_2.BackColor = System.Drawing.SystemColors.Control
		Me._butPrevSettings_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._butPrevSettings_2.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butPrevSettings_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butPrevSettings_2.Location = New System.Drawing.Point(580, 9)
		Me._butPrevSettings_2.Name = "_butPrevSettings_2"
		Me._butPrevSettings_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butPrevSettings_2.Size = New System.Drawing.Size(20, 21)
		Me._butPrevSettings_2.TabIndex = 374
		Me._butPrevSettings_2.Text = "ü"
		Me._butPrevSettings_2.UseVisualStyleBackColor = False
		Me._txtOptions_3.AcceptsReturn = True
		Me._txtOptions_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtOptions_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtOptions_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtOptions_3.Location = New System.Drawing.Point(70, 33)
		Me._txtOptions_3.MaxLength = 0
		Me._txtOptions_3.Name = "_txtOptions_3"
		Me._txtOptions_3.ReadOnly = True
		Me._txtOptions_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtOptions_3.Size = New System.Drawing.Size(489, 21)
		Me._txtOptions_3.TabIndex = 371
		Me._cbPrevSettings_2.BackColor = System.Drawing.SystemColors.Window
		Me._cbPrevSettings_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cbPrevSettings_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cbPrevSettings_2.Location = New System.Drawing.Point(70, 9)
		Me._cbPrevSettings_2.Name = "_cbPrevSettings_2"
		Me._cbPrevSettings_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cbPrevSettings_2.Size = New System.Drawing.Size(504, 21)
		Me._cbPrevSettings_2.TabIndex = 369
		Me._butShowParams_3.BackColor = System.Drawing.SystemColors.Control
		Me._butShowParams_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._butShowParams_3.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butShowParams_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butShowParams_3.Location = New System.Drawing.Point(557, 33)
		Me._butShowParams_3.Name = "_butShowParams_3"
		Me._butShowParams_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butShowParams_3.Size = New System.Drawing.Size(17, 21)
		Me._butShowParams_3.TabIndex = 366
		Me._butShowParams_3.Text = "6"
		Me._butShowParams_3.UseVisualStyleBackColor = False
		Me._tvOptions_3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._tvOptions_3.Location = New System.Drawing.Point(70, 33)
		Me._tvOptions_3.Name = "_tvOptions_3"
		Me._tvOptions_3.Scrollable = False
		Me._tvOptions_3.Size = New System.Drawing.Size(489, 21)
		Me._tvOptions_3.TabIndex = 367
		Me._butHideParams_3.BackColor = System.Drawing.SystemColors.Control
		Me._butHideParams_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._butHideParams_3.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._butHideParams_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butHideParams_3.Location = New System.Drawing.Point(557, 33)
		Me._butHideParams_3.Name = "_butHideParams_3"
		Me._butHideParams_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butHideParams_3.Size = New System.Drawing.Size(17, 21)
		Me._butHideParams_3.TabIndex = 368
		Me._butHideParams_3.Text = "5"
		Me._butHideParams_3.UseVisualStyleBackColor = False
		Me._lblPrevSettings_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblPrevSettings_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblPrevSettings_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblPrevSettings_2.Location = New System.Drawing.Point(10, 13)
		Me._lblPrevSettings_2.Name = "_lblPrevSettings_2"
		Me._lblPrevSettings_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblPrevSettings_2.Size = New System.Drawing.Size(57, 13)
		Me._lblPrevSettings_2.TabIndex = 370
		Me._lblPrevSettings_2.Text = "Settings:"
		Me._lblPrevSettings_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblLabel_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblLabel_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblLabel_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblLabel_5.Location = New System.Drawing.Point(5, 37)
		Me._lblLabel_5.Name = "_lblLabel_5"
		Me._lblLabel_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblLabel_5.Size = New System.Drawing.Size(62, 13)
		Me._lblLabel_5.TabIndex = 365
		Me._lblLabel_5.Text = "Parameter:"
		Me._lblLabel_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._ssTabs_TabPage3.Controls.Add(butWizard)
		Me._ssTabs_TabPage3.Controls.Add(butResGenerate)
		Me._ssTabs_TabPage3.Controls.Add(cbResOption)
		Me._ssTabs_TabPage3.Controls.Add(txtResPost)
		Me._ssTabs_TabPage3.Controls.Add(txtResPre)
		Me._ssTabs_TabPage3.Controls.Add(_butResCurrent_1)
		Me._ssTabs_TabPage3.Controls.Add(_butResSelect_1)
		Me._ssTabs_TabPage3.Controls.Add(_butResSelect_0)
		Me._ssTabs_TabPage3.Controls.Add(_butResCurrent_0)
		Me._ssTabs_TabPage3.Controls.Add(ssRes)
		Me._ssTabs_TabPage3.Controls.Add(lblRationale)
		Me._ssTabs_TabPage3.Controls.Add(Label7)
		Me._ssTabs_TabPage3.Controls.Add(_lblLabel_4)
		Me._ssTabs_TabPage3.Controls.Add(_lblLabel_18)
		Me._ssTabs_TabPage3.Location = New System.Drawing.Point(4, 22)
		Me._ssTabs_TabPage3.Name = "_ssTabs_TabPage3"
		Me._ssTabs_TabPage3.Size = New System.Drawing.Size(645, 604)
		Me._ssTabs_TabPage3.TabIndex = 3
		Me._ssTabs_TabPage3.Text = "Residual Life"
		Me.butWizard.BackColor = System.Drawing.SystemColors.Control
		Me.butWizard.Cursor = System.Windows.Forms.Cursors.Default
		Me.butWizard.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butWizard.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butWizard.Location = New System.Drawing.Point(520, 55)
		Me.butWizard.Name = "butWizard"
		Me.butWizard.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butWizard.Size = New System.Drawing.Size(13, 13)
		Me.butWizard.TabIndex = 119
		Me.butWizard.Text = "?"
		Me.butWizard.UseVisualStyleBackColor = False
		Me.butResGenerate.BackColor = System.Drawing.SystemColors.Control
		Me.butResGenerate.Cursor = System.Windows.Forms.Cursors.Default
		Me.butResGenerate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.butResGenerate.Location = New System.Drawing.Point(536, 51)
		Me.butResGenerate.Name = "butResGenerate"
		Me.butResGenerate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.butResGenerate.Size = New System.Drawing.Size(57, 21)
		Me.butResGenerate.TabIndex = 42
		Me.butResGenerate.Text = "Generate"
		Me.butResGenerate.UseVisualStyleBackColor = False
		Me.cbResOption.BackColor = System.Drawing.SystemColors.Window
		Me.cbResOption.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbResOption.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbResOption.Items.AddRange(New Object() {"TNZ Precedent (Eqns 10.3 & 10.4) - Pre and Post FWD", "GMP Precedent - Post FWD Only", "Austroads Strain Precedent - Post FWD Only", "Austroads Absolute Strain GMP - Post FWD Only", "Austroads Simplified Deflection"})
		Me.cbResOption.Location = New System.Drawing.Point(128, 51)
		Me.cbResOption.Name = "cbResOption"
		Me.cbResOption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbResOption.Size = New System.Drawing.Size(389, 21)
		Me.cbResOption.TabIndex = 33
		Me.txtResPost.AcceptsReturn = True
		Me.txtResPost.BackColor = System.Drawing.SystemColors.Window
		Me.txtResPost.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtResPost.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtResPost.Location = New System.Drawing.Point(128, 27)
		Me.txtResPost.MaxLength = 0
		Me.txtResPost.Name = "txtResPost"
		Me.txtResPost.ReadOnly = True
		Me.txtResPost.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtResPost.Size = New System.Drawing.Size(389, 21)
		Me.txtResPost.TabIndex = 31
		Me.txtResPre.AcceptsReturn = True
		Me.txtResPre.BackColor = System.Drawing.SystemColors.Window
		Me.txtResPre.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtResPre.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtResPre.Location = New System.Drawing.Point(128, 3)
		Me.txtResPre.MaxLength = 0
		Me.txtResPre.Name = "txtResPre"
		Me.txtResPre.ReadOnly = True
		Me.txtResPre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtResPre.Size = New System.Drawing.Size(389, 21)
		Me.txtResPre.TabIndex = 30
		Me._butResCurrent_1.BackColor = System.Drawing.SystemColors.Control
		Me._butResCurrent_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._butResCurrent_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butResCurrent_1.Location = New System.Drawing.Point(520, 27)
		Me._butResCurrent_1.Name = "_butResCurrent_1"
		Me._butResCurrent_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butResCurrent_1.Size = New System.Drawing.Size(73, 21)
		Me._butResCurrent_1.TabIndex = 27
		Me._butResCurrent_1.Text = "Use Current"
		Me._butResCurrent_1.UseVisualStyleBackColor = False
		Me._butResSelect_1.BackColor = System.Drawing.SystemColors.Control
		Me._butResSelect_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._butResSelect_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butResSelect_1.Location = New System.Drawing.Point(596, 27)
		Me._butResSelect_1.Name = "_butResSelect_1"
		Me._butResSelect_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butResSelect_1.Size = New System.Drawing.Size(49, 21)
		Me._butResSelect_1.TabIndex = 26
		Me._butResSelect_1.Text = "Browse"
		Me._butResSelect_1.UseVisualStyleBackColor = False
		Me._butResSelect_0.BackColor = System.Drawing.SystemColors.Control
		Me._butResSelect_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._butResSelect_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butResSelect_0.Location = New System.Drawing.Point(596, 3)
		Me._butResSelect_0.Name = "_butResSelect_0"
		Me._butResSelect_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butResSelect_0.Size = New System.Drawing.Size(49, 21)
		Me._butResSelect_0.TabIndex = 25
		Me._butResSelect_0.Text = "Browse"
		Me._butResSelect_0.UseVisualStyleBackColor = False
		Me._butResCurrent_0.BackColor = System.Drawing.SystemColors.Control
		Me._butResCurrent_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._butResCurrent_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._butResCurrent_0.Location = New System.Drawing.Point(520, 3)
		Me._butResCurrent_0.Name = "_butResCurrent_0"
		Me._butResCurrent_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._butResCurrent_0.Size = New System.Drawing.Size(73, 21)
		Me._butResCurrent_0.TabIndex = 24
		Me._butResCurrent_0.Text = "Use Current"
		Me._butResCurrent_0.UseVisualStyleBackColor = False
		Me.ssRes.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.ssRes.Controls.Add(_ssRes_TabPage0)
		Me.ssRes.Controls.Add(_ssRes_TabPage1)
		Me.ssRes.Controls.Add(_ssRes_TabPage2)
		Me.ssRes.Controls.Add(_ssRes_TabPage3)
		Me.ssRes.Controls.Add(_ssRes_TabPage4)
		Me.ssRes.Controls.Add(_ssRes_TabPage5)
		Me.ssRes.ItemSize = New System.Drawing.Size(42, 18)
		Me.ssRes.Location = New System.Drawing.Point(8, 79)
		Me.ssRes.Name = "ssRes"
		Me.ssRes.SelectedIndex = 0
		Me.ssRes.Size = New System.Drawing.Size(637, 492)
		Me.ssRes.TabIndex = 34
		Me._ssRes_TabPage0.Controls.Add(Label12)
		Me._ssRes_TabPage0.Controls.Add(Label11)
		Me._ssRes_TabPage0.Controls.Add(lblResGMPWarn)
		Me._ssRes_TabPage0.Controls.Add(lblTitle0)
		Me._ssRes_TabPage0.Controls.Add(_frmResTerm_0)
		Me._ssRes_TabPage0.Controls.Add(frmResGMP)
		Me._ssRes_TabPage0.Controls.Add(_frmResLifeParam_0)
		Me._ssRes_TabPage0.Controls.Add(frmResPreRatios)
		Me._ssRes_TabPage0.Controls.Add(tcResPre)
	End Sub
#End Region
End Class
