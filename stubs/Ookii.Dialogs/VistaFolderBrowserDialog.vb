''' <summary>
''' Stands in for the Ookii.Dialogs package, which the NuGet registry here does not serve. It has
''' only the members that Toolbox calls, and the folder is chosen in a FolderBrowserDialog.
''' </summary>
Public Class VistaFolderBrowserDialog
    Public Property SelectedPath As String = ""
    Public Property Description As String = ""
    ''' <summary>FolderBrowserDialog has no title of its own, so the description is shown either way.</summary>
    Public Property UseDescriptionForTitle As Boolean
    Public Property ShowNewFolderButton As Boolean = True

    Public Function ShowDialog() As DialogResult
        Using dialog As New FolderBrowserDialog
            dialog.SelectedPath = SelectedPath
            dialog.Description = Description
            dialog.ShowNewFolderButton = ShowNewFolderButton
            Dim r As DialogResult = dialog.ShowDialog
            If r = DialogResult.OK Then SelectedPath = dialog.SelectedPath
            Return r
        End Using
    End Function
End Class
