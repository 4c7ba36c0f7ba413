Partial Class frmGraphs
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
		Me.menRecent.ShortcutKeys = System.Windows.Forms.Keys.F8
		Me.menRecent.Size = New System.Drawing.Size(219, 22)
		Me.menRecent.Text = "&Recent Options"
		'
		'menSelectRange
		'
		Me.menSelectRange.Name = "menSelectRange"
		Me.menSelectRange.Size = New System.Drawing.Size(219, 22)
		Me.menSelectRange.Text = "&Select Range"
		'
		'menAddToProfile
		'
		Me.menAddToProfile.Name = "menAddToProfile"
		Me.menAddToProfile.Size = New System.Drawing.Size(219, 22)
		Me.menAddToProfile.Text = "Save &Plot to Profile (in dev.)"
		'
		'menLanes
		'
		Me.menLanes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menLane_0, Me._menLane_1, Me._menLane_2, Me._menLane_3, Me._menLane_4, Me._menLane_5, Me._menLane_6, Me._menLane_7, Me._menLane_8, Me._menLane_9, Me._menLane_10})
		Me.menLanes.Name = "menLanes"
		Me.menLanes.Size = New System.Drawing.Size(77, 20)
		Me.menLanes.Text = "View &Lanes"
		'
		'STLGraphsToolStripMenuItem
		'
		Me.STLGraphsToolStripMenuItem.Name = "STLGraphsToolStripMenuItem"
		Me.STLGraphsToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
		Me.STLGraphsToolStripMenuItem.Text = "STL Graphs"
		'
		'menShowMouse
		'
		Me.menShowMouse.Name = "menShowMouse"
		Me.menShowMouse.Size = New System.Drawing.Size(110, 20)
		Me.menShowMouse.Text = "Show Mouseover"
		'
		'menShowCustom
		'
		Me.menShowCustom.Name = "menShowCustom"
		Me.menShowCustom.Size = New System.Drawing.Size(123, 20)
		Me.menShowCustom.Text = "Show Custom Lines"
		'
		'menDataFilter
		'
		Me.menDataFilter.Name = "menDataFilter"
		Me.menDataFilter.Size = New System.Drawing.Size(72, 20)
		Me.menDataFilter.Text = "Data Filter"
		'
		'txtMouseover
		'
		Me.txtMouseover.Location = New System.Drawing.Point(659, 103)
		Me.txtMouseover.Multiline = True
		Me.txtMouseover.Name = "txtMouseover"
		Me.txtMouseover.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtMouseover.Size = New System.Drawing.Size(300, 251)
		Me.txtMouseover.TabIndex = 261
		'
		'Axis1
		'
		Me.Axis1.Automatic = False
		Me.Axis1.AutomaticMaximum = False
		Me.Axis1.AutomaticMinimum = False
		Me.Axis1.Horizontal = False
		Me.Axis1.Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
		Me.Axis1.Logarithmic = True
		Me.Axis1.Maximum = 0.0R
		Me.Axis1.Minimum = 0.0R
		Me.Axis1.OtherSide = False
		Me.Axis1.StartPosition = 58.0R
		Me.Axis1.Title.Angle = 90
		Me.Axis1.Title.Caption = "Allowable Design Microstrain"
		Me.Axis1.Title.Lines = New String() {"Allowable Design Microstrain"}
		'
		'Axis2
		'
		Me.Axis2.Automatic = False
		Me.Axis2.AutomaticMaximum = False
		Me.Axis2.AutomaticMinimum = False
		Me.Axis2.Grid.Visible = False
		Me.Axis2.Horizontal = True
		Me.Axis2.Labels.Style = Steema.TeeChart.AxisLabelStyle.Value
		Me.Axis2.Labels.ValueFormat = "#E+0"
		Me.Axis2.Logarithmic = True
		Me.Axis2.Maximum = 0.0R
		Me.Axis2.Minimum = 0.0R
		Me.Axis2.OtherSide = False
		Me.Axis2.RelativePosition = 58.0R
		Me.Axis2.Title.Caption = "Number of ESA"
		Me.Axis2.Title.Lines = New String() {"Number of ESA"}
		'
		'Axis3
		'
		Me.Axis3.Horizontal = True
		Me.Axis3.OtherSide = False
		Me.Axis3.RelativePosition = 42.0R
		'
		'Axis4
		'
		Me.Axis4.Horizontal = False
		Me.Axis4.OtherSide = True
		Me.Axis4.StartPosition = 58.0R
		Me.Axis4.ZPosition = 0.0R
		'
		'lblResPre
		'
		Me.lblResPre.BackColor = System.Drawing.Color.Transparent
		Me.lblResPre.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblResPre.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblResPre.Location = New System.Drawing.Point(60, 404)
		Me.lblResPre.Name = "lblResPre"
		Me.lblResPre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblResPre.Size = New System.Drawing.Size(357, 17)
		Me.lblResPre.TabIndex = 169
		Me.lblResPre.Text = "Implied critical subgrade strain at X % is Y microstrain"
		Me.lblResPre.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblResPreWarning
		'
		Me.lblResPreWarning.BackColor = System.Drawing.SystemColors.Window
		Me.lblResPreWarning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblResPreWarning.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblResPreWarning.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblResPreWarning.ForeColor = System.Drawing.Color.Red
		Me.lblResPreWarning.Location = New System.Drawing.Point(72, 400)
		Me.lblResPreWarning.Name = "lblResPreWarning"
		Me.lblResPreWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblResPreWarning.Size = New System.Drawing.Size(337, 25)
		Me.lblResPreWarning.TabIndex = 183
		Me.lblResPreWarning.Text = "The past traffic subgrade strain ratio is less than 1, therefore the GMP method mu"& _
	"st be used."
		Me.lblResPreWarning.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblResPreWarning.Visible = False
		'
		'txtCustom
		'
		Me.txtCustom.Location = New System.Drawing.Point(659, 360)
		Me.txtCustom.Multiline = True
		Me.txtCustom.Name = "txtCustom"
		Me.txtCustom.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtCustom.Size = New System.Drawing.Size(300, 251)
		Me.txtCustom.TabIndex = 262
		'
		'frmCustom
		'
		Me.frmCustom.Controls.Add(Me.butCustomUpdate)
		Me.frmCustom.Controls.Add(Me.butCustomCopy)
		Me.frmCustom.Controls.Add(Me.butCustomDelete)
		Me.frmCustom.Controls.Add(Me.butCustomNew)
		Me.frmCustom.Location = New System.Drawing.Point(659, 617)
		Me.frmCustom.Name = "frmCustom"
		Me.frmCustom.Size = New System.Drawing.Size(300, 40)
		Me.frmCustom.TabIndex = 287
		Me.frmCustom.TabStop = False
		'
		'rmbMenu
		'
		Me.rmbMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rmbZoomSel, Me.rmbCumDist})
		Me.rmbMenu.Name = "ContextMenuStrip1"
		Me.rmbMenu.Size = New System.Drawing.Size(201, 48)
		'
		'rmbZoomSel
		'
		Me.rmbZoomSel.Name = "rmbZoomSel"
		Me.rmbZoomSel.Size = New System.Drawing.Size(200, 22)
		Me.rmbZoomSel.Text = "Zoom to Selection"
		'
		'rmbCumDist
		'
		Me.rmbCumDist.Name = "rmbCumDist"
		Me.rmbCumDist.Size = New System.Drawing.Size(200, 22)
		Me.rmbCumDist.Text = "Cumulative Distribution"
		'
		'chkLegend
		'
		Me.chkLegend.BackColor = System.Drawing.SystemColors.Control
		Me.chkLegend.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLegend.Enabled = False
		Me.chkLegend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkLegend.Font = New System.Drawing.Font("Tahoma", 6.75!)
		Me.chkLegend.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkLegend.Location = New System.Drawing.Point(579, 10)
		Me.chkLegend.Name = "chkLegend"
		Me.chkLegend.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLegend.Size = New System.Drawing.Size(52, 17)
		Me.chkLegend.TabIndex = 377
		Me.chkLegend.Text = "Legend"
		Me.ToolTip1.SetToolTip(Me.chkLegend, "Log Scale")
		Me.chkLegend.UseVisualStyleBackColor = False
		'
		'frmGraphs
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(963, 742)
		Me.Controls.Add(Me.frmCustom)
		Me.Controls.Add(Me.txtCustom)
		Me.Controls.Add(Me.txtMouseover)
		Me.Controls.Add(Me.frmCrop)
		Me.Controls.Add(Me.frmButtons)
		Me.Controls.Add(Me.ssTabs)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 41)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmGraphs"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Interactive Graphs"
		Me.frmCrop.ResumeLayout(False)
		Me.frmCrop.PerformLayout()
		Me.frmButtons.ResumeLayout(False)
		Me.ssTabs.ResumeLayout(False)
		Me._ssTabs_TabPage0.ResumeLayout(False)
		Me.ssMode.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage1.PerformLayout()
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage2.PerformLayout()
		Me.TabPage3.ResumeLayout(False)
		Me.TabPage3.PerformLayout()
		Me.gbCum.ResumeLayout(False)
		Me.gbCum.PerformLayout()
		Me._ssTabs_TabPage1.ResumeLayout(False)
		Me.gbLegend.ResumeLayout(False)
		CType(Me.pbScale, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frmOptions.ResumeLayout(False)
		CType(Me.numSize, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbDiag.ResumeLayout(False)
		Me.gbDiag.PerformLayout()
		Me._ssTabs_TabPage2.ResumeLayout(False)
		Me.frmTotalGraphType.ResumeLayout(False)
		Me.frmTotalGraphType.PerformLayout()
		Me.gbTotal.ResumeLayout(False)
		Me.gbTotal.PerformLayout()
		Me._ssTabs_TabPage3.ResumeLayout(False)
		Me._ssTabs_TabPage3.PerformLayout()
		Me.ssRes.ResumeLayout(False)
		Me._ssRes_TabPage0.ResumeLayout(False)
		Me._frmResTerm_0.ResumeLayout(False)
		CType(Me.sldResTerm, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frmResGMP.ResumeLayout(False)
		Me.frmResGMP.PerformLayout()
		Me._frmResLifeParam_0.ResumeLayout(False)
		Me._frmResLifeParam_0.PerformLayout()
		Me.frmResPreRatios.ResumeLayout(False)
		Me.frmResPreRatios.PerformLayout()
		Me._ssRes_TabPage1.ResumeLayout(False)
		Me.frmResNoPre.ResumeLayout(False)
		Me.frmResNoPre.PerformLayout()
		Me.frmResRatios.ResumeLayout(False)
		Me.frmResRatios.PerformLayout()
		Me._frmResTerm_1.ResumeLayout(False)
		Me._frmResTerm_1.PerformLayout()
		CType(Me.sldResNoPreTerm, System.ComponentModel.ISupportInitialize).EndInit()
		Me._ssRes_TabPage2.ResumeLayout(False)
		Me._frmResLifeParam_1.ResumeLayout(False)
		Me._frmResLifeParam_1.PerformLayout()
		Me.frmResAllow.ResumeLayout(False)
		Me.frmResAllow.PerformLayout()
		Me.frmResPostRel.ResumeLayout(False)
		Me.frmResPostRel.PerformLayout()
		Me.frmResSSR.ResumeLayout(False)
		Me.frmResPostGMP.ResumeLayout(False)
		Me.frmResPostGMP.PerformLayout()
		Me._ssRes_TabPage3.ResumeLayout(False)
		Me.frmResSurface.ResumeLayout(False)
		Me.frmResSurface.PerformLayout()
		Me._frmResLifeParam_2.ResumeLayout(False)
		Me._frmResLifeParam_2.PerformLayout()
		Me._ssRes_TabPage4.ResumeLayout(False)
		Me._ssRes_TabPage4.PerformLayout()
		Me._frmOpt_10.ResumeLayout(False)
		Me._frmOpt_9.ResumeLayout(False)
		Me._frmOpt_8.ResumeLayout(False)
		Me._frmOpt_7.ResumeLayout(False)
		Me._frmOpt_6.ResumeLayout(False)
		Me._frmOpt_5.ResumeLayout(False)
		Me._frmOpt_4.ResumeLayout(False)
		Me._frmOpt_3.ResumeLayout(False)
		Me._frmOpt_2.ResumeLayout(False)
		Me._frmOpt_1.ResumeLayout(False)
		Me._frmOpt_0.ResumeLayout(False)
		Me._ssRes_TabPage5.ResumeLayout(False)
		Me.frmResSupp.ResumeLayout(False)
		Me.frmResSupp.PerformLayout()
		Me._ssTabs_TabPage4.ResumeLayout(False)
		Me.frmStatVariables.ResumeLayout(False)
		Me.frmStatVariables.PerformLayout()
		Me.frmStatPerc.ResumeLayout(False)
		Me.frmStatPerc.PerformLayout()
		Me.frmStatPresets.ResumeLayout(False)
		Me.frmStatOptions.ResumeLayout(False)
		Me.frmStatOptions.PerformLayout()
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.frmCustom.ResumeLayout(False)
		Me.rmbMenu.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
