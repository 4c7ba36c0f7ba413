' Stand-in for Microsoft.VisualBasic.Compatibility.VB6, written from WinPEGrapher's calls only
' (frmSchedule's menCreate array, frmGraphsParam's FontChangeBold, frmLoading's ShowForm): the
' real library has no Mono run-time copy.
Option Strict On
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ''' <summary>A copy of the font with Bold set or cleared. An unset (Nothing) font stays unset
        ''' when clearing, and starts from the default font when setting.</summary>
        Public Function FontChangeBold(CurrentFont As Font, Bold As Boolean) As Font
            If CurrentFont Is Nothing Then
                If Not Bold Then Return Nothing
                CurrentFont = Control.DefaultFont
            End If
            Dim style As FontStyle = If(Bold, CurrentFont.Style Or FontStyle.Bold, CurrentFont.Style And Not FontStyle.Bold)
            Return New Font(CurrentFont, style)
        End Function

        ''' <summary>VB6 Form.Show: Modal = 1 shows it as a dialog, otherwise modeless. OwnerForm
        ''' keeps the form above its owner. The form may already be visible.</summary>
        Public Sub ShowForm(Form As Form, Optional Modal As Integer = 0, Optional OwnerForm As Form = Nothing)
            If OwnerForm Is Form Then OwnerForm = Nothing
            If Modal = 1 Then
                Form.Visible = False ' ShowDialog refuses a visible form
                If OwnerForm Is Nothing Then Form.ShowDialog() Else Form.ShowDialog(OwnerForm)
                Return
            End If
            If OwnerForm IsNot Nothing AndAlso Form.TopLevel AndAlso Not Form.IsMdiChild Then Form.Owner = OwnerForm
            Form.Show()
            Form.Activate()
        End Sub
    End Module

    ''' <summary>A VB6 menu control array: items joined by SetIndex share one Click event, whose
    ''' sender is the clicked item.</summary>
    Public Class ToolStripMenuItemArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly items As New Dictionary(Of Short, ToolStripMenuItem)
        Public Event Click As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(Container As IContainer)
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub SetIndex(Item As ToolStripMenuItem, Index As Short)
            For Each p In New List(Of KeyValuePair(Of Short, ToolStripMenuItem))(items)
                If p.Value Is Item Then items.Remove(p.Key)
            Next
            items(Index) = Item
            RemoveHandler Item.Click, AddressOf ItemClick
            AddHandler Item.Click, AddressOf ItemClick
        End Sub

        Public Function GetIndex(Item As ToolStripMenuItem) As Short
            For Each p In items
                If p.Value Is Item Then Return p.Key
            Next
            Throw New ArgumentException("The item is not in this control array.")
        End Function

        ''' <summary>The item at Index, or Nothing where none was registered.</summary>
        Default Public ReadOnly Property Item(Index As Short) As ToolStripMenuItem
            Get
                Dim m As ToolStripMenuItem = Nothing
                items.TryGetValue(Index, m)
                Return m
            End Get
        End Property

        Private Sub ItemClick(sender As Object, e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub
    End Class

End Namespace
