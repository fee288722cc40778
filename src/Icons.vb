''' <summary>
''' Maps each IconName value to an image from the project's resources through one shared read-only
''' property, so callers ask for icons by enum value, not resource name.
''' </summary>
Public Class Icons
    ''' <summary>
    ''' Private and empty so no instance can be created; the class is used only through its shared
    ''' members.
    ''' </summary>
    Private Sub New()

    End Sub

#Region "Property GetIcon"
    Public Enum IconName
        iActive
        iOn
        iOff
        iNone
        iAdd
        iDelete
        iFreeze
        iLock
        iUnlock
        iUnused
        iUsed
        iRefresh
        iThaw
        iLogoSmall
        iOpen
        iSave
        iNew
    End Enum

    ''' <summary>
    ''' Picks the resource with a Select Case on the enum value; some resource names differ from the
    ''' enum names, as iActive returns IsActive and iNew returns Document.
    ''' </summary>
    Public Shared ReadOnly Property GetIcon(iconName As IconName) As Image
        Get
            Select Case iconName
                Case IconName.iActive
                    Return My.Resources.IsActive
                Case IconName.iAdd
                    Return My.Resources.Add
                Case IconName.iDelete
                    Return My.Resources.Delete
                Case IconName.iFreeze
                    Return My.Resources.Freeze
                Case IconName.iLock
                    Return My.Resources.Lock
                Case IconName.iLogoSmall
                    Return My.Resources.Logo_Small
                Case IconName.iNone
                    Return My.Resources.None
                Case IconName.iOff
                    Return My.Resources.Off
                Case IconName.iOn
                    Return My.Resources._On
                Case IconName.iRefresh
                    Return My.Resources.Refresh
                Case IconName.iThaw
                    Return My.Resources.Thaw
                Case IconName.iUnlock
                    Return My.Resources.Unlock
                Case IconName.iUnused
                    Return My.Resources.Unused
                Case IconName.iUsed
                    Return My.Resources.Used
                Case IconName.iNew
                    Return My.Resources.Document
                Case IconName.iOpen
                    Return My.Resources.OpenFile
                Case IconName.iSave
                    Return My.Resources.Save
                ' Every declared IconName has its own case, so only an integer cast to IconName
                ' outside the declared values lands here and gets the Active image.
                Case Else
                    Return My.Resources.Active
            End Select
        End Get
    End Property
#End Region

End Class
