Partial Class frmGraphs
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraphs))
        Me.butCustomDelete.Size = New System.Drawing.Size(65, 21)
        Me.butCustomDelete.TabIndex = 253
        Me.butCustomDelete.Text = "Delete Last"
        Me.ToolTip1.SetToolTip(Me.butCustomDelete, "You can also Shift-Click on the chart to delete the last point.")
        Me.butCustomDelete.UseVisualStyleBackColor = False
        Me.butCustomCopy.BackColor = System.Drawing.SystemColors.Control
        Me.butCustomCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.butCustomCopy.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butCustomCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butCustomCopy.Location = New System.Drawing.Point(148, 13)
        Me.butCustomCopy.Name = "butCustomCopy"
        Me.butCustomCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butCustomCopy.Size = New System.Drawing.Size(65, 21)
        Me.butCustomCopy.TabIndex = 254
        Me.butCustomCopy.Text = "Copy Lines"
        Me.ToolTip1.SetToolTip(Me.butCustomCopy, "Copies the data in the table to the Clipboard.")
        Me.butCustomCopy.UseVisualStyleBackColor = False
        Me.butCustomUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.butCustomUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.butCustomUpdate.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butCustomUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butCustomUpdate.Location = New System.Drawing.Point(219, 13)
        Me.butCustomUpdate.Name = "butCustomUpdate"
        Me.butCustomUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butCustomUpdate.Size = New System.Drawing.Size(65, 21)
        Me.butCustomUpdate.TabIndex = 255
        Me.butCustomUpdate.Text = "Update Chart"
        Me.ToolTip1.SetToolTip(Me.butCustomUpdate, "Updates the chart if there have been changes to the table.")
        Me.butCustomUpdate.UseVisualStyleBackColor = False
        Me.chkFuzzyX.BackColor = System.Drawing.SystemColors.Control
        Me.chkFuzzyX.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFuzzyX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFuzzyX.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFuzzyX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFuzzyX.Location = New System.Drawing.Point(509, 12)
        Me.chkFuzzyX.Name = "chkFuzzyX"
        Me.chkFuzzyX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFuzzyX.Size = New System.Drawing.Size(55, 17)
        Me.chkFuzzyX.TabIndex = 308
        Me.chkFuzzyX.Text = "Fuzzy X"
        Me.ToolTip1.SetToolTip(Me.chkFuzzyX, "Applies a random 1% variation from the actual point to separate points overlappin" &
                "g due to rounding.")
        Me.chkFuzzyX.UseVisualStyleBackColor = False
        Me.chkFuzzyY.BackColor = System.Drawing.SystemColors.Control
        Me.chkFuzzyY.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFuzzyY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFuzzyY.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFuzzyY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFuzzyY.Location = New System.Drawing.Point(509, 28)
        Me.chkFuzzyY.Name = "chkFuzzyY"
        Me.chkFuzzyY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFuzzyY.Size = New System.Drawing.Size(55, 17)
        Me.chkFuzzyY.TabIndex = 309
        Me.chkFuzzyY.Text = "Fuzzy Y"
        Me.ToolTip1.SetToolTip(Me.chkFuzzyY, "Applies a random 1% variation from the actual point to separate points overlappin" &
                "g due to rounding.")
        Me.chkFuzzyY.UseVisualStyleBackColor = False
        Me.butRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.butRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.butRefresh.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butRefresh.Location = New System.Drawing.Point(579, 101)
        Me.butRefresh.Margin = New System.Windows.Forms.Padding(0)
        Me.butRefresh.Name = "butRefresh"
        Me.butRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butRefresh.Size = New System.Drawing.Size(38, 18)
        Me.butRefresh.TabIndex = 357
        Me.butRefresh.Text = "BACK"
        Me.ToolTip1.SetToolTip(Me.butRefresh, "Refresh Graph")
        Me.butRefresh.UseVisualStyleBackColor = False
        Me.chkHighlightDiag.BackColor = System.Drawing.SystemColors.Control
        Me.chkHighlightDiag.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHighlightDiag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHighlightDiag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHighlightDiag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkHighlightDiag.Location = New System.Drawing.Point(76, 8)
        Me.chkHighlightDiag.Name = "chkHighlightDiag"
        Me.chkHighlightDiag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHighlightDiag.Size = New System.Drawing.Size(57, 21)
        Me.chkHighlightDiag.TabIndex = 319
        Me.chkHighlightDiag.Text = "Highlight"
        Me.ToolTip1.SetToolTip(Me.chkHighlightDiag, "Log Scale")
        Me.chkHighlightDiag.UseVisualStyleBackColor = False
        Me.butAbortNetworkCD.BackColor = System.Drawing.SystemColors.Control
        Me.butAbortNetworkCD.Cursor = System.Windows.Forms.Cursors.Default
        Me.butAbortNetworkCD.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butAbortNetworkCD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butAbortNetworkCD.Location = New System.Drawing.Point(600, 54)
        Me.butAbortNetworkCD.Margin = New System.Windows.Forms.Padding(0)
        Me.butAbortNetworkCD.Name = "butAbortNetworkCD"
        Me.butAbortNetworkCD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butAbortNetworkCD.Size = New System.Drawing.Size(38, 15)
        Me.butAbortNetworkCD.TabIndex = 350
        Me.butAbortNetworkCD.Text = "Abort"
        Me.ToolTip1.SetToolTip(Me.butAbortNetworkCD, "Abort network operation")
        Me.butAbortNetworkCD.UseVisualStyleBackColor = False
        Me.butPrevZoom.BackColor = System.Drawing.SystemColors.Control
        Me.butPrevZoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.butPrevZoom.Font = New System.Drawing.Font("Wingdings", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butPrevZoom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butPrevZoom.Location = New System.Drawing.Point(20, 10)
        Me.butPrevZoom.Name = "butPrevZoom"
        Me.butPrevZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butPrevZoom.Size = New System.Drawing.Size(13, 13)
        Me.butPrevZoom.TabIndex = 336
        Me.butPrevZoom.Text = "ß"
        Me.ToolTip1.SetToolTip(Me.butPrevZoom, "Show previous graph in directory")
        Me.butPrevZoom.UseVisualStyleBackColor = False
        Me.butNextZoom.BackColor = System.Drawing.SystemColors.Control
        Me.butNextZoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.butNextZoom.Font = New System.Drawing.Font("Wingdings", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butNextZoom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butNextZoom.Location = New System.Drawing.Point(36, 10)
        Me.butNextZoom.Name = "butNextZoom"
        Me.butNextZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butNextZoom.Size = New System.Drawing.Size(13, 13)
        Me.butNextZoom.TabIndex = 335
        Me.butNextZoom.Text = "à"
        Me.ToolTip1.SetToolTip(Me.butNextZoom, "Show next graph in directory")
        Me.butNextZoom.UseVisualStyleBackColor = False
        Me.chkTotalNetwork.BackColor = System.Drawing.SystemColors.Control
        Me.chkTotalNetwork.Checked = True
        Me.chkTotalNetwork.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTotalNetwork.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTotalNetwork.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkTotalNetwork.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTotalNetwork.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTotalNetwork.Location = New System.Drawing.Point(9, 16)
        Me.chkTotalNetwork.Name = "chkTotalNetwork"
        Me.chkTotalNetwork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTotalNetwork.Size = New System.Drawing.Size(58, 18)
        Me.chkTotalNetwork.TabIndex = 319
        Me.chkTotalNetwork.Text = "Network"
        Me.ToolTip1.SetToolTip(Me.chkTotalNetwork, "Log Scale")
        Me.chkTotalNetwork.UseVisualStyleBackColor = False
        Me.butBinUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.butBinUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.butBinUpdate.Font = New System.Drawing.Font("Wingdings", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butBinUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butBinUpdate.Location = New System.Drawing.Point(127, 9)
        Me.butBinUpdate.Name = "butBinUpdate"
        Me.butBinUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butBinUpdate.Size = New System.Drawing.Size(13, 13)
        Me.butBinUpdate.TabIndex = 356
        Me.butBinUpdate.Text = "ü"
        Me.ToolTip1.SetToolTip(Me.butBinUpdate, "Show next graph in directory")
        Me.butBinUpdate.UseVisualStyleBackColor = False
        Me.chkNetworkCD.BackColor = System.Drawing.Color.Transparent
        Me.chkNetworkCD.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNetworkCD.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNetworkCD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNetworkCD.Location = New System.Drawing.Point(566, 573)
        Me.chkNetworkCD.Name = "chkNetworkCD"
        Me.chkNetworkCD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNetworkCD.Size = New System.Drawing.Size(76, 27)
        Me.chkNetworkCD.TabIndex = 356
        Me.chkNetworkCD.Text = "Network Data"
        Me.ToolTip1.SetToolTip(Me.chkNetworkCD, "Log Scale")
        Me.chkNetworkCD.UseVisualStyleBackColor = False
        Me.chkObsolete.BackColor = System.Drawing.SystemColors.Control
        Me.chkObsolete.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkObsolete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkObsolete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkObsolete.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkObsolete.Location = New System.Drawing.Point(156, 5)
        Me.chkObsolete.Name = "chkObsolete"
        Me.chkObsolete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkObsolete.Size = New System.Drawing.Size(123, 25)
        Me.chkObsolete.TabIndex = 309
        Me.chkObsolete.Text = "Show Obsolete Points"
        Me.ToolTip1.SetToolTip(Me.chkObsolete, "Show points that have been rehabilitated since FWD testing.")
        Me.chkObsolete.UseVisualStyleBackColor = False
        Me.chkLinesDiag.BackColor = System.Drawing.SystemColors.Control
        Me.chkLinesDiag.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLinesDiag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLinesDiag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLinesDiag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLinesDiag.Location = New System.Drawing.Point(259, 8)
        Me.chkLinesDiag.Name = "chkLinesDiag"
        Me.chkLinesDiag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLinesDiag.Size = New System.Drawing.Size(57, 21)
        Me.chkLinesDiag.TabIndex = 320
        Me.chkLinesDiag.Text = "As Lines"
        Me.ToolTip1.SetToolTip(Me.chkLinesDiag, "Show graph as lines rather than points")
        Me.chkLinesDiag.UseVisualStyleBackColor = False
        Me.chkCurrent.BackColor = System.Drawing.SystemColors.Control
        Me.chkCurrent.Checked = True
        Me.chkCurrent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCurrent.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCurrent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCurrent.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCurrent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCurrent.Location = New System.Drawing.Point(27, 6)
        Me.chkCurrent.Name = "chkCurrent"
        Me.chkCurrent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCurrent.Size = New System.Drawing.Size(123, 25)
        Me.chkCurrent.TabIndex = 310
        Me.chkCurrent.Text = "Show Current Points"
        Me.ToolTip1.SetToolTip(Me.chkCurrent, "Show points that have not been rehabilitated since FWD testing.")
        Me.chkCurrent.UseVisualStyleBackColor = False
        Me._butDeleteSettings_1.BackColor = System.Drawing.SystemColors.Control
        Me._butDeleteSettings_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._butDeleteSettings_1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me._butDeleteSettings_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butDeleteSettings_1.Location = New System.Drawing.Point(620, 9)
        Me._butDeleteSettings_1.Name = "_butDeleteSettings_1"
        Me._butDeleteSettings_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butDeleteSettings_1.Size = New System.Drawing.Size(20, 21)
        Me._butDeleteSettings_1.TabIndex = 380
        Me._butDeleteSettings_1.Text = "-"
        Me.ToolTip1.SetToolTip(Me._butDeleteSettings_1, "Adds existing settings to preset settings list")
        Me._butDeleteSettings_1.UseVisualStyleBackColor = False
        Me._butAddSettings_1.BackColor = System.Drawing.SystemColors.Control
        Me._butAddSettings_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._butAddSettings_1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me._butAddSettings_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butAddSettings_1.Location = New System.Drawing.Point(600, 9)
        Me._butAddSettings_1.Name = "_butAddSettings_1"
        Me._butAddSettings_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butAddSettings_1.Size = New System.Drawing.Size(20, 21)
        Me._butAddSettings_1.TabIndex = 379
        Me._butAddSettings_1.Text = "+"
        Me.ToolTip1.SetToolTip(Me._butAddSettings_1, "Adds existing settings to preset settings list")
        Me._butAddSettings_1.UseVisualStyleBackColor = False
        Me.butSwitchAxes.BackColor = System.Drawing.SystemColors.Control
        Me.butSwitchAxes.Cursor = System.Windows.Forms.Cursors.Default
        Me.butSwitchAxes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butSwitchAxes.Image = CType(resources.GetObject("butSwitchAxes.Image"), System.Drawing.Image)
        Me.butSwitchAxes.Location = New System.Drawing.Point(2, 41)
        Me.butSwitchAxes.Name = "butSwitchAxes"
        Me.butSwitchAxes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butSwitchAxes.Size = New System.Drawing.Size(25, 29)
        Me.butSwitchAxes.TabIndex = 367
        Me.butSwitchAxes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.butSwitchAxes, "Swap X and Y Axes")
        Me.butSwitchAxes.UseVisualStyleBackColor = False
        Me._butDeleteSettings_0.BackColor = System.Drawing.SystemColors.Control
        Me._butDeleteSettings_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._butDeleteSettings_0.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me._butDeleteSettings_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butDeleteSettings_0.Location = New System.Drawing.Point(620, 9)
        Me._butDeleteSettings_0.Name = "_butDeleteSettings_0"
        Me._butDeleteSettings_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butDeleteSettings_0.Size = New System.Drawing.Size(20, 21)
        Me._butDeleteSettings_0.TabIndex = 375
        Me._butDeleteSettings_0.Text = "-"
        Me.ToolTip1.SetToolTip(Me._butDeleteSettings_0, "Adds existing settings to preset settings list")
        Me._butDeleteSettings_0.UseVisualStyleBackColor = False
        Me._butAddSettings_0.BackColor = System.Drawing.SystemColors.Control
        Me._butAddSettings_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._butAddSettings_0.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me._butAddSettings_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butAddSettings_0.Location = New System.Drawing.Point(600, 9)
        Me._butAddSettings_0.Name = "_butAddSettings_0"
        Me._butAddSettings_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butAddSettings_0.Size = New System.Drawing.Size(20, 21)
        Me._butAddSettings_0.TabIndex = 373
        Me._butAddSettings_0.Text = "+"
        Me.ToolTip1.SetToolTip(Me._butAddSettings_0, "Adds existing settings to preset settings list")
        Me._butAddSettings_0.UseVisualStyleBackColor = False
        Me._butDeleteSettings_2.BackColor = System.Drawing.SystemColors.Control
        Me._butDeleteSettings_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._butDeleteSettings_2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me._butDeleteSettings_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butDeleteSettings_2.Location = New System.Drawing.Point(620, 9)
        Me._butDeleteSettings_2.Name = "_butDeleteSettings_2"
        Me._butDeleteSettings_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butDeleteSettings_2.Size = New System.Drawing.Size(20, 21)
        Me._butDeleteSettings_2.TabIndex = 375
        Me._butDeleteSettings_2.Text = "-"
        Me.ToolTip1.SetToolTip(Me._butDeleteSettings_2, "Adds existing settings to preset settings list")
        Me._butDeleteSettings_2.UseVisualStyleBackColor = False
        Me._butAddSettings_2.BackColor = System.Drawing.SystemColors.Control
        Me._butAddSettings_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._butAddSettings_2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me._butAddSettings_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._butAddSettings_2.Location = New System.Drawing.Point(600, 9)
        Me._butAddSettings_2.Name = "_butAddSettings_2"
        Me._butAddSettings_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._butAddSettings_2.Size = New System.Drawing.Size(20, 21)
        Me._butAddSettings_2.TabIndex = 373
        Me._butAddSettings_2.Text = "+"
        Me.ToolTip1.SetToolTip(Me._butAddSettings_2, "Adds existing settings to preset settings list")
        Me._butAddSettings_2.UseVisualStyleBackColor = False
        Me.chkMulti.BackColor = System.Drawing.SystemColors.Control
        Me.chkMulti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMulti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMulti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMulti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkMulti.Location = New System.Drawing.Point(584, 35)
        Me.chkMulti.Name = "chkMulti"
        Me.chkMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMulti.Size = New System.Drawing.Size(47, 17)
        Me.chkMulti.TabIndex = 372
        Me.chkMulti.Text = "Multi"
        Me.ToolTip1.SetToolTip(Me.chkMulti, "Applies a random 1% variation from the actual point to separate points overlappin" &
                "g due to rounding.")
        Me.chkMulti.UseVisualStyleBackColor = False
        Me.cbRehab.BackColor = System.Drawing.Color.Transparent
        Me.cbRehab.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbRehab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRehab.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRehab.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbRehab.Location = New System.Drawing.Point(254, 6)
        Me.cbRehab.Name = "cbRehab"
        Me.cbRehab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbRehab.Size = New System.Drawing.Size(134, 17)
        Me.cbRehab.TabIndex = 355
        Me.cbRehab.Text = "Show only rehab priority > "
        Me.ToolTip1.SetToolTip(Me.cbRehab, "Log Scale")
        Me.cbRehab.UseVisualStyleBackColor = False
        Me.frmCrop.BackColor = System.Drawing.SystemColors.Control
        Me.frmCrop.Controls.Add(Me.chkFuzzyY)
        Me.frmCrop.Controls.Add(Me.chkFuzzyX)
        Me.frmCrop.Controls.Add(Me._txtCrop_2)
        Me.frmCrop.Controls.Add(Me._txtCrop_3)
        Me.frmCrop.Controls.Add(Me._lblCrop_2)
        Me.frmCrop.Controls.Add(Me._lblCrop_3)
        Me.frmCrop.Controls.Add(Me._chkAxisAuto_3)
        Me.frmCrop.Controls.Add(Me._chkAxisAuto_2)
        Me.frmCrop.Controls.Add(Me._txtAxis_3)
        Me.frmCrop.Controls.Add(Me._txtAxis_2)
        Me.frmCrop.Controls.Add(Me._chkAxisAuto_1)
        Me.frmCrop.Controls.Add(Me._chkAxisAuto_0)
        Me.frmCrop.Controls.Add(Me._txtAxis_1)
        Me.frmCrop.Controls.Add(Me._txtAxis_0)
        Me.frmCrop.Controls.Add(Me._txtCrop_0)
        Me.frmCrop.Controls.Add(Me._txtCrop_1)
        Me.frmCrop.Controls.Add(Me.butApply)
        Me.frmCrop.Controls.Add(Me.butResetCrop)
        Me.frmCrop.Controls.Add(Me._lblAxis_3)
        Me.frmCrop.Controls.Add(Me._lblAxis_2)
        Me.frmCrop.Controls.Add(Me._lblAxis_1)
        Me.frmCrop.Controls.Add(Me._lblAxis_0)
        Me.frmCrop.Controls.Add(Me._lblCrop_0)
        Me.frmCrop.Controls.Add(Me._lblCrop_1)
        Me.frmCrop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmCrop.Location = New System.Drawing.Point(4, 656)
        Me.frmCrop.Name = "frmCrop"
        Me.frmCrop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmCrop.Size = New System.Drawing.Size(653, 48)
        Me.frmCrop.TabIndex = 249
        Me.frmCrop.TabStop = False
        Me.frmCrop.Text = "Axis Options"
        Me._txtCrop_2.AcceptsReturn = True
        Me._txtCrop_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtCrop_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCrop_2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCrop_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtCrop_2.Location = New System.Drawing.Point(470, 12)
        Me._txtCrop_2.MaxLength = 0
        Me._txtCrop_2.Name = "_txtCrop_2"
        Me._txtCrop_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCrop_2.Size = New System.Drawing.Size(33, 18)
        Me._txtCrop_2.TabIndex = 305
        Me._txtCrop_2.Text = "0"
        Me._txtCrop_3.AcceptsReturn = True
        Me._txtCrop_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtCrop_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCrop_3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCrop_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtCrop_3.Location = New System.Drawing.Point(470, 28)
        Me._txtCrop_3.MaxLength = 0
        Me._txtCrop_3.Name = "_txtCrop_3"
        Me._txtCrop_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCrop_3.Size = New System.Drawing.Size(33, 18)
        Me._txtCrop_3.TabIndex = 304
        Me._txtCrop_3.Text = "100"
        Me._lblCrop_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblCrop_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCrop_2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCrop_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCrop_2.Location = New System.Drawing.Point(400, 15)
        Me._lblCrop_2.Name = "_lblCrop_2"
        Me._lblCrop_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCrop_2.Size = New System.Drawing.Size(70, 13)
        Me._lblCrop_2.TabIndex = 307
        Me._lblCrop_2.Text = "Y Crop Min %:"
        Me._lblCrop_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblCrop_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblCrop_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCrop_3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCrop_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCrop_3.Location = New System.Drawing.Point(400, 30)
        Me._lblCrop_3.Name = "_lblCrop_3"
        Me._lblCrop_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCrop_3.Size = New System.Drawing.Size(70, 13)
        Me._lblCrop_3.TabIndex = 306
        Me._lblCrop_3.Text = "Y Crop Max %:"
        Me._lblCrop_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._txtAxis_3.AcceptsReturn = True
        Me._txtAxis_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtAxis_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtAxis_3.Enabled = False
        Me._txtAxis_3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAxis_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtAxis_3.Location = New System.Drawing.Point(200, 28)
        Me._txtAxis_3.MaxLength = 0
        Me._txtAxis_3.Name = "_txtAxis_3"
        Me._txtAxis_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtAxis_3.Size = New System.Drawing.Size(33, 18)
        Me._txtAxis_3.TabIndex = 299
        Me._txtAxis_3.Text = "100"
        Me._txtAxis_2.AcceptsReturn = True
        Me._txtAxis_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtAxis_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtAxis_2.Enabled = False
        Me._txtAxis_2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAxis_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtAxis_2.Location = New System.Drawing.Point(200, 12)
        Me._txtAxis_2.MaxLength = 0
        Me._txtAxis_2.Name = "_txtAxis_2"
        Me._txtAxis_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtAxis_2.Size = New System.Drawing.Size(33, 18)
        Me._txtAxis_2.TabIndex = 298
        Me._txtAxis_2.Text = "0"
        Me._txtAxis_1.AcceptsReturn = True
        Me._txtAxis_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtAxis_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtAxis_1.Enabled = False
        Me._txtAxis_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAxis_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtAxis_1.Location = New System.Drawing.Point(65, 28)
        Me._txtAxis_1.MaxLength = 0
        Me._txtAxis_1.Name = "_txtAxis_1"
        Me._txtAxis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtAxis_1.Size = New System.Drawing.Size(33, 18)
        Me._txtAxis_1.TabIndex = 293
        Me._txtAxis_1.Text = "100"
        Me._txtAxis_0.AcceptsReturn = True
        Me._txtAxis_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtAxis_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtAxis_0.Enabled = False
        Me._txtAxis_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtAxis_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtAxis_0.Location = New System.Drawing.Point(65, 12)
        Me._txtAxis_0.MaxLength = 0
        Me._txtAxis_0.Name = "_txtAxis_0"
        Me._txtAxis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtAxis_0.Size = New System.Drawing.Size(33, 18)
        Me._txtAxis_0.TabIndex = 292
        Me._txtAxis_0.Text = "0"
        Me._txtCrop_0.AcceptsReturn = True
        Me._txtCrop_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtCrop_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCrop_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCrop_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtCrop_0.Location = New System.Drawing.Point(360, 12)
        Me._txtCrop_0.MaxLength = 0
        Me._txtCrop_0.Name = "_txtCrop_0"
        Me._txtCrop_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCrop_0.Size = New System.Drawing.Size(33, 18)
        Me._txtCrop_0.TabIndex = 253
        Me._txtCrop_0.Text = "0"
        Me._txtCrop_1.AcceptsReturn = True
        Me._txtCrop_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtCrop_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCrop_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCrop_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtCrop_1.Location = New System.Drawing.Point(360, 28)
        Me._txtCrop_1.MaxLength = 0
        Me._txtCrop_1.Name = "_txtCrop_1"
        Me._txtCrop_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCrop_1.Size = New System.Drawing.Size(33, 18)
        Me._txtCrop_1.TabIndex = 252
        Me._txtCrop_1.Text = "100"
        Me._lblAxis_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblAxis_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAxis_3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAxis_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAxis_3.Location = New System.Drawing.Point(140, 30)
        Me._lblAxis_3.Name = "_lblAxis_3"
        Me._lblAxis_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAxis_3.Size = New System.Drawing.Size(57, 13)
        Me._lblAxis_3.TabIndex = 301
        Me._lblAxis_3.Text = "Y Axis Max:"
        Me._lblAxis_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblAxis_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblAxis_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAxis_2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAxis_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAxis_2.Location = New System.Drawing.Point(140, 15)
        Me._lblAxis_2.Name = "_lblAxis_2"
        Me._lblAxis_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAxis_2.Size = New System.Drawing.Size(57, 13)
        Me._lblAxis_2.TabIndex = 300
        Me._lblAxis_2.Text = "Y Axis Min:"
        Me._lblAxis_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblAxis_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblAxis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAxis_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAxis_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAxis_1.Location = New System.Drawing.Point(5, 30)
        Me._lblAxis_1.Name = "_lblAxis_1"
        Me._lblAxis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAxis_1.Size = New System.Drawing.Size(57, 13)
        Me._lblAxis_1.TabIndex = 295
        Me._lblAxis_1.Text = "X Axis Max:"
        Me._lblAxis_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblAxis_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblAxis_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAxis_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAxis_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAxis_0.Location = New System.Drawing.Point(5, 15)
        Me._lblAxis_0.Name = "_lblAxis_0"
        Me._lblAxis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAxis_0.Size = New System.Drawing.Size(57, 13)
        Me._lblAxis_0.TabIndex = 294
        Me._lblAxis_0.Text = "X Axis Min:"
        Me._lblAxis_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblCrop_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblCrop_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCrop_0.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCrop_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCrop_0.Location = New System.Drawing.Point(290, 15)
        Me._lblCrop_0.Name = "_lblCrop_0"
        Me._lblCrop_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCrop_0.Size = New System.Drawing.Size(70, 13)
        Me._lblCrop_0.TabIndex = 255
        Me._lblCrop_0.Text = "X Crop Min %:"
        Me._lblCrop_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblCrop_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblCrop_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCrop_1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCrop_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCrop_1.Location = New System.Drawing.Point(290, 30)
        Me._lblCrop_1.Name = "_lblCrop_1"
        Me._lblCrop_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCrop_1.Size = New System.Drawing.Size(70, 13)
        Me._lblCrop_1.TabIndex = 254
        Me._lblCrop_1.Text = "X Crop Max %:"
        Me._lblCrop_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.frmButtons.BackColor = System.Drawing.SystemColors.Control
        Me.frmButtons.Controls.Add(Me.chkCurrent)
        Me.frmButtons.Controls.Add(Me.chkObsolete)
        Me.frmButtons.Controls.Add(Me.butExportData)
        Me.frmButtons.Controls.Add(Me.Label3)
        Me.frmButtons.Controls.Add(Me.butOK)
        Me.frmButtons.Controls.Add(Me.butExport)
        Me.frmButtons.Controls.Add(Me.butExportGraph)
        Me.frmButtons.Controls.Add(Me.butLast)
        Me.frmButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmButtons.Location = New System.Drawing.Point(4, 707)
        Me.frmButtons.Name = "frmButtons"
        Me.frmButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmButtons.Size = New System.Drawing.Size(653, 33)
        Me.frmButtons.TabIndex = 259
        Me.frmButtons.Text = "Frame5"
        Me.butExportData.BackColor = System.Drawing.SystemColors.Control
        Me.butExportData.Cursor = System.Windows.Forms.Cursors.Default
        Me.butExportData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butExportData.Location = New System.Drawing.Point(391, 5)
        Me.butExportData.Name = "butExportData"
        Me.butExportData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butExportData.Size = New System.Drawing.Size(50, 25)
        Me.butExportData.TabIndex = 308
        Me.butExportData.Text = "Data"
        Me.butExportData.UseVisualStyleBackColor = False
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(350, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 307
        Me.Label3.Text = "Export: "
        Me.butOK.BackColor = System.Drawing.SystemColors.Control
        Me.butOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.butOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butOK.Location = New System.Drawing.Point(595, 5)
        Me.butOK.Name = "butOK"
        Me.butOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butOK.Size = New System.Drawing.Size(55, 25)
        Me.butOK.TabIndex = 263
        Me.butOK.Text = "Back"
        Me.butOK.UseVisualStyleBackColor = False
        Me.butExport.BackColor = System.Drawing.SystemColors.Control
        Me.butExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.butExport.Enabled = False
        Me.butExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butExport.Location = New System.Drawing.Point(503, 5)
        Me.butExport.Name = "butExport"
        Me.butExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butExport.Size = New System.Drawing.Size(52, 25)
        Me.butExport.TabIndex = 262
        Me.butExport.Text = "Picture"
        Me.butExport.UseVisualStyleBackColor = False
        Me.butExportGraph.BackColor = System.Drawing.SystemColors.Control
        Me.butExportGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.butExportGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butExportGraph.Location = New System.Drawing.Point(447, 5)
        Me.butExportGraph.Name = "butExportGraph"
        Me.butExportGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butExportGraph.Size = New System.Drawing.Size(50, 25)
        Me.butExportGraph.TabIndex = 261
        Me.butExportGraph.Text = "Graph"
        Me.butExportGraph.UseVisualStyleBackColor = False
        Me.butLast.BackColor = System.Drawing.SystemColors.Control
        Me.butLast.Cursor = System.Windows.Forms.Cursors.Default
        Me.butLast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butLast.Location = New System.Drawing.Point(285, 5)
        Me.butLast.Name = "butLast"
        Me.butLast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butLast.Size = New System.Drawing.Size(51, 25)
        Me.butLast.TabIndex = 260
        Me.butLast.Text = "Recent"
        Me.butLast.UseVisualStyleBackColor = False
        Me.ssTabs.Controls.Add(Me._ssTabs_TabPage0)
        Me.ssTabs.Controls.Add(Me._ssTabs_TabPage1)
        Me.ssTabs.Controls.Add(Me._ssTabs_TabPage2)
        Me.ssTabs.Controls.Add(Me._ssTabs_TabPage3)
        Me.ssTabs.Controls.Add(Me._ssTabs_TabPage4)
        Me.ssTabs.ItemSize = New System.Drawing.Size(42, 18)
        Me.ssTabs.Location = New System.Drawing.Point(4, 27)
        Me.ssTabs.Name = "ssTabs"
        Me.ssTabs.SelectedIndex = 0
        Me.ssTabs.Size = New System.Drawing.Size(653, 630)
        Me.ssTabs.TabIndex = 0
        Me._ssTabs_TabPage0.Controls.Add(Me.chkNetworkCD)
        Me._ssTabs_TabPage0.Controls.Add(Me.ssMode)
        Me._ssTabs_TabPage0.Controls.Add(Me.butAbortNetworkCD)
        Me._ssTabs_TabPage0.Controls.Add(Me.pbNetworkCD)
        Me._ssTabs_TabPage0.Controls.Add(Me.chkLogScale)
        Me._ssTabs_TabPage0.Controls.Add(Me.chkFixAxes)
        Me._ssTabs_TabPage0.Controls.Add(Me.chkLogScaleCh)
        Me._ssTabs_TabPage0.Controls.Add(Me._butMaximise_0)
        Me._ssTabs_TabPage0.Controls.Add(Me.tcCum)
        Me._ssTabs_TabPage0.Controls.Add(Me.gbCum)
        Me._ssTabs_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._ssTabs_TabPage0.Name = "_ssTabs_TabPage0"
        Me._ssTabs_TabPage0.Size = New System.Drawing.Size(645, 604)
        Me._ssTabs_TabPage0.TabIndex = 0
        Me._ssTabs_TabPage0.Text = "Cumulative Dist."
        Me.ssMode.Controls.Add(Me.TabPage1)
        Me.ssMode.Controls.Add(Me.TabPage2)
        Me.ssMode.Controls.Add(Me.TabPage3)
        Me.ssMode.Location = New System.Drawing.Point(0, 548)
        Me.ssMode.Name = "ssMode"
        Me.ssMode.SelectedIndex = 0
        Me.ssMode.Size = New System.Drawing.Size(560, 56)
        Me.ssMode.TabIndex = 351
        Me.TabPage1.Controls.Add(Me.txtRehab)
        Me.TabPage1.Controls.Add(Me.cbRehab)
        Me.TabPage1.Controls.Add(Me._lblCrop_6)
        Me.TabPage1.Controls.Add(Me.cbDisplay)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(552, 30)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Cumulative Distributions"
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.txtRehab.AcceptsReturn = True
        Me.txtRehab.BackColor = System.Drawing.SystemColors.Window
        Me.txtRehab.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRehab.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRehab.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRehab.Location = New System.Drawing.Point(383, 6)
        Me.txtRehab.MaxLength = 0
        Me.txtRehab.Name = "txtRehab"
        Me.txtRehab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRehab.Size = New System.Drawing.Size(33, 18)
        Me.txtRehab.TabIndex = 356
        Me.txtRehab.Text = "1"
        Me._lblCrop_6.BackColor = System.Drawing.SystemColors.Window
        Me._lblCrop_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCrop_6.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCrop_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCrop_6.Location = New System.Drawing.Point(9, 9)
        Me._lblCrop_6.Name = "_lblCrop_6"
        Me._lblCrop_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCrop_6.Size = New System.Drawing.Size(52, 16)
        Me._lblCrop_6.TabIndex = 354
        Me._lblCrop_6.Text = "Display:"
        Me._lblCrop_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.cbDisplay.BackColor = System.Drawing.SystemColors.Window
        Me.cbDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDisplay.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDisplay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbDisplay.Items.AddRange(New Object() {"Complete Road", "Model Sections", "Construction Sections"})
        Me.cbDisplay.Location = New System.Drawing.Point(67, 6)
        Me.cbDisplay.Name = "cbDisplay"
        Me.cbDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDisplay.Size = New System.Drawing.Size(181, 19)
        Me.cbDisplay.TabIndex = 327
        Me.TabPage2.Controls.Add(Me.butPrevZoom)
        Me.TabPage2.Controls.Add(Me.butNextZoom)
        Me.TabPage2.Controls.Add(Me.txtZoom)
        Me.TabPage2.Controls.Add(Me.butResetZoom)
        Me.TabPage2.Controls.Add(Me._lblCrop_4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(552, 30)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Plot vs Chainage"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.txtZoom.AcceptsReturn = True
        Me.txtZoom.BackColor = System.Drawing.SystemColors.Window
        Me.txtZoom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZoom.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZoom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZoom.Location = New System.Drawing.Point(108, 6)
        Me.txtZoom.MaxLength = 0
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZoom.Size = New System.Drawing.Size(41, 18)
        Me.txtZoom.TabIndex = 334
        Me.butResetZoom.BackColor = System.Drawing.SystemColors.Control
        Me.butResetZoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.butResetZoom.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butResetZoom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butResetZoom.Location = New System.Drawing.Point(152, 6)
        Me.butResetZoom.Name = "butResetZoom"
        Me.butResetZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butResetZoom.Size = New System.Drawing.Size(37, 17)
        Me.butResetZoom.TabIndex = 333
        Me.butResetZoom.Text = "Reset"
        Me.butResetZoom.UseVisualStyleBackColor = False
        Me._lblCrop_4.BackColor = System.Drawing.Color.Transparent
        Me._lblCrop_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCrop_4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCrop_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCrop_4.Location = New System.Drawing.Point(56, 10)
        Me._lblCrop_4.Name = "_lblCrop_4"
        Me._lblCrop_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCrop_4.Size = New System.Drawing.Size(49, 13)
        Me._lblCrop_4.TabIndex = 337
        Me._lblCrop_4.Text = "Zoom Step:"
        Me._lblCrop_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TabPage3.Controls.Add(Me.butBinUpdate)
        Me.TabPage3.Controls.Add(Me.txtBinSize)
        Me.TabPage3.Controls.Add(Me.lblBinSize)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(552, 30)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Histograms"
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.txtBinSize.AcceptsReturn = True
        Me.txtBinSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtBinSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBinSize.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBinSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBinSize.Location = New System.Drawing.Point(80, 6)
        Me.txtBinSize.MaxLength = 0
        Me.txtBinSize.Name = "txtBinSize"
        Me.txtBinSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBinSize.Size = New System.Drawing.Size(41, 18)
        Me.txtBinSize.TabIndex = 355
        Me.lblBinSize.BackColor = System.Drawing.Color.Transparent
        Me.lblBinSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBinSize.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBinSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBinSize.Location = New System.Drawing.Point(5, 11)
        Me.lblBinSize.Name = "lblBinSize"
        Me.lblBinSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBinSize.Size = New System.Drawing.Size(69, 13)
        Me.lblBinSize.TabIndex = 354
        Me.lblBinSize.Text = "Bin Size:"
        Me.lblBinSize.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.pbNetworkCD.Location = New System.Drawing.Point(6, 54)
        Me.pbNetworkCD.Name = "pbNetworkCD"
        Me.pbNetworkCD.Size = New System.Drawing.Size(594, 11)
        Me.pbNetworkCD.TabIndex = 349
        Me.tcCum.Location = New System.Drawing.Point(6, 54)
        Me.tcCum.Name = "tcCum"
        Me.tcCum.Size = New System.Drawing.Size(637, 488)
    End Sub
#End Region
End Class
