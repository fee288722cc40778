''' <summary>
''' Uses each of Toolbox's control helpers once, on this form's own controls, and opens its dialogs
''' from the buttons.
''' </summary>
Public Class frmExample
    Inherits Form

    ''' <summary>
    ''' WithEvents lets mComboFilter_Changed bind to the filter's Changed event through Handles;
    ''' nothing on the other helpers is handled here, so they are plain fields that keep the
    ''' wrappers referenced.
    ''' </summary>
    Private WithEvents mComboFilter As ComboBox_Filter
    Private mTextboxX As TextboxX
    Private mTreeCheck As Treeview_Check
    ''' <summary>
    ''' Never assigned in this class, so it is still Nothing when each Notice click hands it to
    ''' ShowInfoNoticeBubble.
    ''' </summary>
    Private mNotice As NotifyIcon
    ''' <summary>
    ''' Filled in the constructor in the order Walls, Roof, North, South; the root Building node is
    ''' never added, so the select dialog lists four parts.
    ''' </summary>
    Private mParts As New List(Of TreeNode)
    Private lbLength As New Label With {.Location = New Point(140, 47), .AutoSize = True}
    Private WithEvents cmdSelect As New Button With {.Text = "Select parts", .Location = New Point(440, 12), .Width = 110}
    Private WithEvents cmdProgress As New Button With {.Text = "Run steps", .Location = New Point(440, 44), .Width = 110}
    Private WithEvents cmdFolder As New Button With {.Text = "Browse folder", .Location = New Point(440, 76), .Width = 110}
    Private WithEvents cmdNotice As New Button With {.Text = "Notice", .Location = New Point(440, 108), .Width = 110}

    Public Sub New()
        Text = "Toolbox example"
        ClientSize = New Size(560, 300)
        Dim txValue As New TextBox With {.Location = New Point(12, 12), .Width = 120, .Text = "1.23456"}
        Dim cbLength As New ComboBox With {.Location = New Point(12, 44), .Width = 120}
        Dim tvParts As New TreeView With {.CheckBoxes = True, .Location = New Point(12, 76), .Size = New Size(200, 210)}
        With tvParts.Nodes.Add("Building")
            mParts.Add(.Nodes.Add("Walls"))
            mParts.Add(.Nodes.Add("Roof"))
            ' mParts(0) is Walls, so North and South become children of Walls, and their FullPath
            ' in the dialog runs through Building and Walls.
            mParts.AddRange({mParts(0).Nodes.Add("North"), mParts(0).Nodes.Add("South")})
        End With
        tvParts.ExpandAll()
        Dim dgIcons As New DataGridView With {.Location = New Point(220, 76), .Size = New Size(210, 210),
                                              .AllowUserToAddRows = False, .RowHeadersVisible = False}
        dgIcons.Columns.Add(New DataGridViewTextAndImageColumn With {.HeaderText = "Icon", .Width = 180})
        For Each name As Icons.IconName In {Icons.IconName.iAdd, Icons.IconName.iSave, Icons.IconName.iLock}
            Dim row As Integer = dgIcons.Rows.Add(name.ToString)
            ' Rows.Add returns the new row's index; the cell can be cast because the
            ' DataGridViewTextAndImageColumn creates DataGridViewTextAndImageCell cells, whose
            ' Image shows the icon beside the name.
            CType(dgIcons.Rows(row).Cells(0), DataGridViewTextAndImageCell).Image = Icons.GetIcon(name)
        Next
        Controls.AddRange({txValue, cbLength, lbLength, tvParts, dgIcons, cmdSelect, cmdProgress, cmdFolder, cmdNotice})
        ' Wraps txValue to hold a Double shown to 2 decimals; ControlsTests shows "3.14159abc"
        ' displayed as "3.14" with 3.14159 kept in Tag, and Positive refusing a negative value
        ' when focus leaves.
        mTextboxX = New TextboxX(txValue, GetType(Double), 2)
        mTextboxX.Positive = True
        mComboFilter = New ComboBox_Filter(cbLength)
        mTreeCheck = New Treeview_Check(tvParts)
    End Sub

    Private Sub mComboFilter_Changed() Handles mComboFilter.Changed
        ' ValX reads the combo text as inches (for example "4'-6"" gives 54), and
        ' LengthToArchitecture writes it back; with both flags True, 0.1 formats as 1/12".
        lbLength.Text = Commons1.LengthToArchitecture(Commons1.ValX(mComboFilter.Text), True, True)
    End Sub

    Private Sub cmdSelect_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click
        Using dlg As New SelectObjectsDialog
            ' The dialog reads each item's text through the member named by the string, here Text
            ' for the first column and FullPath for the second.
            dlg.PopulateItems(mParts, "Text", "Part", 0.4)
            dlg.PopulateSubItems(mParts, "FullPath", "Path", 0.5)
            If dlg.ShowDialog() = DialogResult.OK Then
                ' SelectItems gives back the listed objects themselves, so they cast straight back
                ' to TreeNode.
                MsgBox("Chosen: " & String.Join(", ", dlg.SelectItems.Cast(Of TreeNode).Select(Function(n) n.Text)))
            End If
        End Using
    End Sub

    Private Sub cmdProgress_Click(sender As Object, e As EventArgs) Handles cmdProgress.Click
        Dim logs As New LogTexts("Step", "Status")
        ' Passing Me makes the bar disable this form while it is shown; the Using block closes it,
        ' which enables the form again even when Cancel ends the loop early.
        Using bar As New ProgressionBarX(Me)
            ' 20 steps spread over the range 0 to 100, so each NextStepForward moves the bar by
            ' about 5.
            bar.StartNewSession("Toolbox example", "Working through the steps", 20, 100, 0)
            For i As Integer = 1 To 20
                ' Polled before each step, so after Cancel the log holds only the steps that
                ' finished.
                If bar.CancelClicked Then Exit For
                Threading.Thread.Sleep(100)
                bar.NextStepForward(1, "Step " & i)
                ' Add returns the new entry, so AddContent chains on it; with True the content
                ' line is preceded by a time and date stamp line.
                logs.Add("Step " & i, "Done").AddContent("Step " & i & " finished.", True)
            Next
        End Using
        ' Shown after the Using block, once the bar has closed and this form is enabled again.
        logs.Show("Steps", True)
    End Sub

    Private Sub cmdFolder_Click(sender As Object, e As EventArgs) Handles cmdFolder.Click
        ' OokiiBrowseFolder returns the chosen path, or an empty string on cancel, in which case
        ' the message reads just "Folder: ".
        MsgBox("Folder: " & Commons1.OokiiBrowseFolder(Application.StartupPath, "Choose a folder"))
    End Sub

    Private Sub cmdNotice_Click(sender As Object, e As EventArgs) Handles cmdNotice.Click
        Commons1.ShowInfoNoticeBubble("Toolbox", "A notice from the example.", 3000, mNotice)
    End Sub
End Class
