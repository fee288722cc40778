''' <summary>
''' Shows a set of log texts for reading and, when enabled, saving. With two or more entries, a list
''' shows each title and status, and selecting a row loads that entry's content into the text box
''' beside it. With one entry or none, the list is hidden and the text box widens to take its place.
''' Init must run first because it sets mLogTexts and mTBX, which the selection, scroll and save
''' handlers use. The up and down buttons move through the text by section break markers.
''' </summary>
Friend Class frmLogTexts

    Dim mLogTexts As LogTexts
    Dim mTBX As TextboxX

    Public Sub Init(iLogTexts As LogTexts,
                    Optional ByVal EnableSaveAs As Boolean = False)

        mLogTexts = iLogTexts
        cmdSave.Visible = EnableSaveAs

        txLog.Text = ""


        mTBX = New TextboxX(txLog, Nothing, 3)

        ' With zero or one entry no list is needed. The buttons move left and are pinned to the
        ' bottom-left corner. The text box grows by exactly the distance it moves left, so its
        ' right edge stays where it was.
        If mLogTexts.Count <= 1 Then
            lvLogs.Visible = False
            cmdTxUp.Left = lvLogs.Left
            cmdTxDown.Left = lvLogs.Left + cmdTxUp.Width * 1.2
            cmdTxDown.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            cmdTxUp.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            txLog.Width = txLog.Width + txLog.Left - lvLogs.Left
            txLog.Left = lvLogs.Left
            txLog.Anchor = txLog.Anchor Or AnchorStyles.Left

            ' A header of title and status, labelled with the list's own column captions, is added
            ' only when the title is not empty. An empty collection leaves the box blank.
            If mLogTexts.Count = 1 Then
                With mLogTexts.Item(0)
                    If .Title <> "" Then
                        txLog.Text = lvLogs.Columns(0).Text & ":" & .Title & vbNewLine &
                                     lvLogs.Columns(1).Text & ":" & .Status & LogTextSectionBreak
                    End If
                    txLog.Text += .Content
                End With
            End If
        Else
            Dim i As Integer
            Dim lvItem As ListViewItem

            For i = 0 To mLogTexts.Count - 1
                With mLogTexts.Item(i)
                    lvItem = lvLogs.Items.Add(.Title)
                    ' For example, status "Done" with 2 errors becomes "Done | 2 error(s)", and an
                    ' empty status becomes "2 error(s)".
                    If .errorCount > 0 Then
                        If .Status <> "" Then
                            .Status += " | " & .errorCount.ToString & " error(s)"
                        Else
                            .Status = .errorCount.ToString & " error(s)"
                        End If
                    End If
                    lvItem.SubItems.Add(.Status)
                    If .Headlined Then
                        lvItem.BackColor = Color.Beige
                        lvItem.Font = New Font(lvItem.Font, FontStyle.Bold)
                    End If
                End With
            Next
            ' This branch always has at least two rows, so row 0 exists. Calling the handler
            ' directly loads its content at once.
            lvLogs.Items(0).Selected = True
            lvLogs_SelectedIndexChanged(Nothing, Nothing)
        End If

        ' Called directly so the side-by-side layout is applied now rather than at the next
        ' resize.
        frmLogTexts_Resize(Nothing, Nothing)

    End Sub


    Private Sub lvLogs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvLogs.SelectedIndexChanged
        If lvLogs.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' The row index equals the collection index because Init adds one row per entry in
        ' collection order.
        txLog.Text = mLogTexts.Item(lvLogs.SelectedItems(0).Index).Content
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub

    Private Sub cmdTxDown_Click(sender As Object, e As EventArgs) Handles cmdTxDown.Click
        ' Init writes this separator between header and content, and AddSectionBreak between
        ' sections.
        mTBX.ScrollToFindString(LogTextSectionBreak, False)
    End Sub

    Private Sub cmdTxUp_Click(sender As Object, e As EventArgs) Handles cmdTxUp.Click
        mTBX.ScrollToFindString(LogTextSectionBreak, True)
    End Sub

    Private Sub lvLogs_SizeChanged(sender As Object, e As EventArgs) Handles lvLogs.SizeChanged
        ' Column 0 takes what is left after column 1 and a 30-pixel margin, but never less than
        ' 100. For example, a list 400 wide with a 120-wide status column gives 250.
        lvLogs.Columns(0).Width = Math.Max(100, lvLogs.Width - 30 - lvLogs.Columns(1).Width)
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Using dialog As New SaveFileDialog
            dialog.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            ' The collection is written only when the user confirms with OK.
            If dialog.ShowDialog(Me) = DialogResult.OK Then mLogTexts.SaveAs(dialog.FileName)
        End Using
    End Sub


    Private Sub frmLogTexts_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If lvLogs.Visible Then
            ' The list and the text box share the width equally, with lvLogs.Left as the gap unit.
            ' For a form 1000 wide with Left 10, each gets (1000 - 50) / 2 = 475, and the text box
            ' starts at 495.
            lvLogs.Width = (Me.Width - lvLogs.Left * 5) / 2
            txLog.Left = lvLogs.Left * 2 + lvLogs.Width
            txLog.Width = lvLogs.Width
        End If
    End Sub

End Class
