''' <summary>
''' ProgressionBarX maps steps onto its range: with 200 steps over 0 to 100, step 1 gives 0, step 2
''' gives 1, and the label ends with "2/200". ProgressValue is clamped to the range, and Close
''' enables the parent again. With no parent, Show raises the shared ShowWithoutParent event, and a
''' handler that sets handled keeps the form hidden. Cancel sets CancelClicked and raises
''' CancelClick. SelectObjectsDialog fills text from a property or method named by a string. Setting
''' SelectItem or SelectItems adds to the selection, and with CheckBoxes the selection follows
''' checks, not highlighted rows. OK with nothing selected shows a message and leaves the dialog
''' open, and Cancel clears the selection.
''' </summary>
Public Class DialogsTests
    <Fact>
    Sub ProgressionBarX_MovesByStepsAndDisablesItsParent()
        Commons1.IamActivated = True
        Dim parent As New Form
        parent.Show()
        Dim bar As New ProgressionBarX(parent)
        Dim frm As frmProgress = bar.DisplayForm
        bar.StartNewSession("Walls", "Counting", 200, 100, 0)
        Assert.True(frm.Visible)
        Assert.False(parent.Enabled)
        bar.NextStepForward()
        Assert.Equal(0, bar.ProgressValue)
        bar.NextStepForward()
        Assert.Equal(1, bar.ProgressValue)
        Assert.EndsWith("2/200", frm.lbTime.Text)
        For i As Integer = 3 To 200
            bar.NextStepForward()
        Next
        Assert.Equal(100, bar.ProgressValue)
        bar.ProgressValue = 500
        Assert.Equal(100, bar.ProgressValue)
        bar.ProgressValue = -5
        Assert.Equal(0, bar.ProgressValue)
        bar.Close()
        Assert.True(parent.Enabled)
        parent.Close()
    End Sub

    <Fact>
    Sub ProgressionBarX_CancelAndShowWithoutParent()
        Commons1.IamActivated = True
        Dim bar As New ProgressionBarX, cancelled As Boolean, shownForm As Form = Nothing
        Dim onShow As ProgressionBarX.ShowWithoutParentEventHandler = Sub(frm As Form, ByRef handled As Boolean)
                                                                        shownForm = frm
                                                                        handled = True
                                                                    End Sub
        AddHandler ProgressionBarX.ShowWithoutParent, onShow
        bar.Show()
        RemoveHandler ProgressionBarX.ShowWithoutParent, onShow
        Assert.Same(bar.DisplayForm, shownForm)
        Assert.False(bar.DisplayForm.Visible)
        AddHandler bar.CancelClick, Sub() cancelled = True
        bar.DisplayForm.Show()
        CType(bar.DisplayForm, frmProgress).cmdCancel.PerformClick()
        Assert.True(bar.CancelClicked)
        Assert.True(cancelled)
    End Sub

    Public Class Part
        Public Property Name As String
        Public Function Describe() As String
            Return "part " & Name
        End Function
    End Class

    <Fact>
    Sub SelectObjectsDialog_PopulatesAndSelectsObjects()
        Dim parts As New List(Of Part) From {New Part With {.Name = "a"}, New Part With {.Name = "b"}, New Part With {.Name = "c"}}
        Using dlg As New SelectObjectsDialog
            dlg.PopulateItems(parts, "Name", "Part")
            dlg.PopulateSubItems(parts, "Describe", "Description")
            Assert.Equal("b", dlg.MyListView.Items(1).Text)
            Assert.Equal("part b", dlg.MyListView.Items(1).SubItems(1).Text)
            dlg.Show()
            dlg.AddSelectedItem(parts(1))
            Assert.Same(parts(1), dlg.SelectItem)
            dlg.SelectItem = parts(2)
            Assert.Equal({parts(1), parts(2)}, dlg.SelectItems.Cast(Of Part)())
            dlg.SelectItems = New Collection From {parts(0), parts(2)}
            Assert.Equal({parts(0), parts(1), parts(2)}, dlg.SelectItems.Cast(Of Part)())
            dlg.MyForm.Close()
        End Using
        Using dlg As New SelectObjectsDialog
            dlg.PopulateItems(parts, "Describe", "")
            Assert.Equal("part a", dlg.MyListView.Items(0).Text)
            dlg.MyListView.CheckBoxes = True
            dlg.AddSelectedItem(parts(2))
            dlg.MyListView.Items(0).Selected = True
            Assert.Equal({parts(2)}, dlg.SelectItems.Cast(Of Part)())
        End Using
    End Sub

    <Fact>
    Sub SelectObjectsDialog_OkNeedsASelectionAndCancelClearsIt()
        Using dlg As New SelectObjectsDialog
            dlg.PopulateItems(New String() {"x", "y"}, "", "Item")
            Dim frm As frmSelectObjects = dlg.MyForm
            Dim msgBox As Form = Nothing, openAfterOk As Boolean, selectedAfterCancel As Integer = -1, chosen As Object = Nothing
            Modal.OnNext(Sub(d)
                             Modal.OnNext(Sub(box)
                                              msgBox = box
                                              box.Close()
                                          End Sub)
                             frm.cmdOK.PerformClick()
                             openAfterOk = d.Visible
                             dlg.SelectItem = "y"
                             chosen = dlg.SelectItem
                             frm.cmdCancel.PerformClick()
                             selectedAfterCancel = dlg.MyListView.SelectedItems.Count
                         End Sub)
            Assert.Equal(DialogResult.Cancel, dlg.ShowDialog())
            Assert.NotSame(frm, msgBox)
            Assert.True(openAfterOk)
            Assert.Equal("y", chosen)
            Assert.Equal(0, selectedAfterCancel)
        End Using
    End Sub
End Class
