' Wraps a WinForms ComboBox so that typed entries join its list and a single Changed event reports
' each new value. The constructor subscribes to the box's events and records the form's
' AcceptButton. Enter clears that button and Leave restores it, so pressing Enter in the box
' raises Changed instead of clicking the default button. Validated and the Text setter add the
' text to the items under the mfreeze flag, which mutes selectIndexChanged so each of them raises
' Changed once. Dispose removes all five handlers.
Imports System.Windows.Forms

Public Class ComboBox_Filter
    Implements IDisposable

    Public Event Changed()
    Dim mcombo As ComboBox
    Dim mcasesense As Boolean
    Dim mfreeze As Boolean
    Sub New(combo As ComboBox, Optional casesensitive As Boolean = False)
        mcombo = combo
        mcasesense = casesensitive
        AddHandler mcombo.SelectedIndexChanged, AddressOf selectIndexChanged
        AddHandler mcombo.Validated, AddressOf Validated
        AddHandler mcombo.KeyPress, AddressOf KeyPress

        AddHandler mcombo.Enter, AddressOf EnterCombo
        AddHandler mcombo.Leave, AddressOf LeaveCombo
        ' The button is read once here, so if the form's AcceptButton changes later, LeaveCombo
        ' puts this earlier one back.
        saveAcceptButton = mcombo.FindForm.AcceptButton
    End Sub
    Property Text() As String
        Get
            Return mcombo.Text
        End Get
        Set(ByVal value As String)
            mfreeze = True
            If value <> "" Then addText(value)
            mcombo.Text = value
            mfreeze = False
            selectIndexChanged(Me, Nothing)
        End Set
    End Property
    Private Sub KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' Marking the key handled keeps the carriage return from being processed as input to the
        ' box.
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
            RaiseEvent Changed()
        End If
    End Sub

    Dim saveAcceptButton As Control
    Private Sub EnterCombo(ByVal sender As Object, ByVal e As EventArgs)
        mcombo.FindForm.AcceptButton = Nothing
    End Sub

    Private Sub LeaveCombo(ByVal sender As Object, ByVal e As EventArgs)
        mcombo.FindForm.AcceptButton = saveAcceptButton
    End Sub


    Private Sub Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        mfreeze = True
        If mcombo.Text <> "" Then addText(mcombo.Text)
        mfreeze = False
        RaiseEvent Changed()
    End Sub

    Private Sub selectIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mfreeze Then Return
        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Without case sensitivity, a text that differs from an item only in case, such as "abc"
    ''' against "ABC", counts as already listed and is not added.
    ''' </summary>
    Private Sub addText(ByVal text As String)
        If mcombo.Items.Contains(text) Then Return
        Dim s As String
        If mcasesense Then
        Else
            s = text.ToUpper
            For Each x In mcombo.Items
                If CStr(x).ToUpper = s Then Return
            Next
        End If
        mcombo.Items.Add(text)
        ' Once Sorted is on, the box keeps its items in alphabetical order, so a new item does not
        ' simply stay at the end.
        mcombo.Sorted = True
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    RemoveHandler mcombo.SelectedIndexChanged, AddressOf selectIndexChanged
                    RemoveHandler mcombo.Validated, AddressOf Validated
                    RemoveHandler mcombo.KeyPress, AddressOf KeyPress
                    RemoveHandler mcombo.Enter, AddressOf EnterCombo
                    RemoveHandler mcombo.Leave, AddressOf LeaveCombo
                Catch
                End Try
                mcombo = Nothing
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
