<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmZoom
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
    Public WithEvents butCancel As System.Windows.Forms.Button
    Public WithEvents butZoom As System.Windows.Forms.Button
    Public WithEvents chkMan As System.Windows.Forms.CheckBox
    Public WithEvents txtNewXMax As System.Windows.Forms.TextBox
    Public WithEvents txtNewXMin As System.Windows.Forms.TextBox
    Public WithEvents txtXMax As System.Windows.Forms.TextBox
    Public WithEvents txtXMin As System.Windows.Forms.TextBox
    Public WithEvents sldMax As System.Windows.Forms.TrackBar
    Public WithEvents sldMin As System.Windows.Forms.TrackBar
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
      Me.butCancel = New System.Windows.Forms.Button
      Me.butZoom = New System.Windows.Forms.Button
      Me.chkMan = New System.Windows.Forms.CheckBox
      Me.txtNewXMax = New System.Windows.Forms.TextBox
      Me.txtNewXMin = New System.Windows.Forms.TextBox
      Me.txtXMax = New System.Windows.Forms.TextBox
      Me.txtXMin = New System.Windows.Forms.TextBox
      Me.sldMax = New System.Windows.Forms.TrackBar
      Me.sldMin = New System.Windows.Forms.TrackBar
      Me.Label4 = New System.Windows.Forms.Label
      Me.Label3 = New System.Windows.Forms.Label
      Me.Label2 = New System.Windows.Forms.Label
      Me.Label1 = New System.Windows.Forms.Label
      CType(Me.sldMax, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.sldMin, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'butCancel
      '
      Me.butCancel.BackColor = System.Drawing.SystemColors.Control
      Me.butCancel.Cursor = System.Windows.Forms.Cursors.Default
      Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.butCancel.ForeColor = System.Drawing.SystemColors.ControlText
      Me.butCancel.Location = New System.Drawing.Point(140, 160)
      Me.butCancel.Name = "butCancel"
      Me.butCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.butCancel.Size = New System.Drawing.Size(117, 25)
      Me.butCancel.TabIndex = 11
      Me.butCancel.Text = "Cancel"
      Me.butCancel.UseVisualStyleBackColor = False
      '
      'butZoom
      '
      Me.butZoom.BackColor = System.Drawing.SystemColors.Control
      Me.butZoom.Cursor = System.Windows.Forms.Cursors.Default
      Me.butZoom.ForeColor = System.Drawing.SystemColors.ControlText
      Me.butZoom.Location = New System.Drawing.Point(8, 160)
      Me.butZoom.Name = "butZoom"
      Me.butZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.butZoom.Size = New System.Drawing.Size(117, 25)
      Me.butZoom.TabIndex = 10
      Me.butZoom.Text = "Zoom"
      Me.butZoom.UseVisualStyleBackColor = False
      '
      'chkMan
      '
      Me.chkMan.BackColor = System.Drawing.SystemColors.Control
      Me.chkMan.Cursor = System.Windows.Forms.Cursors.Default
      Me.chkMan.ForeColor = System.Drawing.SystemColors.ControlText
      Me.chkMan.Location = New System.Drawing.Point(8, 136)
      Me.chkMan.Name = "chkMan"
      Me.chkMan.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.chkMan.Size = New System.Drawing.Size(141, 18)
      Me.chkMan.TabIndex = 9
      Me.chkMan.Text = "Choose Manual Values"
      Me.chkMan.UseVisualStyleBackColor = False
      '
      'txtNewXMax
      '
      Me.txtNewXMax.AcceptsReturn = True
      Me.txtNewXMax.BackColor = System.Drawing.SystemColors.Window
      Me.txtNewXMax.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.txtNewXMax.ForeColor = System.Drawing.SystemColors.WindowText
      Me.txtNewXMax.Location = New System.Drawing.Point(140, 108)
      Me.txtNewXMax.MaxLength = 0
      Me.txtNewXMax.Name = "txtNewXMax"
      Me.txtNewXMax.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.txtNewXMax.Size = New System.Drawing.Size(117, 21)
      Me.txtNewXMax.TabIndex = 8
      '
      'txtNewXMin
      '
      Me.txtNewXMin.AcceptsReturn = True
      Me.txtNewXMin.BackColor = System.Drawing.SystemColors.Window
      Me.txtNewXMin.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.txtNewXMin.ForeColor = System.Drawing.SystemColors.WindowText
      Me.txtNewXMin.Location = New System.Drawing.Point(8, 108)
      Me.txtNewXMin.MaxLength = 0
      Me.txtNewXMin.Name = "txtNewXMin"
      Me.txtNewXMin.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.txtNewXMin.Size = New System.Drawing.Size(117, 21)
      Me.txtNewXMin.TabIndex = 7
      '
      'txtXMax
      '
      Me.txtXMax.AcceptsReturn = True
      Me.txtXMax.BackColor = System.Drawing.SystemColors.Window
      Me.txtXMax.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.txtXMax.Enabled = False
      Me.txtXMax.ForeColor = System.Drawing.SystemColors.WindowText
      Me.txtXMax.Location = New System.Drawing.Point(140, 32)
      Me.txtXMax.MaxLength = 0
      Me.txtXMax.Name = "txtXMax"
      Me.txtXMax.ReadOnly = True
      Me.txtXMax.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.txtXMax.Size = New System.Drawing.Size(117, 21)
      Me.txtXMax.TabIndex = 3
      '
      'txtXMin
      '
      Me.txtXMin.AcceptsReturn = True
      Me.txtXMin.BackColor = System.Drawing.SystemColors.Window
      Me.txtXMin.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.txtXMin.Enabled = False
      Me.txtXMin.ForeColor = System.Drawing.SystemColors.WindowText
      Me.txtXMin.Location = New System.Drawing.Point(8, 32)
      Me.txtXMin.MaxLength = 0
      Me.txtXMin.Name = "txtXMin"
      Me.txtXMin.ReadOnly = True
      Me.txtXMin.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.txtXMin.Size = New System.Drawing.Size(117, 21)
      Me.txtXMin.TabIndex = 1
      '
      'sldMax
      '
      Me.sldMax.Location = New System.Drawing.Point(140, 64)
      Me.sldMax.Name = "sldMax"
      Me.sldMax.Size = New System.Drawing.Size(117, 45)
      Me.sldMax.TabIndex = 4
      '
      'sldMin
      '
      Me.sldMin.Location = New System.Drawing.Point(8, 64)
      Me.sldMin.Name = "sldMin"
      Me.sldMin.Size = New System.Drawing.Size(117, 45)
      Me.sldMin.TabIndex = 12
      '
      'Label4
      '
      Me.Label4.BackColor = System.Drawing.SystemColors.Control
      Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Label4.Location = New System.Drawing.Point(140, 88)
      Me.Label4.Name = "Label4"
      Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.Label4.Size = New System.Drawing.Size(117, 17)
      Me.Label4.TabIndex = 6
      Me.Label4.Text = "New X Maximum:"
      Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'Label3
      '
      Me.Label3.BackColor = System.Drawing.SystemColors.Control
      Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Label3.Location = New System.Drawing.Point(8, 88)
      Me.Label3.Name = "Label3"
      Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.Label3.Size = New System.Drawing.Size(117, 17)
      Me.Label3.TabIndex = 5
      Me.Label3.Text = "New X Minimum:"
      Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'Label2
      '
      Me.Label2.BackColor = System.Drawing.SystemColors.Control
      Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Label2.Location = New System.Drawing.Point(140, 12)
      Me.Label2.Name = "Label2"
      Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.Label2.Size = New System.Drawing.Size(117, 17)
      Me.Label2.TabIndex = 2
      Me.Label2.Text = "Current X Maximum:"
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'Label1
      '
      Me.Label1.BackColor = System.Drawing.SystemColors.Control
      Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Label1.Location = New System.Drawing.Point(8, 12)
      Me.Label1.Name = "Label1"
      Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.Label1.Size = New System.Drawing.Size(117, 17)
      Me.Label1.TabIndex = 0
      Me.Label1.Text = "Current X Minimum:"
      Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'frmZoom
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.SystemColors.Control
      Me.CancelButton = Me.butCancel
      Me.ClientSize = New System.Drawing.Size(265, 194)
      Me.ControlBox = False
      Me.Controls.Add(Me.butCancel)
      Me.Controls.Add(Me.butZoom)
      Me.Controls.Add(Me.chkMan)
      Me.Controls.Add(Me.txtNewXMax)
      Me.Controls.Add(Me.txtNewXMin)
      Me.Controls.Add(Me.txtXMax)
      Me.Controls.Add(Me.txtXMin)
      Me.Controls.Add(Me.sldMax)
      Me.Controls.Add(Me.sldMin)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.Label1)
      Me.Cursor = System.Windows.Forms.Cursors.Default
      Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Location = New System.Drawing.Point(4, 28)
      Me.Name = "frmZoom"
      Me.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "Select Zoom Options"
      CType(Me.sldMax, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.sldMin, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub
#End Region 
End Class
