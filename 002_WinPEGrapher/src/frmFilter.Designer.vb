<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgMOVar = New System.Windows.Forms.DataGridView
        CType(Me.dgMOVar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMOVar
        '
        Me.dgMOVar.AllowUserToAddRows = False
        Me.dgMOVar.AllowUserToDeleteRows = False
        Me.dgMOVar.AllowUserToResizeColumns = False
        Me.dgMOVar.AllowUserToResizeRows = False
        Me.dgMOVar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMOVar.Location = New System.Drawing.Point(12, 12)
        Me.dgMOVar.MultiSelect = False
        Me.dgMOVar.Name = "dgMOVar"
        Me.dgMOVar.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgMOVar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMOVar.Size = New System.Drawing.Size(660, 472)
        Me.dgMOVar.TabIndex = 289
        '
        'frmFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 494)
        Me.Controls.Add(Me.dgMOVar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmFilter"
        CType(Me.dgMOVar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgMOVar As System.Windows.Forms.DataGridView
End Class
