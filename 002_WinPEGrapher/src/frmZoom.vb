' Lets the user pick a new x-axis range, either by typing in two text boxes or by dragging two
' sliders, and writes it to the shared minZ and maxZ on Zoom. The full range comes from the shared
' zoomMin and zoomMax. Each slider holds the value times 1000, so it moves in thousandths. Manual
' mode and slider mode are switched by chkMan, and each input path keeps the minimum below the
' maximum.
Option Strict Off
Option Explicit On
Friend Class frmZoom
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set by a left press on either slider and cleared on release, so mouse moves only update the
	''' text while a drag is under way.
	''' </summary>
	Public ChangeVal As Boolean

    ''' <summary>
    ''' Closing without a click on Zoom leaves minZ and maxZ as they were.
    ''' </summary>
    Private Sub butCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub
	
	Private Sub butZoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butZoom.Click
		' Val reads only the leading number, so an empty box gives 0.
		minZ = Val(txtNewXMin.Text)
		maxZ = Val(txtNewXMax.Text)
		Me.Close()
	End Sub
	
	Private Sub chkMan_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMan.CheckStateChanged
        On Error Resume Next
        ' Manual mode refills the boxes with the full range. Slider mode puts both sliders back at
        ' their ends, which also spans the full range.
        If chkMan.Checked Then
            txtNewXMin.ReadOnly = False
            txtNewXMin.Enabled = True
            txtNewXMax.ReadOnly = False
            txtNewXMax.Enabled = True
            sldMin.Enabled = False
            sldMax.Enabled = False
            txtNewXMin.Text = Trim(Str(zoomMin))
            txtNewXMax.Text = Trim(Str(zoomMax))
            txtNewXMin.Focus()
        Else
            txtNewXMin.ReadOnly = True
            txtNewXMin.Enabled = False
            txtNewXMax.ReadOnly = True
            txtNewXMax.Enabled = False
            sldMin.Value = sldMin.Minimum
            sldMax.Value = sldMax.Maximum
            sldMin.Enabled = True
            sldMax.Enabled = True
            sldMin.Focus()
        End If
        On Error GoTo 0
    End Sub

	
	Private Sub frmZoom_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		chkMan.Checked = True
		txtXMin.Text = Trim(Str(zoomMin))
		txtXMax.Text = Trim(Str(zoomMax))
		txtNewXMin.Text = Trim(Str(zoomMin))
		txtNewXMax.Text = Trim(Str(zoomMax))
		' Scaling by 1000 keeps three decimals on integer sliders; a range of 0.5 to 2.25 gives
		' limits 500 and 2250.
		sldMin.Maximum = zoomMax * 1000
		sldMin.Minimum = zoomMin * 1000
		sldMax.Maximum = zoomMax * 1000
		sldMax.Minimum = zoomMin * 1000
		sldMin.SmallChange = getInc(zoomMin, zoomMax) * 1000
		sldMax.SmallChange = getInc(zoomMin, zoomMax) * 1000
		sldMin.LargeChange = getInc(zoomMin, zoomMax) * 2000
		sldMax.LargeChange = getInc(zoomMin, zoomMax) * 2000
		sldMin.Value = sldMin.Minimum
		sldMax.Value = sldMax.Maximum
		' Centres the dialog over mdiMain.
		Me.Left = mdiMain.Left + ((mdiMain.Width - Me.Width) / 2)
		Me.Top = mdiMain.Top + ((mdiMain.Height - Me.Height) / 2)
		
		' If an earlier zoom narrowed the range, its limits are shown for editing instead of the
		' full range.
		If minZ = zoomMin And maxZ = zoomMax Then
			'nop
		Else
			chkMan.CheckState = System.Windows.Forms.CheckState.Checked
			txtNewXMin.Text = Trim(Str(minZ))
			txtNewXMax.Text = Trim(Str(maxZ))
			' A limit outside the full range is shown in red, but it is kept.
			txtNewXMin.ForeColor = System.Drawing.ColorTranslator.FromOle(If(Val(txtNewXMin.Text) < zoomMin, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red), System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)))
			txtNewXMax.ForeColor = System.Drawing.ColorTranslator.FromOle(If(Val(txtNewXMax.Text) > zoomMax, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red), System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)))
		End If
	End Sub
	
	Private Sub txtNewX_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNewXMax.KeyPress, txtNewXMin.KeyPress
		Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
		' Only digits, the decimal point and Backspace get through. Every other key is marked handled, so the
		' box never receives it.
		If IsNumeric(eventArgs.KeyChar) Then
		ElseIf eventArgs.KeyChar = "." Or KeyAscii = 8 Then 
		Else
			KeyAscii = 0
		End If
		' A key cleared to Chr(0) is also marked handled, so nothing reaches the box.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txtNewXMin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNewXMin.Leave
		txtNewXMin.ForeColor = System.Drawing.ColorTranslator.FromOle(If(Val(txtNewXMin.Text) < zoomMin, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red), System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)))
		' Keeps the minimum one slider step below the maximum; with a maximum of 5 and SmallChange
		' 100, a minimum of 6 becomes 4.9.
		If Val(txtNewXMin.Text) >= Val(txtNewXMax.Text) Then
			txtNewXMin.Text = Trim(Str(Val(txtNewXMax.Text) - sldMin.SmallChange / 1000))
		End If
	End Sub
	
	Private Sub txtNewXMax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNewXMax.Leave
		txtNewXMax.ForeColor = System.Drawing.ColorTranslator.FromOle(If(Val(txtNewXMax.Text) > zoomMax, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red), System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)))
		' Mirror of the minimum check: the maximum is pushed one slider step above the minimum.
		If Val(txtNewXMax.Text) <= Val(txtNewXMin.Text) Then
			txtNewXMax.Text = Trim(Str(Val(txtNewXMin.Text) + sldMax.SmallChange / 1000))
		End If
	End Sub
	
	Private Sub sldMin_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMin.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Left Then
			ChangeVal = True
		End If
	End Sub
	
	Private Sub sldMin_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMin.MouseMove
		If ChangeVal Then
			' Stops the thumb at one step below the other slider; with sldMax at 3000 and a step
			' of 100, sldMin is set to 2900.
			If sldMin.Value >= sldMax.Value Then
				sldMin.Value = sldMax.Value - sldMin.SmallChange
			End If
			' Shows the slider value in real units, rounded to three decimals; 2900 shows as 2.9.
			txtNewXMin.Text = Trim(Str(Math.Round(sldMin.Value / 1000, 3)))
		End If
	End Sub
	
	Private Sub sldMin_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMin.MouseUp
		If e.Button = System.Windows.Forms.MouseButtons.Left Then
			ChangeVal = False
		End If
		' The clamp and the text update also run on release, so the box matches the final thumb
		' position.
		If sldMin.Value >= sldMax.Value Then
			sldMin.Value = sldMax.Value - sldMin.SmallChange
		End If
		txtNewXMin.Text = Trim(Str(Math.Round(sldMin.Value / 1000, 3)))
	End Sub
	
	Private Sub sldMax_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMax.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Left Then
			ChangeVal = True
		End If
	End Sub
	
	Private Sub sldMax_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMax.MouseMove
		' A move with no button held clears ChangeVal, and the box is updated on every move, even
		' while only hovering.
		If e.Button = System.Windows.Forms.MouseButtons.None Then
			ChangeVal = False
		End If
		If sldMax.Value <= sldMin.Value Then
			sldMax.Value = sldMin.Value + sldMax.SmallChange
		End If
		txtNewXMax.Text = Trim(Str(Math.Round(sldMax.Value / 1000, 3)))
	End Sub
	
	Private Sub sldMax_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldMax.MouseUp
		' Updates only when a drag was started with the left button on either slider.
		If ChangeVal Then
			If sldMax.Value <= sldMin.Value Then
				sldMax.Value = sldMin.Value + sldMax.SmallChange
			End If
			txtNewXMax.Text = Trim(Str(Math.Round(sldMax.Value / 1000, 3)))
		End If
	End Sub
End Class
