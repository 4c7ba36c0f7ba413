<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoading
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
	Public WithEvents butOK As System.Windows.Forms.Button
    Public WithEvents pbLoad As System.Windows.Forms.ProgressBar
	Public WithEvents lbOutput As System.Windows.Forms.ListBox
	Public WithEvents butAbort As System.Windows.Forms.Button
	Public WithEvents pbTotal As System.Windows.Forms.ProgressBar
	Public WithEvents lblCurrProg As System.Windows.Forms.Label
	Public WithEvents lblCurrFile As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.butAbort = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.pbLoad = New System.Windows.Forms.ProgressBar()
        Me.lbOutput = New System.Windows.Forms.ListBox()
        Me.pbTotal = New System.Windows.Forms.ProgressBar()
        Me.lblCurrProg = New System.Windows.Forms.Label()
        Me.lblCurrFile = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'butAbort
        '
        Me.butAbort.BackColor = System.Drawing.SystemColors.Control
        Me.butAbort.Cursor = System.Windows.Forms.Cursors.Default
        Me.butAbort.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butAbort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butAbort.Location = New System.Drawing.Point(464, 8)
        Me.butAbort.Name = "butAbort"
        Me.butAbort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butAbort.Size = New System.Drawing.Size(13, 13)
        Me.butAbort.TabIndex = 3
        Me.butAbort.Text = "¤"
        Me.ToolTip1.SetToolTip(Me.butAbort, "Abort")
        Me.butAbort.UseVisualStyleBackColor = False
        '
        'butOK
        '
        Me.butOK.BackColor = System.Drawing.SystemColors.Control
        Me.butOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.butOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butOK.Location = New System.Drawing.Point(412, 248)
        Me.butOK.Name = "butOK"
        Me.butOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butOK.Size = New System.Drawing.Size(65, 29)
        Me.butOK.TabIndex = 6
        Me.butOK.Text = "Continue"
        Me.butOK.UseVisualStyleBackColor = False
        '
        'pbLoad
        '
        Me.pbLoad.Location = New System.Drawing.Point(8, 28)
        Me.pbLoad.Name = "pbLoad"
        Me.pbLoad.Size = New System.Drawing.Size(469, 9)
        Me.pbLoad.TabIndex = 5
        '
        'lbOutput
        '
        Me.lbOutput.BackColor = System.Drawing.SystemColors.Window
        Me.lbOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbOutput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbOutput.Location = New System.Drawing.Point(4, 56)
        Me.lbOutput.Name = "lbOutput"
        Me.lbOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbOutput.Size = New System.Drawing.Size(473, 186)
        Me.lbOutput.TabIndex = 4
        '
        'pbTotal
        '
        Me.pbTotal.Location = New System.Drawing.Point(8, 36)
        Me.pbTotal.Name = "pbTotal"
        Me.pbTotal.Size = New System.Drawing.Size(469, 9)
        Me.pbTotal.TabIndex = 7
        '
        'lblCurrProg
        '
        Me.lblCurrProg.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrProg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurrProg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrProg.ForeColor = System.Drawing.Color.Red
        Me.lblCurrProg.Location = New System.Drawing.Point(396, 8)
        Me.lblCurrProg.Name = "lblCurrProg"
        Me.lblCurrProg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurrProg.Size = New System.Drawing.Size(65, 13)
        Me.lblCurrProg.TabIndex = 2
        Me.lblCurrProg.Text = "1/1"
        Me.lblCurrProg.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCurrFile
        '
        Me.lblCurrFile.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurrFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrFile.Location = New System.Drawing.Point(72, 8)
        Me.lblCurrFile.Name = "lblCurrFile"
        Me.lblCurrFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurrFile.Size = New System.Drawing.Size(321, 13)
        Me.lblCurrFile.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current File:"
        '
        'frmLoading
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(482, 283)
        Me.ControlBox = False
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.pbLoad)
        Me.Controls.Add(Me.lbOutput)
        Me.Controls.Add(Me.butAbort)
        Me.Controls.Add(Me.pbTotal)
        Me.Controls.Add(Me.lblCurrProg)
        Me.Controls.Add(Me.lblCurrFile)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 27)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoading"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Please Wait - Loading..."
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
