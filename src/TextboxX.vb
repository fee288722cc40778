''' <summary>
''' Attaches number handling to a TextBox: for Double or Integer data, the exact value lives in the
''' box's Tag and Text shows it rounded. Entering a single-line box puts the full value back into
''' Text for editing. On leaving, RoundText parses Text into Tag and rounds it, and the Positive and
''' NonZero flags can reject the value and keep focus in the box. A text change made while not
''' editing, such as a program setting Text, is rounded at once; ignorechanged stops RoundText's own
''' Text write from re-entering. ScrollToFindString adds forward and backward search.
''' </summary>
Public Class TextboxX
    Implements IDisposable

    Private WithEvents mTextBox As TextBox
    Sub New(TextBox As TextBox, Optional DataType As Type = Nothing, Optional nDecimal As Integer = 3)
        If Not IamActivated Then Return
        If DataType Is Nothing Then DataType = GetType(String)
        Me.DataType = DataType
        mDecimal = nDecimal
        mTextBox = TextBox
        mTextBox.HideSelection = False
    End Sub
    Public mDecimal As Integer = 3
    Property Decimals As Integer
        Get
            Return mDecimal
        End Get
        Set(value As Integer)
            mDecimal = value
            If DataType Is GetType(Double) Then
                ' Rewriting Text from Tag raises TextChanged, which re-rounds the stored value to
                ' the new number of decimals when the box is not being edited.
                mTextBox.Text = mTextBox.Tag
            End If
        End Set
    End Property
    Sub ScrollToFindString(findStr As String, Optional FindPrevious As Boolean = False)
        Dim position As Integer
        Dim found As Integer
        If FindPrevious Then
            position = 1
            Do
                ' Walks every match from the start and keeps the last one beginning at or before
                ' the caret. In "abcabc" with "bc" and SelectionStart 4, the matches are at 2 and
                ' 5, so 2 is kept and two characters from index 1 are selected.
                position = InStr(position, mTextBox.Text, findStr)
                If position > mTextBox.SelectionStart Then Exit Do
                If position = 0 Then Exit Do
                found = position
                position += findStr.Count
            Loop
        Else
            ' InStr is 1-based, so the search starts just after the selection.
            found = mTextBox.SelectionStart + mTextBox.SelectionLength + 1
            found = InStr(found, mTextBox.Text, findStr)
        End If
        If found > 0 Then
            mTextBox.Select(found - 1, findStr.Count)
            mTextBox.Select()
        Else
            ' When nothing is found, a backward search puts the caret at the start and a forward
            ' search puts it at the end.
            If FindPrevious Then
                mTextBox.Select(0, 0)
            Else
                mTextBox.Select(mTextBox.Text.Length + 1, 0)
            End If
        End If
        mTextBox.ScrollToCaret()
    End Sub
    ReadOnly Property Parent As Form
        Get
            Return mTextBox.FindForm
        End Get
    End Property
    Dim saveText As String
    Dim saveTag As Object
    Dim cmdCancel As Button
    Private Sub mTextBox_Enter(sender As Object, e As EventArgs) Handles mTextBox.Enter
        mEnter = True
        If mTextBox.Multiline Then Return
        If DataType Is GetType(String) Then
        Else
            mTextBox.Text = mTextBox.Tag
        End If
        mTextBox.SelectAll()
    End Sub

    ReadOnly Property IsBeingEdit As Boolean
        Get
            Return mEnter
        End Get
    End Property

    ReadOnly Property TextBox As TextBox
        Get
            Return mTextBox
        End Get
    End Property
    Public DataType As Type
    Public NonZero As Boolean
    Public Positive As Boolean
    Private Sub RoundText()
        Select Case DataType
            Case GetType(String)
            Case GetType(Double)
                ' Val reads only the leading number, so "12.5kg" stores 12.5. With 3 decimals,
                ' "3.14159" shows 3.142 while Tag keeps 3.14159.
                mTextBox.Tag = Val(mTextBox.Text)
                mTextBox.Text = Math.Round(mTextBox.Tag, mDecimal)
            Case GetType(Integer)
                ' CInt rounds half to even, so "2.5" stores 2 and "3.5" stores 4.
                mTextBox.Tag = CInt(Val(mTextBox.Text))
                mTextBox.Text = mTextBox.Tag
        End Select
    End Sub

    Private Sub mTextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mTextBox.Validating
        ' ignorechanged stops RoundText's own Text assignment from rounding Tag a second time.
        ignorechanged = True
        RoundText()
        ignorechanged = False
        ' A call with no event arguments only rounds the value and skips the range checks.
        If e Is Nothing Then Return
        If DataType Is GetType(String) Then Return
        Dim x As Double = mTextBox.Tag
        ' Positive allows 0 and NonZero allows negatives. A failed check cancels validation, so
        ' focus stays in the box.
        If Positive Then
            If x < 0 Then
                InvalidNumberMsg()
                e.Cancel = True
                Return
            End If
        End If
        If NonZero Then
            If x = 0 Then
                InvalidNumberMsg()
                e.Cancel = True
            Else
            End If
        Else
        End If
    End Sub
    Private Sub InvalidNumberMsg()

        If NonZero And Positive Then
            MsgBox("Value must greater than 0.")
        ElseIf NonZero Then
            MsgBox("Value must be non-zero.")
        ElseIf Positive Then
            MsgBox("Value must be positive.")
        Else
            MsgBox("Invalid Value.")
        End If
        mTextBox.SelectAll()
    End Sub
    Dim mEnter As Boolean
    Private Sub mTextBox_TextChanged(sender As Object, e As EventArgs) Handles mTextBox.TextChanged
        If ignorechanged Then Return
        ' While the user is editing, the text stays as typed and is rounded only on validation.
        If Not mEnter Then
            ignorechanged = True
            RoundText()
        End If
        ignorechanged = False
    End Sub
    Dim ignorechanged As Boolean
    Private Sub mTextBox_Validated(sender As Object, e As EventArgs) Handles mTextBox.Validated, mTextBox.Leave
        mEnter = False
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                mTextBox = Nothing
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub

End Class
