<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraphsParam
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents butClear As System.Windows.Forms.Button
    Public WithEvents butDone As System.Windows.Forms.Button
    Public WithEvents tvOptions As System.Windows.Forms.TreeView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.butClear = New System.Windows.Forms.Button()
        Me.butDone = New System.Windows.Forms.Button()
        Me.tvOptions = New System.Windows.Forms.TreeView()
        Me.SuspendLayout()
        '
        'butClear
        '
        Me.butClear.BackColor = System.Drawing.SystemColors.Control
        Me.butClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.butClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butClear.Location = New System.Drawing.Point(428, 416)
        Me.butClear.Name = "butClear"
        Me.butClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butClear.Size = New System.Drawing.Size(49, 21)
        Me.butClear.TabIndex = 1
        Me.butClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.butClear, "MELDAVEL Running Strength Graphs")
        Me.butClear.UseVisualStyleBackColor = False
        '
        'butDone
        '
        Me.butDone.BackColor = System.Drawing.SystemColors.Control
        Me.butDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.butDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butDone.Location = New System.Drawing.Point(484, 416)
        Me.butDone.Name = "butDone"
        Me.butDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butDone.Size = New System.Drawing.Size(49, 21)
        Me.butDone.TabIndex = 0
        Me.butDone.Text = "Done"
        Me.ToolTip1.SetToolTip(Me.butDone, "MELDAVEL Running Strength Graphs")
        Me.butDone.UseVisualStyleBackColor = False
        '
        'tvOptions
        '
        Me.tvOptions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvOptions.Location = New System.Drawing.Point(4, 4)
        Me.tvOptions.Name = "tvOptions"
        Me.tvOptions.Size = New System.Drawing.Size(529, 405)
        Me.tvOptions.TabIndex = 2
        '
        'frmGraphsParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(538, 442)
        Me.ControlBox = False
        Me.Controls.Add(Me.butClear)
        Me.Controls.Add(Me.butDone)
        Me.Controls.Add(Me.tvOptions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(10, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGraphsParam"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "Add Parameters"
        Me.ResumeLayout(False)

    End Sub
End Class
