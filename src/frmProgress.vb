''' <summary>
''' Progress window: Cancel sets a public flag a caller can poll, then closes; setting the
''' description resizes the window to fit.
''' </summary>
Friend Class frmProgress

    Public CancelClicked As Boolean

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        CancelClicked = True
        Me.Close()
    End Sub


    Public Property ProgressDescription() As String
        Get
            Return lbDesc.Text
        End Get
        Set(ByVal Value As String)
            lbDesc.Text = Value
            ' Growth is preferred minus current label height, plus the font size, rounded to an
            ' Integer.
            Dim MoreHeight As Integer = lbDesc.PreferredHeight - lbDesc.Height + lbDesc.Font.Size
            If MoreHeight = 0 Then Exit Property
            Dim NewHeight As Integer = Me.Height + MoreHeight
            If NewHeight >= Me.MinimumSize.Height Then Me.Height = NewHeight
        End Set
    End Property

End Class
