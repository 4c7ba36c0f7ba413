' Stand-in for Ookii.Dialogs.Wpf.VistaFolderBrowserDialog with the members DirSearch.BrowseForFolder
' calls; it hands on to WinForms' FolderBrowserDialog, as WPF is not to be had under Mono.
Imports System.Windows.Forms

Namespace Ookii.Dialogs.Wpf
    Public Class VistaFolderBrowserDialog
        Public Property SelectedPath As String
        Public Property ShowNewFolderButton As Boolean

        Public Function ShowDialog() As Boolean?
            Using dialog As New FolderBrowserDialog()
                dialog.SelectedPath = SelectedPath
                dialog.ShowNewFolderButton = ShowNewFolderButton
                If dialog.ShowDialog() <> DialogResult.OK Then Return False
                SelectedPath = dialog.SelectedPath
                Return True
            End Using
        End Function
    End Class
End Namespace
