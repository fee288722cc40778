' Wraps a progress form (frmProgress) for long loops that run on the UI thread. The caller either
' passes percentages to Running, or declares a step total with StartNewSession and calls
' NextStepForward once per step. Both paths clamp the bar value, show the form on first use and
' write the elapsed time and step count. Both also call DoEvents, so the form repaints and its
' Cancel button responds. While the form is open, an owner form is disabled; closing re-enables it
' and raises CancelClick when cancel was pressed.
Imports System.Windows.Forms

Public Class ProgressionBarX
    Implements IDisposable

    ''' <summary>
    ''' The event is Shared, so one handler covers every instance created without a parent; setting
    ''' handled to True stops the default Show.
    ''' </summary>
    Public Shared Event ShowWithoutParent(ByVal frmProgress As Form, ByRef handled As Boolean)
    Private WithEvents frmProgress As New frmProgress
    Dim mParent As Form
    Dim mTime, mElapsedTime As Integer
    Public CancelClicked As Boolean

    Public Event CancelClick()

    Public Property DisableCancel As Boolean
        Get
            Return Not frmProgress.cmdCancel.Visible
        End Get
        Set(value As Boolean)
            frmProgress.cmdCancel.Visible = Not value
        End Set
    End Property

    Sub New(Optional ParentForm As Form = Nothing)
        ' When IamActivated is false the constructor returns before storing the parent or placing
        ' the form.
        If Not IamActivated Then Return
        mParent = ParentForm
        If ParentForm Is Nothing Then
            frmProgress.StartPosition = FormStartPosition.CenterScreen
        Else
            With ParentForm
                ' Centres the form over the parent, using the parent's position at construction
                ' time.
                frmProgress.Left = .Left + .Width / 2 - frmProgress.Width / 2
                frmProgress.Top = .Top + .Height / 2 - frmProgress.Height / 2
            End With
        End If
    End Sub
    ReadOnly Property ElapsedTime As Integer
        Get
            Return mElapsedTime
        End Get
    End Property
    ReadOnly Property DisplayForm As Form
        Get
            Return frmProgress
        End Get
    End Property
    Sub Show()
        If suppressedUI Then
            Return
        End If
        If mParent Is Nothing Then
            Dim handled As Boolean
            RaiseEvent ShowWithoutParent(frmProgress, handled)
            If Not handled Then
                frmProgress.Show()
            End If
        Else
            frmProgress.Show(mParent)
        End If
    End Sub
    Property Title As String
        Get
            Return frmProgress.Text
        End Get
        Set(value As String)
            frmProgress.Text = value
        End Set
    End Property
    Property ProgressDescription As String
        Get
            Return frmProgress.ProgressDescription
        End Get
        Set(value As String)
            frmProgress.ProgressDescription = value
        End Set
    End Property
    Property ProgressValue As Integer
        Get
            Return frmProgress.ProgressBar.Value
        End Get
        Set(value As Integer)
            ' Clamps the value into the bar's range: -5 becomes 0, and 150 with a Maximum of 100
            ' becomes 100.
            value = Math.Max(value, 0)
            value = Math.Min(value, frmProgress.ProgressBar.Maximum)
            frmProgress.ProgressBar.Value = value
        End Set
    End Property

    Sub Running(Message As String, Percentage As Integer)
        frmProgress.SuspendLayout()
        ' The clock starts on the first call. Timer counts seconds since midnight, so mElapsedTime
        ' holds whole seconds since then, and a new session keeps the same start time.
        If mTime = 0 Then
            mTime = Microsoft.VisualBasic.Timer
        End If
        mElapsedTime = Microsoft.VisualBasic.Timer - mTime
        Try
            If Not frmProgress.Visible Then
                Show()
            End If
        Catch
        End Try

        frmProgress.lbTime.Text = TimeToString(mElapsedTime)
        ' The step count is appended only after StartNewSession set a positive total and at least
        ' one step was counted, giving a text such as "...    3/10".
        If mtotalstep > 0 AndAlso steps > 0 Then
            frmProgress.lbTime.Text += "   ...    " & steps.ToString & "/" & mtotalstep.ToString
        End If
        ProgressValue = Percentage
        If Message IsNot Nothing Then
            ProgressDescription = Message
        End If
        frmProgress.ResumeLayout()
        ' DoEvents lets the form paint and handle a Cancel click while the caller keeps the UI
        ' thread busy.
        Application.DoEvents()
    End Sub

    Sub StartNewSession(sTitle As String, sDescription As String, totalSteps As Integer, totalProgressValue As Integer, Optional resetProgressValue As Integer = -1)
        'Reset if needed
        If sTitle IsNot Nothing Then
            Title = sTitle
        End If
        If sDescription IsNot Nothing Then
            ProgressDescription = sDescription
        End If

        mtotalstep = totalSteps
        mtotalValue = totalProgressValue
        If resetProgressValue >= 0 Then
            ProgressValue = resetProgressValue
        End If
        ' Resetting pluses and steps drops the previous session's leftover fraction and count,
        ' while the elapsed-time clock keeps running.
        pluses = 0
        steps = 0
        'paint the screen
        Running(Nothing, ProgressValue)
    End Sub


    Dim mtotalstep, mtotalValue As Integer
    Dim pluses As Double
    Dim steps As Integer = 0
    Sub NextStepForward(Optional units As Integer = 1, Optional Message As String = Nothing)
        ' Steps are counted even without a total, but Running shows them only when a total is set.
        Me.steps += units
        ' Without a step total there is nothing to divide by, so the bar stays where it is.
        If mtotalstep = 0 Then Return
        ' The sum is kept in units of 1/totalSteps, so it stays exact. With 200 steps and a total
        ' value of 100, each step adds 100/200. The bar only moves once the sum reaches 1, so here
        ' it moves on every second step.
        pluses += units * mtotalValue
        If pluses < mtotalstep Then
            Return
        End If
        ' Only whole values move the bar, and the leftover fraction is kept for the next step.
        ProgressValue = ProgressValue + Int(pluses / mtotalstep)
        ' With 3 steps and a total of 10, the sums are 10, 11 and 12. The bar moves 3, 3 and then
        ' 4, leaving 1, 2 and then 0, so it gains exactly 10.
        pluses = pluses Mod mtotalstep
        Running(Message, ProgressValue)
    End Sub

    Private Sub frmProgress_Load(sender As Object, e As EventArgs) Handles frmProgress.Load
        If mParent Is Nothing Then
            Return
        End If
        ' Disabling the parent makes the modeless form act as modal, so the parent takes no input
        ' while work runs.
        mParent.Enabled = False
    End Sub


    Private Sub frmProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles frmProgress.FormClosing
        ' The form's flag is copied before the event is raised, so handlers that read
        ' CancelClicked see the new value.
        CancelClicked = frmProgress.CancelClicked
        If CancelClicked Then
            RaiseEvent CancelClick()
        End If
        If mParent Is Nothing Then Return
        Try
            mParent.Enabled = True
            mParent.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Sub Close()
        Try
            frmProgress.Close()
        Catch ex As Exception

        End Try
        ' Close re-enables the parent itself as well, so the parent is restored even when closing
        ' the form throws.
        If mParent Is Nothing Then Return
        Try
            mParent.Enabled = True
            mParent.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose goes through Close, so disposing also closes the form and re-enables the
                ' parent.
                Me.Close()
                frmProgress = Nothing
                mParent = Nothing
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
