''' <summary>
''' Dialog for picking items in lvObjects. OK, or a double-click, closes with an OK result unless
''' nothing is selected in a list without checkboxes. Cancel clears the selection before closing, so
''' a caller reading SelectedItems finds it empty. The Select All button is shown only when the list
''' allows multiple selection.
''' </summary>
Friend Class frmSelectObjects

    Dim mforEachCollection As Object

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If Me.lvObjects.SelectedItems.Count = 0 AndAlso Not lvObjects.CheckBoxes Then
            MsgBox("Nothing selected.")
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        For Each lvI As ListViewItem In lvObjects.SelectedItems
            lvI.Selected = False
        Next
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lvObjects_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvObjects.MouseDoubleClick
        cmdOK.PerformClick()
    End Sub

    Private Sub cmdSelectAll_Click(sender As Object, e As EventArgs) Handles cmdSelectAll.Click
        For Each lvI As ListViewItem In lvObjects.Items
            lvI.Selected = True
        Next
        lvObjects.Focus()
    End Sub


    Private Sub frmSelectObjects_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        cmdSelectAll.Visible = lvObjects.MultiSelect
    End Sub

End Class
