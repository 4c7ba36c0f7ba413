Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me._lblMin_29.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_29.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_29.ForeColor = System.Drawing.Color.White
		Me._lblMin_29.Location = New System.Drawing.Point(331, 226)
		Me._lblMin_29.Name = "_lblMin_29"
		Me._lblMin_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_29.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_29.TabIndex = 155
		Me._lblMin_29.Text = "0"
		Me._lblMin_29.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_29.Visible = False
		Me._lblMax_29.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_29.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_29.ForeColor = System.Drawing.Color.White
		Me._lblMax_29.Location = New System.Drawing.Point(331, 206)
		Me._lblMax_29.Name = "_lblMax_29"
		Me._lblMax_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_29.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_29.TabIndex = 154
		Me._lblMax_29.Text = "1000"
		Me._lblMax_29.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_29.Visible = False
		Me._tcChart_30.Aspect.View3D = False
		Me._tcChart_30.Axes.Left.Automatic = False
		Me._tcChart_30.Axes.Left.AutomaticMaximum = False
		Me._tcChart_30.Axes.Left.AutomaticMinimum = False
		Me._tcChart_30.Axes.Left.Maximum = 1000.0R
		Me._tcChart_30.Axes.Left.Minimum = 0.0R
		Me._tcChart_30.Axes.Visible = False
		Me._tcChart_30.Header.AdjustFrame = False
		Me._tcChart_30.Header.Alignment = System.Drawing.StringAlignment.Near
		Me._tcChart_30.Header.Bottom = 21
		Me._tcChart_30.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._tcChart_30.Header.Brush.Gradient.Transparency = 50
		Me._tcChart_30.Header.CustomPosition = True
		Me._tcChart_30.Header.Font.Brush.Color = System.Drawing.Color.White
		Me._tcChart_30.Header.Font.Brush.Gradient.Transparency = 50
		Me._tcChart_30.Header.Font.Name = "Calibri"
		Me._tcChart_30.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_30.Header.Font.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_30.Header.Font.Size = 11
		Me._tcChart_30.Header.Font.SizeFloat = 11.0!
		Me._tcChart_30.Header.Left = 0
		Me._tcChart_30.Header.Lines = New String() {"Title"}
		Me._tcChart_30.Header.Pen.Transparency = 50
		Me._tcChart_30.Header.Right = 160
		Me._tcChart_30.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_30.Header.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_30.Header.Top = 0
		Me._tcChart_30.Legend.Visible = False
		Me._tcChart_30.Location = New System.Drawing.Point(418, 238)
		Me._tcChart_30.Name = "_tcChart_30"
		Me._tcChart_30.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
		Me._tcChart_30.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._tcChart_30.Panel.Brush.Gradient.Visible = False
		Me._tcChart_30.Panel.MarginBottom = 0.0R
		Me._tcChart_30.Panel.MarginLeft = 0.0R
		Me._tcChart_30.Panel.MarginRight = 0.0R
		Me._tcChart_30.Panel.MarginTop = 0.0R
		Me._tcChart_30.Size = New System.Drawing.Size(52, 29)
		Me._tcChart_30.TabIndex = 159
		Me._tcChart_30.Visible = False
		Me._tcChart_30.Walls.Visible = False
		Me._lblMin_30.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_30.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_30.ForeColor = System.Drawing.Color.White
		Me._lblMin_30.Location = New System.Drawing.Point(331, 258)
		Me._lblMin_30.Name = "_lblMin_30"
		Me._lblMin_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_30.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_30.TabIndex = 158
		Me._lblMin_30.Text = "0"
		Me._lblMin_30.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_30.Visible = False
		Me._lblMax_30.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_30.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_30.ForeColor = System.Drawing.Color.White
		Me._lblMax_30.Location = New System.Drawing.Point(331, 238)
		Me._lblMax_30.Name = "_lblMax_30"
		Me._lblMax_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_30.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_30.TabIndex = 157
		Me._lblMax_30.Text = "1000"
		Me._lblMax_30.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_30.Visible = False
		Me._tcChart_31.Aspect.View3D = False
		Me._tcChart_31.Axes.Left.Automatic = False
		Me._tcChart_31.Axes.Left.AutomaticMaximum = False
		Me._tcChart_31.Axes.Left.AutomaticMinimum = False
		Me._tcChart_31.Axes.Left.Maximum = 1000.0R
		Me._tcChart_31.Axes.Left.Minimum = 0.0R
		Me._tcChart_31.Axes.Visible = False
		Me._tcChart_31.Header.AdjustFrame = False
		Me._tcChart_31.Header.Alignment = System.Drawing.StringAlignment.Near
		Me._tcChart_31.Header.Bottom = 21
		Me._tcChart_31.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._tcChart_31.Header.Brush.Gradient.Transparency = 50
		Me._tcChart_31.Header.CustomPosition = True
		Me._tcChart_31.Header.Font.Brush.Color = System.Drawing.Color.White
		Me._tcChart_31.Header.Font.Brush.Gradient.Transparency = 50
		Me._tcChart_31.Header.Font.Name = "Calibri"
		Me._tcChart_31.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_31.Header.Font.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_31.Header.Font.Size = 11
		Me._tcChart_31.Header.Font.SizeFloat = 11.0!
		Me._tcChart_31.Header.Left = 0
		Me._tcChart_31.Header.Lines = New String() {"Title"}
		Me._tcChart_31.Header.Pen.Transparency = 50
		Me._tcChart_31.Header.Right = 160
		Me._tcChart_31.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_31.Header.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_31.Header.Top = 0
		Me._tcChart_31.Legend.Visible = False
		Me._tcChart_31.Location = New System.Drawing.Point(418, 270)
		Me._tcChart_31.Name = "_tcChart_31"
		Me._tcChart_31.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
		Me._tcChart_31.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._tcChart_31.Panel.Brush.Gradient.Visible = False
		Me._tcChart_31.Panel.MarginBottom = 0.0R
		Me._tcChart_31.Panel.MarginLeft = 0.0R
		Me._tcChart_31.Panel.MarginRight = 0.0R
		Me._tcChart_31.Panel.MarginTop = 0.0R
		Me._tcChart_31.Size = New System.Drawing.Size(52, 29)
		Me._tcChart_31.TabIndex = 162
		Me._tcChart_31.Visible = False
		Me._tcChart_31.Walls.Visible = False
		Me._lblMin_31.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_31.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_31.ForeColor = System.Drawing.Color.White
		Me._lblMin_31.Location = New System.Drawing.Point(331, 290)
		Me._lblMin_31.Name = "_lblMin_31"
		Me._lblMin_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_31.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_31.TabIndex = 161
		Me._lblMin_31.Text = "0"
		Me._lblMin_31.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_31.Visible = False
		Me._lblMax_31.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_31.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_31.ForeColor = System.Drawing.Color.White
		Me._lblMax_31.Location = New System.Drawing.Point(331, 270)
		Me._lblMax_31.Name = "_lblMax_31"
		Me._lblMax_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_31.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_31.TabIndex = 160
		Me._lblMax_31.Text = "1000"
		Me._lblMax_31.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_31.Visible = False
		Me._tcChart_32.Aspect.View3D = False
		Me._tcChart_32.Axes.Left.Automatic = False
		Me._tcChart_32.Axes.Left.AutomaticMaximum = False
		Me._tcChart_32.Axes.Left.AutomaticMinimum = False
		Me._tcChart_32.Axes.Left.Maximum = 1000.0R
		Me._tcChart_32.Axes.Left.Minimum = 0.0R
		Me._tcChart_32.Axes.Visible = False
		Me._tcChart_32.Header.AdjustFrame = False
		Me._tcChart_32.Header.Alignment = System.Drawing.StringAlignment.Near
		Me._tcChart_32.Header.Bottom = 21
		Me._tcChart_32.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._tcChart_32.Header.Brush.Gradient.Transparency = 50
		Me._tcChart_32.Header.CustomPosition = True
		Me._tcChart_32.Header.Font.Brush.Color = System.Drawing.Color.White
		Me._tcChart_32.Header.Font.Brush.Gradient.Transparency = 50
		Me._tcChart_32.Header.Font.Name = "Calibri"
		Me._tcChart_32.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_32.Header.Font.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_32.Header.Font.Size = 11
		Me._tcChart_32.Header.Font.SizeFloat = 11.0!
		Me._tcChart_32.Header.Left = 0
		Me._tcChart_32.Header.Lines = New String() {"Title"}
		Me._tcChart_32.Header.Pen.Transparency = 50
		Me._tcChart_32.Header.Right = 160
		Me._tcChart_32.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_32.Header.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_32.Header.Top = 0
		Me._tcChart_32.Legend.Visible = False
		Me._tcChart_32.Location = New System.Drawing.Point(418, 302)
		Me._tcChart_32.Name = "_tcChart_32"
		Me._tcChart_32.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
		Me._tcChart_32.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._tcChart_32.Panel.Brush.Gradient.Visible = False
		Me._tcChart_32.Panel.MarginBottom = 0.0R
		Me._tcChart_32.Panel.MarginLeft = 0.0R
		Me._tcChart_32.Panel.MarginRight = 0.0R
		Me._tcChart_32.Panel.MarginTop = 0.0R
		Me._tcChart_32.Size = New System.Drawing.Size(52, 29)
		Me._tcChart_32.TabIndex = 165
		Me._tcChart_32.Visible = False
		Me._tcChart_32.Walls.Visible = False
		Me._lblMin_32.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_32.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_32.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_32.ForeColor = System.Drawing.Color.White
		Me._lblMin_32.Location = New System.Drawing.Point(331, 322)
		Me._lblMin_32.Name = "_lblMin_32"
		Me._lblMin_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_32.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_32.TabIndex = 164
		Me._lblMin_32.Text = "0"
		Me._lblMin_32.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_32.Visible = False
		Me._lblMax_32.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_32.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_32.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_32.ForeColor = System.Drawing.Color.White
		Me._lblMax_32.Location = New System.Drawing.Point(331, 302)
		Me._lblMax_32.Name = "_lblMax_32"
		Me._lblMax_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_32.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_32.TabIndex = 163
		Me._lblMax_32.Text = "1000"
		Me._lblMax_32.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_32.Visible = False
		Me._tcChart_33.Aspect.View3D = False
		Me._tcChart_33.Axes.Left.Automatic = False
		Me._tcChart_33.Axes.Left.AutomaticMaximum = False
		Me._tcChart_33.Axes.Left.AutomaticMinimum = False
		Me._tcChart_33.Axes.Left.Maximum = 1000.0R
		Me._tcChart_33.Axes.Left.Minimum = 0.0R
		Me._tcChart_33.Axes.Visible = False
		Me._tcChart_33.Header.AdjustFrame = False
		Me._tcChart_33.Header.Alignment = System.Drawing.StringAlignment.Near
		Me._tcChart_33.Header.Bottom = 21
		Me._tcChart_33.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._tcChart_33.Header.Brush.Gradient.Transparency = 50
		Me._tcChart_33.Header.CustomPosition = True
		Me._tcChart_33.Header.Font.Brush.Color = System.Drawing.Color.White
		Me._tcChart_33.Header.Font.Brush.Gradient.Transparency = 50
		Me._tcChart_33.Header.Font.Name = "Calibri"
		Me._tcChart_33.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_33.Header.Font.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_33.Header.Font.Size = 11
		Me._tcChart_33.Header.Font.SizeFloat = 11.0!
		Me._tcChart_33.Header.Left = 0
		Me._tcChart_33.Header.Lines = New String() {"Title"}
		Me._tcChart_33.Header.Pen.Transparency = 50
		Me._tcChart_33.Header.Right = 160
		Me._tcChart_33.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_33.Header.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_33.Header.Top = 0
		Me._tcChart_33.Legend.Visible = False
		Me._tcChart_33.Location = New System.Drawing.Point(418, 334)
		Me._tcChart_33.Name = "_tcChart_33"
		Me._tcChart_33.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
		Me._tcChart_33.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._tcChart_33.Panel.Brush.Gradient.Visible = False
		Me._tcChart_33.Panel.MarginBottom = 0.0R
		Me._tcChart_33.Panel.MarginLeft = 0.0R
		Me._tcChart_33.Panel.MarginRight = 0.0R
		Me._tcChart_33.Panel.MarginTop = 0.0R
		Me._tcChart_33.Size = New System.Drawing.Size(52, 29)
		Me._tcChart_33.TabIndex = 168
		Me._tcChart_33.Visible = False
		Me._tcChart_33.Walls.Visible = False
		Me._lblMin_33.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_33.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_33.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_33.ForeColor = System.Drawing.Color.White
		Me._lblMin_33.Location = New System.Drawing.Point(331, 354)
		Me._lblMin_33.Name = "_lblMin_33"
		Me._lblMin_33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_33.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_33.TabIndex = 167
		Me._lblMin_33.Text = "0"
		Me._lblMin_33.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_33.Visible = False
		Me._lblMax_33.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_33.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_33.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_33.ForeColor = System.Drawing.Color.White
		Me._lblMax_33.Location = New System.Drawing.Point(331, 334)
		Me._lblMax_33.Name = "_lblMax_33"
		Me._lblMax_33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_33.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_33.TabIndex = 166
		Me._lblMax_33.Text = "1000"
		Me._lblMax_33.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_33.Visible = False
		Me._tcChart_34.Aspect.View3D = False
		Me._tcChart_34.Axes.Left.Automatic = False
		Me._tcChart_34.Axes.Left.AutomaticMaximum = False
		Me._tcChart_34.Axes.Left.AutomaticMinimum = False
		Me._tcChart_34.Axes.Left.Maximum = 1000.0R
		Me._tcChart_34.Axes.Left.Minimum = 0.0R
		Me._tcChart_34.Axes.Visible = False
		Me._tcChart_34.Header.AdjustFrame = False
		Me._tcChart_34.Header.Alignment = System.Drawing.StringAlignment.Near
		Me._tcChart_34.Header.Bottom = 21
		Me._tcChart_34.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._tcChart_34.Header.Brush.Gradient.Transparency = 50
		Me._tcChart_34.Header.CustomPosition = True
		Me._tcChart_34.Header.Font.Brush.Color = System.Drawing.Color.White
		Me._tcChart_34.Header.Font.Brush.Gradient.Transparency = 50
		Me._tcChart_34.Header.Font.Name = "Calibri"
		Me._tcChart_34.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_34.Header.Font.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_34.Header.Font.Size = 11
		Me._tcChart_34.Header.Font.SizeFloat = 11.0!
		Me._tcChart_34.Header.Left = 0
		Me._tcChart_34.Header.Lines = New String() {"Title"}
		Me._tcChart_34.Header.Pen.Transparency = 50
		Me._tcChart_34.Header.Right = 160
		Me._tcChart_34.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_34.Header.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_34.Header.Top = 0
		Me._tcChart_34.Legend.Visible = False
		Me._tcChart_34.Location = New System.Drawing.Point(418, 366)
		Me._tcChart_34.Name = "_tcChart_34"
		Me._tcChart_34.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
		Me._tcChart_34.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._tcChart_34.Panel.Brush.Gradient.Visible = False
		Me._tcChart_34.Panel.MarginBottom = 0.0R
		Me._tcChart_34.Panel.MarginLeft = 0.0R
		Me._tcChart_34.Panel.MarginRight = 0.0R
		Me._tcChart_34.Panel.MarginTop = 0.0R
		Me._tcChart_34.Size = New System.Drawing.Size(52, 29)
		Me._tcChart_34.TabIndex = 171
		Me._tcChart_34.Visible = False
		Me._tcChart_34.Walls.Visible = False
		Me._lblMin_34.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_34.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_34.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_34.ForeColor = System.Drawing.Color.White
		Me._lblMin_34.Location = New System.Drawing.Point(331, 386)
		Me._lblMin_34.Name = "_lblMin_34"
		Me._lblMin_34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_34.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_34.TabIndex = 170
		Me._lblMin_34.Text = "0"
		Me._lblMin_34.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_34.Visible = False
		Me._lblMax_34.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_34.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_34.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_34.ForeColor = System.Drawing.Color.White
		Me._lblMax_34.Location = New System.Drawing.Point(331, 366)
		Me._lblMax_34.Name = "_lblMax_34"
		Me._lblMax_34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_34.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_34.TabIndex = 169
		Me._lblMax_34.Text = "1000"
		Me._lblMax_34.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_34.Visible = False
		Me._tcChart_35.Aspect.View3D = False
		Me._tcChart_35.Axes.Left.Automatic = False
		Me._tcChart_35.Axes.Left.AutomaticMaximum = False
		Me._tcChart_35.Axes.Left.AutomaticMinimum = False
		Me._tcChart_35.Axes.Left.Maximum = 1000.0R
		Me._tcChart_35.Axes.Left.Minimum = 0.0R
		Me._tcChart_35.Axes.Visible = False
		Me._tcChart_35.Header.AdjustFrame = False
		Me._tcChart_35.Header.Alignment = System.Drawing.StringAlignment.Near
		Me._tcChart_35.Header.Bottom = 21
		Me._tcChart_35.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._tcChart_35.Header.Brush.Gradient.Transparency = 50
		Me._tcChart_35.Header.CustomPosition = True
		Me._tcChart_35.Header.Font.Brush.Color = System.Drawing.Color.White
		Me._tcChart_35.Header.Font.Brush.Gradient.Transparency = 50
		Me._tcChart_35.Header.Font.Name = "Calibri"
		Me._tcChart_35.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_35.Header.Font.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_35.Header.Font.Size = 11
		Me._tcChart_35.Header.Font.SizeFloat = 11.0!
		Me._tcChart_35.Header.Left = 0
		Me._tcChart_35.Header.Lines = New String() {"Title"}
		Me._tcChart_35.Header.Pen.Transparency = 50
		Me._tcChart_35.Header.Right = 160
		Me._tcChart_35.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_35.Header.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_35.Header.Top = 0
		Me._tcChart_35.Legend.Visible = False
		Me._tcChart_35.Location = New System.Drawing.Point(418, 398)
		Me._tcChart_35.Name = "_tcChart_35"
		Me._tcChart_35.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
		Me._tcChart_35.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._tcChart_35.Panel.Brush.Gradient.Visible = False
		Me._tcChart_35.Panel.MarginBottom = 0.0R
		Me._tcChart_35.Panel.MarginLeft = 0.0R
		Me._tcChart_35.Panel.MarginRight = 0.0R
		Me._tcChart_35.Panel.MarginTop = 0.0R
		Me._tcChart_35.Size = New System.Drawing.Size(52, 29)
		Me._tcChart_35.TabIndex = 174
		Me._tcChart_35.Visible = False
		Me._tcChart_35.Walls.Visible = False
		Me._lblMin_35.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_35.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_35.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_35.ForeColor = System.Drawing.Color.White
		Me._lblMin_35.Location = New System.Drawing.Point(331, 418)
		Me._lblMin_35.Name = "_lblMin_35"
		Me._lblMin_35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_35.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_35.TabIndex = 173
		Me._lblMin_35.Text = "0"
		Me._lblMin_35.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_35.Visible = False
		Me._lblMax_35.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_35.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_35.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_35.ForeColor = System.Drawing.Color.White
		Me._lblMax_35.Location = New System.Drawing.Point(331, 398)
		Me._lblMax_35.Name = "_lblMax_35"
		Me._lblMax_35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_35.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_35.TabIndex = 172
		Me._lblMax_35.Text = "1000"
		Me._lblMax_35.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_35.Visible = False
		Me._tcChart_36.Aspect.View3D = False
		Me._tcChart_36.Axes.Left.Automatic = False
		Me._tcChart_36.Axes.Left.AutomaticMaximum = False
		Me._tcChart_36.Axes.Left.AutomaticMinimum = False
		Me._tcChart_36.Axes.Left.Maximum = 1000.0R
		Me._tcChart_36.Axes.Left.Minimum = 0.0R
		Me._tcChart_36.Axes.Visible = False
		Me._tcChart_36.Header.AdjustFrame = False
		Me._tcChart_36.Header.Alignment = System.Drawing.StringAlignment.Near
		Me._tcChart_36.Header.Bottom = 21
		Me._tcChart_36.Header.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._tcChart_36.Header.Brush.Gradient.Transparency = 50
		Me._tcChart_36.Header.CustomPosition = True
		Me._tcChart_36.Header.Font.Brush.Color = System.Drawing.Color.White
		Me._tcChart_36.Header.Font.Brush.Gradient.Transparency = 50
		Me._tcChart_36.Header.Font.Name = "Calibri"
		Me._tcChart_36.Header.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_36.Header.Font.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_36.Header.Font.Size = 11
		Me._tcChart_36.Header.Font.SizeFloat = 11.0!
		Me._tcChart_36.Header.Left = 0
		Me._tcChart_36.Header.Lines = New String() {"Title"}
		Me._tcChart_36.Header.Pen.Transparency = 50
		Me._tcChart_36.Header.Right = 160
		Me._tcChart_36.Header.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
		Me._tcChart_36.Header.Shadow.Brush.Gradient.Transparency = 50
		Me._tcChart_36.Header.Top = 0
		Me._tcChart_36.Legend.Visible = False
		Me._tcChart_36.Location = New System.Drawing.Point(418, 430)
		Me._tcChart_36.Name = "_tcChart_36"
		Me._tcChart_36.Panel.Bevel.Inner = Steema.TeeChart.Drawing.BevelStyles.Raised
		Me._tcChart_36.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._tcChart_36.Panel.Brush.Gradient.Visible = False
		Me._tcChart_36.Panel.MarginBottom = 0.0R
		Me._tcChart_36.Panel.MarginLeft = 0.0R
		Me._tcChart_36.Panel.MarginRight = 0.0R
		Me._tcChart_36.Panel.MarginTop = 0.0R
		Me._tcChart_36.Size = New System.Drawing.Size(52, 29)
		Me._tcChart_36.TabIndex = 177
		Me._tcChart_36.Visible = False
		Me._tcChart_36.Walls.Visible = False
		Me._lblMin_36.BackColor = System.Drawing.Color.Transparent
		Me._lblMin_36.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMin_36.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMin_36.ForeColor = System.Drawing.Color.White
		Me._lblMin_36.Location = New System.Drawing.Point(331, 450)
		Me._lblMin_36.Name = "_lblMin_36"
		Me._lblMin_36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMin_36.Size = New System.Drawing.Size(49, 13)
		Me._lblMin_36.TabIndex = 176
		Me._lblMin_36.Text = "0"
		Me._lblMin_36.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMin_36.Visible = False
		Me._lblMax_36.BackColor = System.Drawing.Color.Transparent
		Me._lblMax_36.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMax_36.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblMax_36.ForeColor = System.Drawing.Color.White
		Me._lblMax_36.Location = New System.Drawing.Point(331, 430)
		Me._lblMax_36.Name = "_lblMax_36"
		Me._lblMax_36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMax_36.Size = New System.Drawing.Size(49, 13)
		Me._lblMax_36.TabIndex = 175
		Me._lblMax_36.Text = "1000"
		Me._lblMax_36.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lblMax_36.Visible = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.Black
		Me.CancelButton = Me.butList
		Me.ClientSize = New System.Drawing.Size(1077, 550)
		Me.Controls.Add(_tcChart_36)
		Me.Controls.Add(_lblMin_36)
		Me.Controls.Add(_lblMax_36)
		Me.Controls.Add(_tcChart_35)
		Me.Controls.Add(_lblMin_35)
		Me.Controls.Add(_lblMax_35)
		Me.Controls.Add(_tcChart_34)
		Me.Controls.Add(_lblMin_34)
		Me.Controls.Add(_lblMax_34)
		Me.Controls.Add(_tcChart_33)
		Me.Controls.Add(_lblMin_33)
		Me.Controls.Add(_lblMax_33)
		Me.Controls.Add(_tcChart_32)
		Me.Controls.Add(_lblMin_32)
		Me.Controls.Add(_lblMax_32)
		Me.Controls.Add(_tcChart_31)
		Me.Controls.Add(_lblMin_31)
		Me.Controls.Add(_lblMax_31)
		Me.Controls.Add(_tcChart_30)
		Me.Controls.Add(_lblMin_30)
		Me.Controls.Add(_lblMax_30)
		Me.Controls.Add(_tcChart_29)
		Me.Controls.Add(_lblMin_29)
		Me.Controls.Add(_lblMax_29)
		Me.Controls.Add(_tcChart_28)
		Me.Controls.Add(_lblMin_28)
		Me.Controls.Add(_lblMax_28)
		Me.Controls.Add(_tcChart_27)
		Me.Controls.Add(_lblMin_27)
		Me.Controls.Add(_lblMax_27)
		Me.Controls.Add(_tcChart_26)
		Me.Controls.Add(_lblMin_26)
		Me.Controls.Add(_lblMax_26)
		Me.Controls.Add(_tcChart_25)
		Me.Controls.Add(_lblMin_25)
		Me.Controls.Add(_lblMax_25)
		Me.Controls.Add(gbStatus)
		Me.Controls.Add(tcPlot)
		Me.Controls.Add(_tcChart_24)
		Me.Controls.Add(_tcChart_23)
		Me.Controls.Add(_tcChart_22)
		Me.Controls.Add(_tcChart_21)
		Me.Controls.Add(_tcChart_20)
		Me.Controls.Add(_tcChart_19)
		Me.Controls.Add(_tcChart_18)
		Me.Controls.Add(_tcChart_17)
		Me.Controls.Add(_tcChart_16)
		Me.Controls.Add(_tcChart_15)
		Me.Controls.Add(_tcChart_14)
		Me.Controls.Add(_tcChart_13)
		Me.Controls.Add(_tcChart_12)
		Me.Controls.Add(_tcChart_11)
		Me.Controls.Add(_tcChart_10)
		Me.Controls.Add(_tcChart_9)
		Me.Controls.Add(_tcChart_8)
		Me.Controls.Add(_tcChart_7)
		Me.Controls.Add(_tcChart_6)
		Me.Controls.Add(_tcChart_5)
		Me.Controls.Add(_tcChart_4)
		Me.Controls.Add(_tcChart_3)
		Me.Controls.Add(_tcChart_2)
		Me.Controls.Add(_tcChart_1)
		Me.Controls.Add(_tcChart_0)
		Me.Controls.Add(sldZoom)
		Me.Controls.Add(butList)
		Me.Controls.Add(butPrevGraph)
		Me.Controls.Add(butNextGraph)
		Me.Controls.Add(lblGrid)
		Me.Controls.Add(_lblMin_24)
		Me.Controls.Add(_lblMax_24)
		Me.Controls.Add(_lblMin_23)
		Me.Controls.Add(_lblMax_23)
		Me.Controls.Add(_lblMin_22)
		Me.Controls.Add(_lblMax_22)
		Me.Controls.Add(_lblMin_21)
		Me.Controls.Add(_lblMax_21)
		Me.Controls.Add(_lblMin_20)
		Me.Controls.Add(_lblMax_20)
		Me.Controls.Add(_lblMax_19)
		Me.Controls.Add(_lblMin_19)
		Me.Controls.Add(_lblMax_18)
		Me.Controls.Add(_lblMin_18)
		Me.Controls.Add(_lblMax_17)
		Me.Controls.Add(_lblMin_17)
		Me.Controls.Add(_lblMax_16)
		Me.Controls.Add(_lblMin_16)
		Me.Controls.Add(_lblMax_15)
		Me.Controls.Add(_lblMin_15)
		Me.Controls.Add(_lblMax_14)
		Me.Controls.Add(_lblMin_14)
		Me.Controls.Add(_lblMax_13)
		Me.Controls.Add(_lblMin_13)
		Me.Controls.Add(_lblMax_12)
		Me.Controls.Add(_lblMin_12)
		Me.Controls.Add(_lblMax_11)
		Me.Controls.Add(_lblMin_11)
		Me.Controls.Add(_lblMax_10)
		Me.Controls.Add(_lblMin_10)
		Me.Controls.Add(_lblMax_9)
		Me.Controls.Add(_lblMin_9)
		Me.Controls.Add(_lblMax_8)
		Me.Controls.Add(_lblMin_8)
		Me.Controls.Add(_lblMax_7)
		Me.Controls.Add(_lblMin_7)
		Me.Controls.Add(_lblMax_6)
		Me.Controls.Add(_lblMin_6)
		Me.Controls.Add(_lblMax_5)
		Me.Controls.Add(_lblMin_5)
		Me.Controls.Add(_lblMax_4)
		Me.Controls.Add(_lblMin_4)
		Me.Controls.Add(_lblMax_3)
		Me.Controls.Add(_lblMin_3)
		Me.Controls.Add(_lblMax_2)
		Me.Controls.Add(_lblMin_2)
		Me.Controls.Add(_lblMax_1)
		Me.Controls.Add(_lblMin_1)
		Me.Controls.Add(lblLane)
		Me.Controls.Add(lblZoom)
		Me.Controls.Add(lblTitle)
		Me.Controls.Add(_lblMin_0)
		Me.Controls.Add(_lblMax_0)
		Me.Controls.Add(MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 41)
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "ElvoVio Ltd - Pavement Structural Evaluation"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.rmbMenu.ResumeLayout(False)
		Me.gbStatus.ResumeLayout(False)
		Me.gbStatus.PerformLayout()
		Me.sbStatusOff.ResumeLayout(False)
		Me.sbStatusOff.PerformLayout()
		Me.sbStatus.ResumeLayout(False)
		Me.sbStatus.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
