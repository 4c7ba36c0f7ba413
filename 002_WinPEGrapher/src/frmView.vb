#Region "Imports"
Imports System.Windows.Forms
#End Region
Friend Class frmView
	Inherits System.Windows.Forms.Form
	
	Private Sub frmView_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' KeyPreview lets Escape reach the form while the text box has focus. A modal view ends with
		' Abort, which drops its edit; without it Mono leaves the owner disabled after Dispose. Mono
		' focuses no window after Dispose, so the window beneath takes the focus back for its keys.
		If KeyCode = System.Windows.Forms.Keys.Escape Then DialogResult = System.Windows.Forms.DialogResult.Abort : Dispose() : mdiMain.ActiveMdiChild?.Focus()
	End Sub
	
	Private Sub frmView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Width = mdiMain.Width / 2
		Me.Height = mdiMain.Height / 2
		' Half size plus a quarter offset centres it: width 1000 gives 500 at Left+250.
		Me.Left = mdiMain.Left + mdiMain.Width / 4
		Me.Top = mdiMain.Top + mdiMain.Height / 4
	End Sub
	
	Private Sub frmView_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		With rtbOutput
			.Top = 4
			.Left = 4
			.Width = Me.Width - 24
			.Height = Me.Height - 46
		End With
	End Sub
End Class
