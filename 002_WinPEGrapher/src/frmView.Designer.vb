<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmView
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
	Public WithEvents rtbOutput As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.rtbOutput = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		Me.rtbOutput.AcceptsReturn = True
		Me.rtbOutput.BackColor = System.Drawing.SystemColors.Window
		Me.rtbOutput.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.rtbOutput.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rtbOutput.ForeColor = System.Drawing.SystemColors.WindowText
		Me.rtbOutput.Location = New System.Drawing.Point(4, 3)
		Me.rtbOutput.MaxLength = 0
		Me.rtbOutput.Multiline = True
		Me.rtbOutput.Name = "rtbOutput"
		Me.rtbOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.rtbOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.rtbOutput.Size = New System.Drawing.Size(575, 414)
		Me.rtbOutput.TabIndex = 1
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(584, 422)
		Me.Controls.Add(rtbOutput)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 28)
		Me.Name = "frmView"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.Text = "File: "
		Me.TopMost = True
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
