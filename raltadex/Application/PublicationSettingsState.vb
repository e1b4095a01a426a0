' Publication settings carry a single state with no flags. GotoState rebuilds that empty set for
' Initial and notifies the PublicationSettings item in every case, so a call works as a refresh
' request.
Namespace Application
Public Class PublicationSettingsStateInitial
    Inherits State

    Public Sub New()
    End Sub
End Class

Public Class PublicationSettingsState
    Inherits ItemState


    Public Enum PublicationSettingsStateType
        Initial
    End Enum

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New PublicationSettingsStateInitial
    End Sub

    Public Overrides Sub GotoState(ByVal S As Integer)

        Select Case S
            Case PublicationSettingsStateType.Initial
                mState = New PublicationSettingsStateInitial
        End Select

        mObserver.UpdateItem(ApplicationState.ItemType.PublicationSettings)
    End Sub

End Class
End Namespace
