<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSchedule
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    Public WithEvents butRemove As System.Windows.Forms.Button
    Public WithEvents butBrowse As System.Windows.Forms.Button
    Public WithEvents butQuit As System.Windows.Forms.Button
    Public WithEvents listSched As System.Windows.Forms.TreeView
    Public WithEvents butRefresh As System.Windows.Forms.Button
    Public WithEvents butSelect As System.Windows.Forms.Button
    Public WithEvents menCreate As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents menOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menRefresh As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenOptDef As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menShow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCreate_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mendTIMS_Std As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mendTIMS_TL As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _menCreate_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menQuit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menOpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menHistory As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menUpdate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menHelpMain As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchedule))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.butClear = New System.Windows.Forms.Button()
        Me.butRemove = New System.Windows.Forms.Button()
        Me.butBrowse = New System.Windows.Forms.Button()
        Me.butQuit = New System.Windows.Forms.Button()
        Me.listSched = New System.Windows.Forms.TreeView()
        Me.butRefresh = New System.Windows.Forms.Button()
        Me.butSelect = New System.Windows.Forms.Button()
        Me.menCreate = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me._menCreate_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menCreate_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mendTIMS_Std = New System.Windows.Forms.ToolStripMenuItem()
        Me.mendTIMS_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.menOpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.menOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenOptDef = New System.Windows.Forms.ToolStripMenuItem()
        Me.menShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.menQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.menHelpMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.menHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.menAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.gbAbout = New System.Windows.Forms.GroupBox()
        Me.lblBuild = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.imgTitle = New System.Windows.Forms.PictureBox()
        Me.lblProgress = New System.Windows.Forms.Label()
        CType(Me.menCreate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.gbAbout.SuspendLayout()
        CType(Me.imgTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 1000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'butClear
        '
        Me.butClear.BackColor = System.Drawing.SystemColors.Control
        Me.butClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.butClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butClear.Location = New System.Drawing.Point(591, 91)
        Me.butClear.Name = "butClear"
        Me.butClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butClear.Size = New System.Drawing.Size(117, 29)
        Me.butClear.TabIndex = 7
        Me.butClear.Text = "Clear List"
        Me.butClear.UseVisualStyleBackColor = False
        '
        'butRemove
        '
        Me.butRemove.BackColor = System.Drawing.SystemColors.Control
        Me.butRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.butRemove.Enabled = False
        Me.butRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butRemove.Location = New System.Drawing.Point(591, 59)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butRemove.Size = New System.Drawing.Size(117, 29)
        Me.butRemove.TabIndex = 6
        Me.butRemove.Text = "Remove Selected"
        Me.butRemove.UseVisualStyleBackColor = False
        '
        'butBrowse
        '
        Me.butBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.butBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.butBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butBrowse.Location = New System.Drawing.Point(591, 27)
        Me.butBrowse.Name = "butBrowse"
        Me.butBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butBrowse.Size = New System.Drawing.Size(117, 29)
        Me.butBrowse.TabIndex = 4
        Me.butBrowse.Text = "Add Files"
        Me.butBrowse.UseVisualStyleBackColor = False
        '
        'butQuit
        '
        Me.butQuit.BackColor = System.Drawing.SystemColors.Control
        Me.butQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.butQuit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butQuit.Location = New System.Drawing.Point(591, 187)
        Me.butQuit.Name = "butQuit"
        Me.butQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butQuit.Size = New System.Drawing.Size(117, 29)
        Me.butQuit.TabIndex = 3
        Me.butQuit.Text = "Quit"
        Me.butQuit.UseVisualStyleBackColor = False
        '
        'listSched
        '
        Me.listSched.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.listSched.CheckBoxes = True
        Me.listSched.Indent = 42
        Me.listSched.Location = New System.Drawing.Point(4, 27)
        Me.listSched.Name = "listSched"
        Me.listSched.Size = New System.Drawing.Size(581, 29)
        Me.listSched.TabIndex = 2
        '
        'butRefresh
        '
        Me.butRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.butRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.butRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butRefresh.Location = New System.Drawing.Point(591, 123)
        Me.butRefresh.Name = "butRefresh"
        Me.butRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butRefresh.Size = New System.Drawing.Size(117, 29)
        Me.butRefresh.TabIndex = 1
        Me.butRefresh.Text = "Refresh Road Names"
        Me.butRefresh.UseVisualStyleBackColor = False
        '
        'butSelect
        '
        Me.butSelect.BackColor = System.Drawing.SystemColors.Control
        Me.butSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.butSelect.Enabled = False
        Me.butSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butSelect.Location = New System.Drawing.Point(591, 155)
        Me.butSelect.Name = "butSelect"
        Me.butSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butSelect.Size = New System.Drawing.Size(117, 29)
        Me.butSelect.TabIndex = 0
        Me.butSelect.Text = "Open Selected"
        Me.butSelect.UseVisualStyleBackColor = False
        '
        '_menCreate_0
        '
        Me._menCreate_0.Enabled = False
        Me.menCreate.SetIndex(Me._menCreate_0, CType(0, Short))
        Me._menCreate_0.Name = "_menCreate_0"
        Me._menCreate_0.Size = New System.Drawing.Size(183, 22)
        Me._menCreate_0.Text = "Create &RAMM Files"
        '
        '_menCreate_1
        '
        Me._menCreate_1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mendTIMS_Std, Me.mendTIMS_TL})
        Me._menCreate_1.Enabled = False
        Me.menCreate.SetIndex(Me._menCreate_1, CType(1, Short))
        Me._menCreate_1.Name = "_menCreate_1"
        Me._menCreate_1.Size = New System.Drawing.Size(183, 22)
        Me._menCreate_1.Text = "Create d&TIMS Files"
        '
        'mendTIMS_Std
        '
        Me.mendTIMS_Std.Enabled = False
        Me.mendTIMS_Std.Name = "mendTIMS_Std"
        Me.mendTIMS_Std.Size = New System.Drawing.Size(185, 22)
        Me.mendTIMS_Std.Text = "Standard"
        '
        'mendTIMS_TL
        '
        Me.mendTIMS_TL.Enabled = False
        Me.mendTIMS_TL.Name = "mendTIMS_TL"
        Me.mendTIMS_TL.Size = New System.Drawing.Size(185, 22)
        Me.mendTIMS_TL.Text = "By Treatment Length"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menOpt, Me.menHistory, Me.menHelpMain})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(714, 24)
        Me.MainMenu1.TabIndex = 8
        '
        'menOpt
        '
        Me.menOpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menOpen, Me.menRefresh, Me.MenOptDef, Me.menShow, Me._menCreate_0, Me._menCreate_1, Me.menQuit})
        Me.menOpt.Name = "menOpt"
        Me.menOpt.Size = New System.Drawing.Size(37, 20)
        Me.menOpt.Text = "&File"
        '
        'menOpen
        '
        Me.menOpen.Name = "menOpen"
        Me.menOpen.Size = New System.Drawing.Size(183, 22)
        Me.menOpen.Text = "&Open"
        '
        'menRefresh
        '
        Me.menRefresh.Name = "menRefresh"
        Me.menRefresh.Size = New System.Drawing.Size(183, 22)
        Me.menRefresh.Text = "&Refresh Road Names"
        '
        'MenOptDef
        '
        Me.MenOptDef.Name = "MenOptDef"
        Me.MenOptDef.Size = New System.Drawing.Size(183, 22)
        Me.MenOptDef.Text = "&Defaults"
        '
        'menShow
        '
        Me.menShow.Enabled = False
        Me.menShow.Name = "menShow"
        Me.menShow.Size = New System.Drawing.Size(183, 22)
        Me.menShow.Text = "Show &Map"
        Me.menShow.Visible = False
        '
        'menQuit
        '
        Me.menQuit.Name = "menQuit"
        Me.menQuit.Size = New System.Drawing.Size(183, 22)
        Me.menQuit.Text = "&Quit"
        '
        'menHistory
        '
        Me.menHistory.Enabled = False
        Me.menHistory.Name = "menHistory"
        Me.menHistory.Size = New System.Drawing.Size(57, 20)
        Me.menHistory.Text = "H&istory"
        '
        'menHelpMain
        '
        Me.menHelpMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menHelp, Me.menUpdate, Me.menAbout})
        Me.menHelpMain.Name = "menHelpMain"
        Me.menHelpMain.Size = New System.Drawing.Size(44, 20)
        Me.menHelpMain.Text = "&Help"
        '
        'menHelp
        '
        Me.menHelp.Enabled = False
        Me.menHelp.Name = "menHelp"
        Me.menHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.menHelp.Size = New System.Drawing.Size(167, 22)
        Me.menHelp.Text = "&Program Help"
        '
        'menUpdate
        '
        Me.menUpdate.Enabled = False
        Me.menUpdate.Name = "menUpdate"
        Me.menUpdate.Size = New System.Drawing.Size(167, 22)
        Me.menUpdate.Text = "&Check for Update"
        '
        'menAbout
        '
        Me.menAbout.Enabled = False
        Me.menAbout.Name = "menAbout"
        Me.menAbout.Size = New System.Drawing.Size(167, 22)
        Me.menAbout.Text = "&About"
        '
        'gbAbout
        '
        Me.gbAbout.Controls.Add(Me.lblBuild)
        Me.gbAbout.Controls.Add(Me.lblTitle)
        Me.gbAbout.Controls.Add(Me.imgTitle)
        Me.gbAbout.Location = New System.Drawing.Point(4, 83)
        Me.gbAbout.Name = "gbAbout"
        Me.gbAbout.Size = New System.Drawing.Size(530, 479)
        Me.gbAbout.TabIndex = 12
        Me.gbAbout.TabStop = False
        '
        'lblBuild
        '
        Me.lblBuild.BackColor = System.Drawing.Color.Transparent
        Me.lblBuild.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBuild.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuild.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.lblBuild.Location = New System.Drawing.Point(8, 449)
        Me.lblBuild.Name = "lblBuild"
        Me.lblBuild.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBuild.Size = New System.Drawing.Size(513, 17)
        Me.lblBuild.TabIndex = 13
        Me.lblBuild.Text = "Build Number: "
        Me.lblBuild.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTitle.Location = New System.Drawing.Point(8, 21)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(513, 41)
        Me.lblTitle.TabIndex = 12
        Me.lblTitle.Text = "Pavement Structural Evaluation"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgTitle
        '
        Me.imgTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgTitle.Image = CType(resources.GetObject("imgTitle.Image"), System.Drawing.Image)
        Me.imgTitle.Location = New System.Drawing.Point(8, 61)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(512, 384)
        Me.imgTitle.TabIndex = 14
        Me.imgTitle.TabStop = False
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(9, 35)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(93, 13)
        Me.lblProgress.TabIndex = 13
        Me.lblProgress.Text = "Current Progress:"
        '
        'frmSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(714, 571)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.gbAbout)
        Me.Controls.Add(Me.listSched)
        Me.Controls.Add(Me.butClear)
        Me.Controls.Add(Me.butRemove)
        Me.Controls.Add(Me.butBrowse)
        Me.Controls.Add(Me.butQuit)
        Me.Controls.Add(Me.butRefresh)
        Me.Controls.Add(Me.butSelect)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(188, 237)
        Me.Name = "frmSchedule"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Schedule of Projects"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.menCreate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.gbAbout.ResumeLayout(False)
        CType(Me.imgTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents gbAbout As System.Windows.Forms.GroupBox
    Public WithEvents lblBuild As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents imgTitle As System.Windows.Forms.PictureBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
End Class
