Option Strict On
Option Explicit On

Namespace My
    ' The start: the My application framework runs mdiMain as the main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WinPEGrapher.mdiMain
        End Sub
    End Class
End Namespace
