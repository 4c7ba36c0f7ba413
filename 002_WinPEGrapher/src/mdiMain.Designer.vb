<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiMain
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(mdiMain))
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.cdMainOpen = New OpenFileDialog
        Me.cdMainSave = New SaveFileDialog
        Me.cdMainFont = New FontDialog
        Me.cdMainColor = New ColorDialog
        Me.cdMainPrint = New PrintDialog
        Me.imageList = New ImageList(Me.components)
        Me.cdMain = New SaveFileDialog
        Me.SuspendLayout()
        '
        'cdMainFont
        '
        Me.cdMainFont.Color = System.Drawing.SystemColors.ControlText
        '
        'imageList
        '
        Me.imageList.ImageStream = CType(resources.GetObject("imageList.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.imageList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer),CType(CType(192,Byte),Integer),CType(CType(192,Byte),Integer))
        Me.imageList.Images.SetKeyName(0,"Status0")
        Me.imageList.Images.SetKeyName(1,"Status1")
        Me.imageList.Images.SetKeyName(2,"Status2")
        '
        'mdiMain
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "mdiMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "ElvoVio Ltd - Pavement Structural Evaluation"
        Me.ResumeLayout(false)

End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public cdMainOpen As System.Windows.Forms.OpenFileDialog
	Public cdMainSave As System.Windows.Forms.SaveFileDialog
	Public cdMainFont As System.Windows.Forms.FontDialog
	Public cdMainColor As System.Windows.Forms.ColorDialog
	Public cdMainPrint As System.Windows.Forms.PrintDialog
	Public WithEvents imageList As System.Windows.Forms.ImageList
	Friend WithEvents cdMain As System.Windows.Forms.SaveFileDialog
#End Region 
End Class
