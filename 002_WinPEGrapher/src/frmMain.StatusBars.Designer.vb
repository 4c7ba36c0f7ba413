Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me._tcChart_20.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_20.Header.Top = 0
        Me._tcChart_20.Legend.Visible = False
        Me._tcChart_20.Location = New System.Drawing.Point(253, 302)
        Me._tcChart_20.Name = "_tcChart_20"
        Me._tcChart_20.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_20.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_20.Panel.Brush.Gradient.Visible = False
        Me._tcChart_20.Panel.MarginBottom = 0.0R
        Me._tcChart_20.Panel.MarginLeft = 0.0R
        Me._tcChart_20.Panel.MarginRight = 0.0R
        Me._tcChart_20.Panel.MarginTop = 0.0R
        Me._tcChart_20.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_20.TabIndex = 135
        Me._tcChart_20.Visible = False
        Me._tcChart_20.Walls.Visible = False
        '
        '_tcChart_19
        '
        Me._tcChart_19.Aspect.View3D = False
        Me._tcChart_19.Axes.Left.Automatic = False
        Me._tcChart_19.Axes.Left.AutomaticMaximum = False
        Me._tcChart_19.Axes.Left.AutomaticMinimum = False
        Me._tcChart_19.Axes.Left.Maximum = 1000.0R
        Me._tcChart_19.Axes.Left.Minimum = 0.0R
        Me._tcChart_19.Axes.Visible = False
        Me._tcChart_19.Header.AdjustFrame = False
        Me._tcChart_19.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_19.Header.Bottom = 21
        Me._tcChart_19.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_19.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_19.Header.CustomPosition = True
        Me._tcChart_19.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_19.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_19.Header.Font.Name = "Calibri"
        Me._tcChart_19.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_19.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_19.Header.Font.Size = 11
        Me._tcChart_19.Header.Font.SizeFloat = 11.0!
        Me._tcChart_19.Header.Left = 0
        Me._tcChart_19.Header.Lines = New String() {"Title"}
        Me._tcChart_19.Header.Pen.Transparency = 50
        Me._tcChart_19.Header.Right = 160
        Me._tcChart_19.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_19.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_19.Header.Top = 0
        Me._tcChart_19.Legend.Visible = False
        Me._tcChart_19.Location = New System.Drawing.Point(253, 270)
        Me._tcChart_19.Name = "_tcChart_19"
        Me._tcChart_19.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_19.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_19.Panel.Brush.Gradient.Visible = False
        Me._tcChart_19.Panel.MarginBottom = 0.0R
        Me._tcChart_19.Panel.MarginLeft = 0.0R
        Me._tcChart_19.Panel.MarginRight = 0.0R
        Me._tcChart_19.Panel.MarginTop = 0.0R
        Me._tcChart_19.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_19.TabIndex = 134
        Me._tcChart_19.Visible = False
        Me._tcChart_19.Walls.Visible = False
        '
        '_tcChart_18
        '
        Me._tcChart_18.Aspect.View3D = False
        Me._tcChart_18.Axes.Left.Automatic = False
        Me._tcChart_18.Axes.Left.AutomaticMaximum = False
        Me._tcChart_18.Axes.Left.AutomaticMinimum = False
        Me._tcChart_18.Axes.Left.Maximum = 1000.0R
        Me._tcChart_18.Axes.Left.Minimum = 0.0R
        Me._tcChart_18.Axes.Visible = False
        Me._tcChart_18.Header.AdjustFrame = False
        Me._tcChart_18.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_18.Header.Bottom = 21
        Me._tcChart_18.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_18.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_18.Header.CustomPosition = True
        Me._tcChart_18.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_18.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_18.Header.Font.Name = "Calibri"
        Me._tcChart_18.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_18.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_18.Header.Font.Size = 11
        Me._tcChart_18.Header.Font.SizeFloat = 11.0!
        Me._tcChart_18.Header.Left = 0
        Me._tcChart_18.Header.Lines = New String() {"Title"}
        Me._tcChart_18.Header.Pen.Transparency = 50
        Me._tcChart_18.Header.Right = 160
        Me._tcChart_18.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_18.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_18.Header.Top = 0
        Me._tcChart_18.Legend.Visible = False
        Me._tcChart_18.Location = New System.Drawing.Point(253, 238)
        Me._tcChart_18.Name = "_tcChart_18"
        Me._tcChart_18.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_18.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_18.Panel.Brush.Gradient.Visible = False
        Me._tcChart_18.Panel.MarginBottom = 0.0R
        Me._tcChart_18.Panel.MarginLeft = 0.0R
        Me._tcChart_18.Panel.MarginRight = 0.0R
        Me._tcChart_18.Panel.MarginTop = 0.0R
        Me._tcChart_18.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_18.TabIndex = 133
        Me._tcChart_18.Visible = False
        Me._tcChart_18.Walls.Visible = False
        '
        '_tcChart_24
        '
        Me._tcChart_24.Aspect.View3D = False
        Me._tcChart_24.Axes.Left.Automatic = False
        Me._tcChart_24.Axes.Left.AutomaticMaximum = False
        Me._tcChart_24.Axes.Left.AutomaticMinimum = False
        Me._tcChart_24.Axes.Left.Maximum = 1000.0R
        Me._tcChart_24.Axes.Left.Minimum = 0.0R
        Me._tcChart_24.Axes.Visible = False
        Me._tcChart_24.Header.AdjustFrame = False
        Me._tcChart_24.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_24.Header.Bottom = 21
        Me._tcChart_24.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_24.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_24.Header.CustomPosition = True
        Me._tcChart_24.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_24.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_24.Header.Font.Name = "Calibri"
        Me._tcChart_24.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_24.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_24.Header.Font.Size = 11
        Me._tcChart_24.Header.Font.SizeFloat = 11.0!
        Me._tcChart_24.Header.Left = 0
        Me._tcChart_24.Header.Lines = New String() {"Title"}
        Me._tcChart_24.Header.Pen.Transparency = 50
        Me._tcChart_24.Header.Right = 160
        Me._tcChart_24.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_24.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_24.Header.Top = 0
        Me._tcChart_24.Legend.Visible = False
        Me._tcChart_24.Location = New System.Drawing.Point(253, 430)
        Me._tcChart_24.Name = "_tcChart_24"
        Me._tcChart_24.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_24.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_24.Panel.Brush.Gradient.Visible = False
        Me._tcChart_24.Panel.MarginBottom = 0.0R
        Me._tcChart_24.Panel.MarginLeft = 0.0R
        Me._tcChart_24.Panel.MarginRight = 0.0R
        Me._tcChart_24.Panel.MarginTop = 0.0R
        Me._tcChart_24.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_24.TabIndex = 139
        Me._tcChart_24.Visible = False
        Me._tcChart_24.Walls.Visible = False
        '
        'tcPlot
        '
        Me.tcPlot.Aspect.View3D = False
        Me.tcPlot.Axes.Left.Automatic = False
        Me.tcPlot.Axes.Left.AutomaticMaximum = False
        Me.tcPlot.Axes.Left.AutomaticMinimum = False
        Me.tcPlot.Axes.Left.Maximum = 1000.0R
        Me.tcPlot.Axes.Left.Minimum = 0.0R
        Me.tcPlot.Axes.Visible = False
        Me.tcPlot.Header.AdjustFrame = False
        Me.tcPlot.Header.Alignment = System.Drawing.StringAlignment.Near
        Me.tcPlot.Header.Bottom = 21
        Me.tcPlot.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tcPlot.Header.Brush.Gradient.Transparency = 50
        Me.tcPlot.Header.CustomPosition = True
        Me.tcPlot.Header.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tcPlot.Header.Font.Brush.Gradient.Transparency = 50
        Me.tcPlot.Header.Font.Name = "Calibri"
        Me.tcPlot.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.tcPlot.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me.tcPlot.Header.Font.Size = 11
        Me.tcPlot.Header.Font.SizeFloat = 11.0!
        Me.tcPlot.Header.Left = 0
        Me.tcPlot.Header.Lines = New String() {""}
        Me.tcPlot.Header.Pen.Transparency = 50
        Me.tcPlot.Header.Right = 160
        Me.tcPlot.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.tcPlot.Header.Shadow.Brush.Gradient.Transparency = 50
        Me.tcPlot.Header.Top = 0
        Me.tcPlot.Header.Visible = False
        Me.tcPlot.Legend.Visible = False
        Me.tcPlot.Location = New System.Drawing.Point(724, 78)
        Me.tcPlot.Name = "tcPlot"
        Me.tcPlot.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me.tcPlot.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tcPlot.Panel.Brush.Gradient.Visible = False
        Me.tcPlot.Panel.MarginBottom = 0.0R
        Me.tcPlot.Panel.MarginLeft = 0.0R
        Me.tcPlot.Panel.MarginRight = 0.0R
        Me.tcPlot.Panel.MarginTop = 0.0R
        Me.tcPlot.Size = New System.Drawing.Size(98, 104)
        Me.tcPlot.TabIndex = 140
        Me.tcPlot.Visible = False
        Me.tcPlot.Walls.Visible = False
        '
        'gbStatus
        '
        Me.gbStatus.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gbStatus.Controls.Add(Me.sbStatusOff)
        Me.gbStatus.Controls.Add(Me.sbStatus)
        Me.gbStatus.Location = New System.Drawing.Point(0, 500)
        Me.gbStatus.Name = "gbStatus"
        Me.gbStatus.Size = New System.Drawing.Size(1077, 54)
        Me.gbStatus.TabIndex = 141
        Me.gbStatus.TabStop = False
        Me.gbStatus.Visible = False
        '
        'sbStatusOff
        '
        Me.sbStatusOff.AutoSize = False
        Me.sbStatusOff.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.sbStatusOff.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sbStatusOffEditMode, Me.cbModify, Me._sbStatusOff_Panel1, Me._sbStatusOff_Panel2, Me._sbStatusOff_Panel3, Me._sbStatusOff_Panel4, Me._sbStatusOff_Panel5, Me._sbZoomCaption, Me._sbZoomExtents, Me._sbZoomOut, Me._sbZoom, Me._sbZoomIn})
        Me.sbStatusOff.Location = New System.Drawing.Point(3, 5)
        Me.sbStatusOff.Name = "sbStatusOff"
        Me.sbStatusOff.Size = New System.Drawing.Size(1071, 24)
        Me.sbStatusOff.TabIndex = 115
        Me.sbStatusOff.Text = "StatusStrip1"
        '
        '_sbStatusOffEditMode
        '
        Me._sbStatusOffEditMode.BackColor = System.Drawing.Color.Transparent
        Me._sbStatusOffEditMode.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusOffEditMode.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbStatusOffEditMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatusOffEditMode.ForeColor = System.Drawing.Color.Green
        Me._sbStatusOffEditMode.Name = "_sbStatusOffEditMode"
        Me._sbStatusOffEditMode.Size = New System.Drawing.Size(89, 19)
        Me._sbStatusOffEditMode.Text = "Edit Mode: ON"
        '
        'cbModify
        '
        Me.cbModify.BackColor = System.Drawing.Color.Transparent
        Me.cbModify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cbModify.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSections, Me.tsmCoring, Me.tsmTestpits})
        Me.cbModify.Image = CType(resources.GetObject("cbModify.Image"), System.Drawing.Image)
        Me.cbModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cbModify.Name = "cbModify"
        Me.cbModify.Size = New System.Drawing.Size(87, 22)
        Me.cbModify.Text = "Edit Sections"
        Me.cbModify.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsmSections
        '
        Me.tsmSections.Name = "tsmSections"
        Me.tsmSections.Size = New System.Drawing.Size(141, 22)
        Me.tsmSections.Text = "Edit Sections"
        '
        'tsmCoring
        '
        Me.tsmCoring.Name = "tsmCoring"
        Me.tsmCoring.Size = New System.Drawing.Size(141, 22)
        Me.tsmCoring.Text = "Edit Coring"
        '
        'tsmTestpits
        '
        Me.tsmTestpits.Name = "tsmTestpits"
        Me.tsmTestpits.Size = New System.Drawing.Size(141, 22)
        Me.tsmTestpits.Text = "Edit Testpits"
        '
        '_sbStatusOff_Panel1
        '
        Me._sbStatusOff_Panel1.AutoSize = False
        Me._sbStatusOff_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._sbStatusOff_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusOff_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbStatusOff_Panel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatusOff_Panel1.Name = "_sbStatusOff_Panel1"
        Me._sbStatusOff_Panel1.Size = New System.Drawing.Size(115, 19)
        Me._sbStatusOff_Panel1.Text = "Display Detail.xls File"
        '
        '_sbStatusOff_Panel2
        '
        Me._sbStatusOff_Panel2.AutoSize = False
        Me._sbStatusOff_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._sbStatusOff_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusOff_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbStatusOff_Panel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatusOff_Panel2.Name = "_sbStatusOff_Panel2"
        Me._sbStatusOff_Panel2.Size = New System.Drawing.Size(85, 19)
        Me._sbStatusOff_Panel2.Text = "Display .txt File"
        '
        '_sbStatusOff_Panel3
        '
        Me._sbStatusOff_Panel3.AutoSize = False
        Me._sbStatusOff_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._sbStatusOff_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusOff_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbStatusOff_Panel3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatusOff_Panel3.Name = "_sbStatusOff_Panel3"
        Me._sbStatusOff_Panel3.Size = New System.Drawing.Size(138, 19)
        Me._sbStatusOff_Panel3.Text = "Midpoint Snap ENABLED"
        '
        '_sbStatusOff_Panel4
        '
        Me._sbStatusOff_Panel4.AutoSize = False
        Me._sbStatusOff_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._sbStatusOff_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusOff_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbStatusOff_Panel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatusOff_Panel4.Name = "_sbStatusOff_Panel4"
        Me._sbStatusOff_Panel4.Size = New System.Drawing.Size(158, 19)
        Me._sbStatusOff_Panel4.Text = "Graph Display: Square Wave"
        '
        '_sbStatusOff_Panel5
        '
        Me._sbStatusOff_Panel5.AutoSize = False
        Me._sbStatusOff_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._sbStatusOff_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusOff_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbStatusOff_Panel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatusOff_Panel5.Name = "_sbStatusOff_Panel5"
        Me._sbStatusOff_Panel5.Size = New System.Drawing.Size(148, 19)
        Me._sbStatusOff_Panel5.Text = "Background Colour: Black"
        '
        '_sbZoomCaption
        '
        Me._sbZoomCaption.BackColor = System.Drawing.Color.Transparent
        Me._sbZoomCaption.Name = "_sbZoomCaption"
        Me._sbZoomCaption.Size = New System.Drawing.Size(42, 19)
        Me._sbZoomCaption.Text = "Zoom:"
        '
        '_sbZoomExtents
        '
        Me._sbZoomExtents.BackColor = System.Drawing.Color.Transparent
        Me._sbZoomExtents.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbZoomExtents.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbZoomExtents.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbZoomExtents.Name = "_sbZoomExtents"
        Me._sbZoomExtents.Size = New System.Drawing.Size(48, 19)
        Me._sbZoomExtents.Text = "Extents"
        '
        '_sbZoomOut
        '
        Me._sbZoomOut.BackColor = System.Drawing.Color.Transparent
        Me._sbZoomOut.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbZoomOut.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbZoomOut.Name = "_sbZoomOut"
        Me._sbZoomOut.Size = New System.Drawing.Size(22, 19)
        Me._sbZoomOut.Text = " - "
        '
        '_sbZoom
        '
        Me._sbZoom.AutoSize = False
        Me._sbZoom.BackColor = System.Drawing.Color.Transparent
        Me._sbZoom.Name = "_sbZoom"
        Me._sbZoom.Size = New System.Drawing.Size(40, 19)
        Me._sbZoom.Text = "100%"
        '
        '_sbZoomIn
        '
        Me._sbZoomIn.BackColor = System.Drawing.Color.Transparent
        Me._sbZoomIn.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbZoomIn.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me._sbZoomIn.Name = "_sbZoomIn"
        Me._sbZoomIn.Size = New System.Drawing.Size(25, 19)
        Me._sbZoomIn.Text = " + "
        '
        'sbStatus
        '
        Me.sbStatus.AutoSize = False
        Me.sbStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sbStatus_Panel1, Me._sbStatus_Panel2, Me._sbStatus_Panel3, Me._sbStatus_Panel4, Me._sbStatus_Panel5, Me._sbStatus_Panel6, Me._sbStatus_Panel7})
        Me.sbStatus.Location = New System.Drawing.Point(3, 29)
        Me.sbStatus.Name = "sbStatus"
        Me.sbStatus.Size = New System.Drawing.Size(1071, 22)
        Me.sbStatus.TabIndex = 1
        '
        '_sbStatus_Panel1
        '
        Me._sbStatus_Panel1.AutoSize = False
        Me._sbStatus_Panel1.BackColor = System.Drawing.SystemColors.Control
        Me._sbStatus_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatus_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatus_Panel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatus_Panel1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me._sbStatus_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatus_Panel1.Name = "_sbStatus_Panel1"
        Me._sbStatus_Panel1.Size = New System.Drawing.Size(74, 22)
        Me._sbStatus_Panel1.Text = "Lifetime ESA:"
        Me._sbStatus_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatus_Panel2
        '
        Me._sbStatus_Panel2.AutoSize = False
        Me._sbStatus_Panel2.BackColor = System.Drawing.SystemColors.Control
        Me._sbStatus_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatus_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatus_Panel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatus_Panel2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me._sbStatus_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatus_Panel2.Name = "_sbStatus_Panel2"
        Me._sbStatus_Panel2.Size = New System.Drawing.Size(78, 22)
        Me._sbStatus_Panel2.Text = "Model Layers:"
        Me._sbStatus_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatus_Panel3
        '
        Me._sbStatus_Panel3.AutoSize = False
        Me._sbStatus_Panel3.BackColor = System.Drawing.SystemColors.Control
        Me._sbStatus_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatus_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatus_Panel3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatus_Panel3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me._sbStatus_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatus_Panel3.Name = "_sbStatus_Panel3"
        Me._sbStatus_Panel3.Size = New System.Drawing.Size(33, 22)
        Me._sbStatus_Panel3.Text = "X: x "
        Me._sbStatus_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatus_Panel4
        '
        Me._sbStatus_Panel4.AutoSize = False
        Me._sbStatus_Panel4.BackColor = System.Drawing.SystemColors.Control
        Me._sbStatus_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatus_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatus_Panel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatus_Panel4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me._sbStatus_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatus_Panel4.Name = "_sbStatus_Panel4"
        Me._sbStatus_Panel4.Size = New System.Drawing.Size(30, 22)
        Me._sbStatus_Panel4.Text = "Y: y"
        Me._sbStatus_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatus_Panel5
        '
        Me._sbStatus_Panel5.AutoSize = False
        Me._sbStatus_Panel5.BackColor = System.Drawing.SystemColors.Control
        Me._sbStatus_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatus_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatus_Panel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatus_Panel5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me._sbStatus_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatus_Panel5.Name = "_sbStatus_Panel5"
        Me._sbStatus_Panel5.Size = New System.Drawing.Size(58, 22)
        Me._sbStatus_Panel5.Text = "Station: x"
        Me._sbStatus_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatus_Panel6
        '
        Me._sbStatus_Panel6.AutoSize = False
        Me._sbStatus_Panel6.BackColor = System.Drawing.SystemColors.Control
        Me._sbStatus_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatus_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatus_Panel6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatus_Panel6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me._sbStatus_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatus_Panel6.Name = "_sbStatus_Panel6"
        Me._sbStatus_Panel6.Size = New System.Drawing.Size(66, 22)
        Me._sbStatus_Panel6.Text = "Ordinate: y"
        Me._sbStatus_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatus_Panel7
        '
        Me._sbStatus_Panel7.AutoSize = False
        Me._sbStatus_Panel7.BackColor = System.Drawing.SystemColors.Control
        Me._sbStatus_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatus_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatus_Panel7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me._sbStatus_Panel7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me._sbStatus_Panel7.Name = "_sbStatus_Panel7"
        Me._sbStatus_Panel7.Size = New System.Drawing.Size(89, 17)
        Me._sbStatus_Panel7.Text = "MouseOverChart"
        Me._sbStatus_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_tcChart_25
        '
        Me._tcChart_25.Aspect.View3D = False
        Me._tcChart_25.Axes.Left.Automatic = False
        Me._tcChart_25.Axes.Left.AutomaticMaximum = False
        Me._tcChart_25.Axes.Left.AutomaticMinimum = False
        Me._tcChart_25.Axes.Left.Maximum = 1000.0R
        Me._tcChart_25.Axes.Left.Minimum = 0.0R
        Me._tcChart_25.Axes.Visible = False
        Me._tcChart_25.Header.AdjustFrame = False
        Me._tcChart_25.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_25.Header.Bottom = 21
        Me._tcChart_25.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_25.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_25.Header.CustomPosition = True
        Me._tcChart_25.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_25.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_25.Header.Font.Name = "Calibri"
        Me._tcChart_25.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_25.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_25.Header.Font.Size = 11
        Me._tcChart_25.Header.Font.SizeFloat = 11.0!
        Me._tcChart_25.Header.Left = 0
        Me._tcChart_25.Header.Lines = New String() {"Title"}
        Me._tcChart_25.Header.Pen.Transparency = 50
        Me._tcChart_25.Header.Right = 160
        Me._tcChart_25.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_25.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_25.Header.Top = 0
        Me._tcChart_25.Legend.Visible = False
        Me._tcChart_25.Location = New System.Drawing.Point(418, 78)
        Me._tcChart_25.Name = "_tcChart_25"
        Me._tcChart_25.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_25.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_25.Panel.Brush.Gradient.Visible = False
        Me._tcChart_25.Panel.MarginBottom = 0.0R
        Me._tcChart_25.Panel.MarginLeft = 0.0R
        Me._tcChart_25.Panel.MarginRight = 0.0R
        Me._tcChart_25.Panel.MarginTop = 0.0R
        Me._tcChart_25.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_25.TabIndex = 144
        Me._tcChart_25.Visible = False
        Me._tcChart_25.Walls.Visible = False
        '
        '_lblMin_25
        '
        Me._lblMin_25.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_25.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_25.ForeColor = System.Drawing.Color.White
        Me._lblMin_25.Location = New System.Drawing.Point(331, 98)
        Me._lblMin_25.Name = "_lblMin_25"
        Me._lblMin_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_25.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_25.TabIndex = 143
        Me._lblMin_25.Text = "0"
        Me._lblMin_25.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_25.Visible = False
        '
        '_lblMax_25
        '
        Me._lblMax_25.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_25.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_25.ForeColor = System.Drawing.Color.White
        Me._lblMax_25.Location = New System.Drawing.Point(331, 78)
        Me._lblMax_25.Name = "_lblMax_25"
        Me._lblMax_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_25.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_25.TabIndex = 142
        Me._lblMax_25.Text = "1000"
        Me._lblMax_25.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_25.Visible = False
        '
        '_tcChart_26
        '
        Me._tcChart_26.Aspect.View3D = False
        Me._tcChart_26.Axes.Left.Automatic = False
        Me._tcChart_26.Axes.Left.AutomaticMaximum = False
        Me._tcChart_26.Axes.Left.AutomaticMinimum = False
        Me._tcChart_26.Axes.Left.Maximum = 1000.0R
        Me._tcChart_26.Axes.Left.Minimum = 0.0R
        Me._tcChart_26.Axes.Visible = False
        Me._tcChart_26.Header.AdjustFrame = False
        Me._tcChart_26.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_26.Header.Bottom = 21
        Me._tcChart_26.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_26.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_26.Header.CustomPosition = True
        Me._tcChart_26.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_26.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_26.Header.Font.Name = "Calibri"
        Me._tcChart_26.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_26.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_26.Header.Font.Size = 11
        Me._tcChart_26.Header.Font.SizeFloat = 11.0!
        Me._tcChart_26.Header.Left = 0
        Me._tcChart_26.Header.Lines = New String() {"Title"}
        Me._tcChart_26.Header.Pen.Transparency = 50
        Me._tcChart_26.Header.Right = 160
        Me._tcChart_26.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_26.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_26.Header.Top = 0
        Me._tcChart_26.Legend.Visible = False
        Me._tcChart_26.Location = New System.Drawing.Point(418, 110)
        Me._tcChart_26.Name = "_tcChart_26"
        Me._tcChart_26.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_26.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_26.Panel.Brush.Gradient.Visible = False
        Me._tcChart_26.Panel.MarginBottom = 0.0R
        Me._tcChart_26.Panel.MarginLeft = 0.0R
        Me._tcChart_26.Panel.MarginRight = 0.0R
        Me._tcChart_26.Panel.MarginTop = 0.0R
        Me._tcChart_26.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_26.TabIndex = 147
        Me._tcChart_26.Visible = False
        Me._tcChart_26.Walls.Visible = False
        '
        '_lblMin_26
        '
        Me._lblMin_26.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_26.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_26.ForeColor = System.Drawing.Color.White
        Me._lblMin_26.Location = New System.Drawing.Point(331, 130)
        Me._lblMin_26.Name = "_lblMin_26"
        Me._lblMin_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_26.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_26.TabIndex = 146
        Me._lblMin_26.Text = "0"
        Me._lblMin_26.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_26.Visible = False
        '
        '_lblMax_26
        '
        Me._lblMax_26.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_26.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_26.ForeColor = System.Drawing.Color.White
        Me._lblMax_26.Location = New System.Drawing.Point(331, 110)
        Me._lblMax_26.Name = "_lblMax_26"
        Me._lblMax_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_26.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_26.TabIndex = 145
        Me._lblMax_26.Text = "1000"
        Me._lblMax_26.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_26.Visible = False
        '
        '_tcChart_27
        '
        Me._tcChart_27.Aspect.View3D = False
        Me._tcChart_27.Axes.Left.Automatic = False
        Me._tcChart_27.Axes.Left.AutomaticMaximum = False
        Me._tcChart_27.Axes.Left.AutomaticMinimum = False
        Me._tcChart_27.Axes.Left.Maximum = 1000.0R
        Me._tcChart_27.Axes.Left.Minimum = 0.0R
        Me._tcChart_27.Axes.Visible = False
        Me._tcChart_27.Header.AdjustFrame = False
        Me._tcChart_27.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_27.Header.Bottom = 21
        Me._tcChart_27.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_27.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_27.Header.CustomPosition = True
        Me._tcChart_27.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_27.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_27.Header.Font.Name = "Calibri"
        Me._tcChart_27.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_27.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_27.Header.Font.Size = 11
        Me._tcChart_27.Header.Font.SizeFloat = 11.0!
        Me._tcChart_27.Header.Left = 0
        Me._tcChart_27.Header.Lines = New String() {"Title"}
        Me._tcChart_27.Header.Pen.Transparency = 50
        Me._tcChart_27.Header.Right = 160
        Me._tcChart_27.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_27.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_27.Header.Top = 0
        Me._tcChart_27.Legend.Visible = False
        Me._tcChart_27.Location = New System.Drawing.Point(418, 142)
        Me._tcChart_27.Name = "_tcChart_27"
        Me._tcChart_27.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_27.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_27.Panel.Brush.Gradient.Visible = False
        Me._tcChart_27.Panel.MarginBottom = 0.0R
        Me._tcChart_27.Panel.MarginLeft = 0.0R
        Me._tcChart_27.Panel.MarginRight = 0.0R
        Me._tcChart_27.Panel.MarginTop = 0.0R
        Me._tcChart_27.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_27.TabIndex = 150
        Me._tcChart_27.Visible = False
        Me._tcChart_27.Walls.Visible = False
        '
        '_lblMin_27
        '
        Me._lblMin_27.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_27.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_27.ForeColor = System.Drawing.Color.White
        Me._lblMin_27.Location = New System.Drawing.Point(331, 162)
        Me._lblMin_27.Name = "_lblMin_27"
        Me._lblMin_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_27.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_27.TabIndex = 149
        Me._lblMin_27.Text = "0"
        Me._lblMin_27.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_27.Visible = False
        '
        '_lblMax_27
        '
        Me._lblMax_27.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_27.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_27.ForeColor = System.Drawing.Color.White
        Me._lblMax_27.Location = New System.Drawing.Point(331, 142)
        Me._lblMax_27.Name = "_lblMax_27"
        Me._lblMax_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_27.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_27.TabIndex = 148
        Me._lblMax_27.Text = "1000"
        Me._lblMax_27.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_27.Visible = False
        '
        '_tcChart_28
        '
        Me._tcChart_28.Aspect.View3D = False
        Me._tcChart_28.Axes.Left.Automatic = False
        Me._tcChart_28.Axes.Left.AutomaticMaximum = False
        Me._tcChart_28.Axes.Left.AutomaticMinimum = False
        Me._tcChart_28.Axes.Left.Maximum = 1000.0R
        Me._tcChart_28.Axes.Left.Minimum = 0.0R
        Me._tcChart_28.Axes.Visible = False
        Me._tcChart_28.Header.AdjustFrame = False
        Me._tcChart_28.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_28.Header.Bottom = 21
        Me._tcChart_28.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_28.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_28.Header.CustomPosition = True
        Me._tcChart_28.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_28.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_28.Header.Font.Name = "Calibri"
        Me._tcChart_28.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_28.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_28.Header.Font.Size = 11
        Me._tcChart_28.Header.Font.SizeFloat = 11.0!
        Me._tcChart_28.Header.Left = 0
        Me._tcChart_28.Header.Lines = New String() {"Title"}
        Me._tcChart_28.Header.Pen.Transparency = 50
        Me._tcChart_28.Header.Right = 160
        Me._tcChart_28.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_28.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_28.Header.Top = 0
        Me._tcChart_28.Legend.Visible = False
        Me._tcChart_28.Location = New System.Drawing.Point(418, 174)
        Me._tcChart_28.Name = "_tcChart_28"
        Me._tcChart_28.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_28.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_28.Panel.Brush.Gradient.Visible = False
        Me._tcChart_28.Panel.MarginBottom = 0.0R
        Me._tcChart_28.Panel.MarginLeft = 0.0R
        Me._tcChart_28.Panel.MarginRight = 0.0R
        Me._tcChart_28.Panel.MarginTop = 0.0R
        Me._tcChart_28.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_28.TabIndex = 153
        Me._tcChart_28.Visible = False
        Me._tcChart_28.Walls.Visible = False
        '
        '_lblMin_28
        '
        Me._lblMin_28.BackColor = System.Drawing.Color.Transparent
        Me._lblMin_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMin_28.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMin_28.ForeColor = System.Drawing.Color.White
        Me._lblMin_28.Location = New System.Drawing.Point(331, 194)
        Me._lblMin_28.Name = "_lblMin_28"
        Me._lblMin_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMin_28.Size = New System.Drawing.Size(49, 13)
        Me._lblMin_28.TabIndex = 152
        Me._lblMin_28.Text = "0"
        Me._lblMin_28.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMin_28.Visible = False
        '
        '_lblMax_28
        '
        Me._lblMax_28.BackColor = System.Drawing.Color.Transparent
        Me._lblMax_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMax_28.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMax_28.ForeColor = System.Drawing.Color.White
        Me._lblMax_28.Location = New System.Drawing.Point(331, 174)
        Me._lblMax_28.Name = "_lblMax_28"
        Me._lblMax_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMax_28.Size = New System.Drawing.Size(49, 13)
        Me._lblMax_28.TabIndex = 151
        Me._lblMax_28.Text = "1000"
        Me._lblMax_28.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblMax_28.Visible = False
        '
        '_tcChart_29
        '
        Me._tcChart_29.Aspect.View3D = False
        Me._tcChart_29.Axes.Left.Automatic = False
        Me._tcChart_29.Axes.Left.AutomaticMaximum = False
        Me._tcChart_29.Axes.Left.AutomaticMinimum = False
        Me._tcChart_29.Axes.Left.Maximum = 1000.0R
        Me._tcChart_29.Axes.Left.Minimum = 0.0R
        Me._tcChart_29.Axes.Visible = False
        Me._tcChart_29.Header.AdjustFrame = False
        Me._tcChart_29.Header.Alignment = System.Drawing.StringAlignment.Near
        Me._tcChart_29.Header.Bottom = 21
        Me._tcChart_29.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._tcChart_29.Header.Brush.Gradient.Transparency = 50
        Me._tcChart_29.Header.CustomPosition = True
        Me._tcChart_29.Header.Font.Brush.Color = System.Drawing.Color.White
        Me._tcChart_29.Header.Font.Brush.Gradient.Transparency = 50
        Me._tcChart_29.Header.Font.Name = "Calibri"
        Me._tcChart_29.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_29.Header.Font.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_29.Header.Font.Size = 11
        Me._tcChart_29.Header.Font.SizeFloat = 11.0!
        Me._tcChart_29.Header.Left = 0
        Me._tcChart_29.Header.Lines = New String() {"Title"}
        Me._tcChart_29.Header.Pen.Transparency = 50
        Me._tcChart_29.Header.Right = 160
        Me._tcChart_29.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me._tcChart_29.Header.Shadow.Brush.Gradient.Transparency = 50
        Me._tcChart_29.Header.Top = 0
        Me._tcChart_29.Legend.Visible = False
        Me._tcChart_29.Location = New System.Drawing.Point(418, 206)
        Me._tcChart_29.Name = "_tcChart_29"
        Me._tcChart_29.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Lowered
        Me._tcChart_29.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._tcChart_29.Panel.Brush.Gradient.Visible = False
        Me._tcChart_29.Panel.MarginBottom = 0.0R
        Me._tcChart_29.Panel.MarginLeft = 0.0R
        Me._tcChart_29.Panel.MarginRight = 0.0R
        Me._tcChart_29.Panel.MarginTop = 0.0R
        Me._tcChart_29.Size = New System.Drawing.Size(52, 29)
        Me._tcChart_29.TabIndex = 156
        Me._tcChart_29.Visible = False
        Me._tcChart_29.Walls.Visible = False
    End Sub
#End Region

End Class
