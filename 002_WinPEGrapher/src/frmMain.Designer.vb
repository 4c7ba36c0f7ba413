Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        MdiParent = My.Forms.mdiMain
        My.Forms.mdiMain.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents sldZoom As System.Windows.Forms.HScrollBar
    Public WithEvents butList As System.Windows.Forms.Button
    Public WithEvents butPrevGraph As System.Windows.Forms.Button
    Public WithEvents butNextGraph As System.Windows.Forms.Button
    Public WithEvents lblGrid As System.Windows.Forms.Label
    Public WithEvents _lblMin_24 As System.Windows.Forms.Label
    Public WithEvents _lblMax_24 As System.Windows.Forms.Label
    Public WithEvents _lblMin_23 As System.Windows.Forms.Label
    Public WithEvents _lblMax_23 As System.Windows.Forms.Label
    Public WithEvents _lblMin_22 As System.Windows.Forms.Label
    Public WithEvents _lblMax_22 As System.Windows.Forms.Label
    Public WithEvents _lblMin_21 As System.Windows.Forms.Label
    Public WithEvents _lblMax_21 As System.Windows.Forms.Label
    Public WithEvents _lblMin_20 As System.Windows.Forms.Label
    Public WithEvents _lblMax_20 As System.Windows.Forms.Label
    Public WithEvents _lblMax_19 As System.Windows.Forms.Label
    Public WithEvents _lblMin_19 As System.Windows.Forms.Label
    Public WithEvents _lblMax_18 As System.Windows.Forms.Label
    Public WithEvents _lblMin_18 As System.Windows.Forms.Label
    Public WithEvents _lblMax_17 As System.Windows.Forms.Label
    Public WithEvents _lblMin_17 As System.Windows.Forms.Label
    Public WithEvents _lblMax_16 As System.Windows.Forms.Label
    Public WithEvents _lblMin_16 As System.Windows.Forms.Label
    Public WithEvents _lblMax_15 As System.Windows.Forms.Label
    Public WithEvents _lblMin_15 As System.Windows.Forms.Label
    Public WithEvents _lblMax_14 As System.Windows.Forms.Label
    Public WithEvents _lblMin_14 As System.Windows.Forms.Label
    Public WithEvents _lblMax_13 As System.Windows.Forms.Label
    Public WithEvents _lblMin_13 As System.Windows.Forms.Label
    Public WithEvents _lblMax_12 As System.Windows.Forms.Label
    Public WithEvents _lblMin_12 As System.Windows.Forms.Label
    Public WithEvents _lblMax_11 As System.Windows.Forms.Label
    Public WithEvents _lblMin_11 As System.Windows.Forms.Label
    Public WithEvents _lblMax_10 As System.Windows.Forms.Label
    Public WithEvents _lblMin_10 As System.Windows.Forms.Label
    Public WithEvents _lblMax_9 As System.Windows.Forms.Label
    Public WithEvents _lblMin_9 As System.Windows.Forms.Label
    Public WithEvents _lblMax_8 As System.Windows.Forms.Label
    Public WithEvents _lblMin_8 As System.Windows.Forms.Label
    Public WithEvents _lblMax_7 As System.Windows.Forms.Label
    Public WithEvents _lblMin_7 As System.Windows.Forms.Label
    Public WithEvents _lblMax_6 As System.Windows.Forms.Label
End Class
