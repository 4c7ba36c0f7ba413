<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFunction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbFunction = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPowerA = New System.Windows.Forms.TextBox()
        Me.txtPowerB = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPowerC = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.butOK = New System.Windows.Forms.Button()
        Me.lblFunction = New System.Windows.Forms.Label()
        Me.cbVarsX = New System.Windows.Forms.ComboBox()
        Me.cbVarsY = New System.Windows.Forms.ComboBox()
        Me.cbVarsZ = New System.Windows.Forms.ComboBox()
        Me.butFilterX = New System.Windows.Forms.Button()
        Me.butFilterY = New System.Windows.Forms.Button()
        Me.butFilterZ = New System.Windows.Forms.Button()
        Me.txtFactorA = New System.Windows.Forms.TextBox()
        Me.txtFactorB = New System.Windows.Forms.TextBox()
        Me.txtFactorC = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select Function:"
        '
        'cbFunction
        '
        Me.cbFunction.FormattingEnabled = True
        Me.cbFunction.Items.AddRange(New Object() {"a1 * x ^ a2", "a1 * x ^ a2 * b1* y ^ b2", "a1 * x ^ a2 * b1* y ^ b2 * c1* z ^ c2"})
        Me.cbFunction.Location = New System.Drawing.Point(102, 6)
        Me.cbFunction.Name = "cbFunction"
        Me.cbFunction.Size = New System.Drawing.Size(285, 21)
        Me.cbFunction.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "x:"
        '
        'txtPowerA
        '
        Me.txtPowerA.Location = New System.Drawing.Point(635, 33)
        Me.txtPowerA.Name = "txtPowerA"
        Me.txtPowerA.Size = New System.Drawing.Size(40, 20)
        Me.txtPowerA.TabIndex = 5
        Me.txtPowerA.Text = "1"
        '
        'txtPowerB
        '
        Me.txtPowerB.Location = New System.Drawing.Point(635, 61)
        Me.txtPowerB.Name = "txtPowerB"
        Me.txtPowerB.Size = New System.Drawing.Size(40, 20)
        Me.txtPowerB.TabIndex = 9
        Me.txtPowerB.Text = "1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "y:"
        '
        'txtPowerC
        '
        Me.txtPowerC.Enabled = False
        Me.txtPowerC.Location = New System.Drawing.Point(635, 87)
        Me.txtPowerC.Name = "txtPowerC"
        Me.txtPowerC.Size = New System.Drawing.Size(40, 20)
        Me.txtPowerC.TabIndex = 13
        Me.txtPowerC.Text = "1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "z:"
        '
        'butOK
        '
        Me.butOK.Enabled = False
        Me.butOK.Location = New System.Drawing.Point(622, 116)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(53, 23)
        Me.butOK.TabIndex = 14
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'lblFunction
        '
        Me.lblFunction.AutoSize = True
        Me.lblFunction.Location = New System.Drawing.Point(16, 122)
        Me.lblFunction.Name = "lblFunction"
        Me.lblFunction.Size = New System.Drawing.Size(41, 13)
        Me.lblFunction.TabIndex = 15
        Me.lblFunction.Text = "f(x,y) = "
        '
        'cbVarsX
        '
        Me.cbVarsX.FormattingEnabled = True
        Me.cbVarsX.Location = New System.Drawing.Point(37, 33)
        Me.cbVarsX.Name = "cbVarsX"
        Me.cbVarsX.Size = New System.Drawing.Size(523, 21)
        Me.cbVarsX.TabIndex = 16
        '
        'cbVarsY
        '
        Me.cbVarsY.FormattingEnabled = True
        Me.cbVarsY.Location = New System.Drawing.Point(37, 60)
        Me.cbVarsY.Name = "cbVarsY"
        Me.cbVarsY.Size = New System.Drawing.Size(523, 21)
        Me.cbVarsY.TabIndex = 17
        '
        'cbVarsZ
        '
        Me.cbVarsZ.FormattingEnabled = True
        Me.cbVarsZ.Location = New System.Drawing.Point(37, 87)
        Me.cbVarsZ.Name = "cbVarsZ"
        Me.cbVarsZ.Size = New System.Drawing.Size(523, 21)
        Me.cbVarsZ.TabIndex = 18
        '
        'butFilterX
        '
        Me.butFilterX.BackColor = System.Drawing.SystemColors.Control
        Me.butFilterX.Cursor = System.Windows.Forms.Cursors.Default
        Me.butFilterX.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butFilterX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butFilterX.Location = New System.Drawing.Point(566, 33)
        Me.butFilterX.Name = "butFilterX"
        Me.butFilterX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butFilterX.Size = New System.Drawing.Size(17, 21)
        Me.butFilterX.TabIndex = 241
        Me.butFilterX.Tag = "Filters variable list"
        Me.butFilterX.Text = "~"
        Me.butFilterX.UseVisualStyleBackColor = False
        '
        'butFilterY
        '
        Me.butFilterY.BackColor = System.Drawing.SystemColors.Control
        Me.butFilterY.Cursor = System.Windows.Forms.Cursors.Default
        Me.butFilterY.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butFilterY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butFilterY.Location = New System.Drawing.Point(566, 61)
        Me.butFilterY.Name = "butFilterY"
        Me.butFilterY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butFilterY.Size = New System.Drawing.Size(17, 21)
        Me.butFilterY.TabIndex = 242
        Me.butFilterY.Tag = "Filters variable list"
        Me.butFilterY.Text = "~"
        Me.butFilterY.UseVisualStyleBackColor = False
        '
        'butFilterZ
        '
        Me.butFilterZ.BackColor = System.Drawing.SystemColors.Control
        Me.butFilterZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.butFilterZ.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.butFilterZ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butFilterZ.Location = New System.Drawing.Point(566, 88)
        Me.butFilterZ.Name = "butFilterZ"
        Me.butFilterZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butFilterZ.Size = New System.Drawing.Size(17, 21)
        Me.butFilterZ.TabIndex = 243
        Me.butFilterZ.Tag = "Filters variable list"
        Me.butFilterZ.Text = "~"
        Me.butFilterZ.UseVisualStyleBackColor = False
        '
        'txtFactorA
        '
        Me.txtFactorA.Location = New System.Drawing.Point(589, 33)
        Me.txtFactorA.Name = "txtFactorA"
        Me.txtFactorA.Size = New System.Drawing.Size(40, 20)
        Me.txtFactorA.TabIndex = 244
        Me.txtFactorA.Text = "1"
        '
        'txtFactorB
        '
        Me.txtFactorB.Location = New System.Drawing.Point(589, 61)
        Me.txtFactorB.Name = "txtFactorB"
        Me.txtFactorB.Size = New System.Drawing.Size(40, 20)
        Me.txtFactorB.TabIndex = 245
        Me.txtFactorB.Text = "1"
        '
        'txtFactorC
        '
        Me.txtFactorC.Location = New System.Drawing.Point(589, 87)
        Me.txtFactorC.Name = "txtFactorC"
        Me.txtFactorC.Size = New System.Drawing.Size(40, 20)
        Me.txtFactorC.TabIndex = 246
        Me.txtFactorC.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(586, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 247
        Me.Label3.Text = "Factor:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(632, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 248
        Me.Label4.Text = "Power:"
        '
        'frmFunction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 151)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFactorC)
        Me.Controls.Add(Me.txtFactorB)
        Me.Controls.Add(Me.txtFactorA)
        Me.Controls.Add(Me.butFilterZ)
        Me.Controls.Add(Me.butFilterY)
        Me.Controls.Add(Me.butFilterX)
        Me.Controls.Add(Me.cbVarsZ)
        Me.Controls.Add(Me.cbVarsY)
        Me.Controls.Add(Me.cbVarsX)
        Me.Controls.Add(Me.lblFunction)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.txtPowerC)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPowerB)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPowerA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbFunction)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmFunction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmFunction"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbFunction As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPowerA As System.Windows.Forms.TextBox
    Friend WithEvents txtPowerB As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPowerC As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents lblFunction As System.Windows.Forms.Label
    Friend WithEvents cbVarsX As System.Windows.Forms.ComboBox
    Friend WithEvents cbVarsY As System.Windows.Forms.ComboBox
    Friend WithEvents cbVarsZ As System.Windows.Forms.ComboBox
    Public WithEvents butFilterX As System.Windows.Forms.Button
    Public WithEvents butFilterY As System.Windows.Forms.Button
    Public WithEvents butFilterZ As System.Windows.Forms.Button
    Friend WithEvents txtFactorA As System.Windows.Forms.TextBox
    Friend WithEvents txtFactorB As System.Windows.Forms.TextBox
    Friend WithEvents txtFactorC As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
