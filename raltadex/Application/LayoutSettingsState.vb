' Layout settings have one state with no flags. GotoState at most rebuilds that empty set, so a
' call, like the one Menu1State makes on load, amounts to asking the observer to refresh the
' LayoutSettings item.
Namespace Application
Public Class LayoutSettingsStateInitial
    Inherits State

    Public Sub New()
    End Sub
End Class

Public Class LayoutSettingsState
    Inherits ItemState


    Public Enum LayoutSettingsStateType
        Initial
    End Enum

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New LayoutSettingsStateInitial
    End Sub

    Public Overrides Sub GotoState(ByVal S As Integer)

        Select Case S
            Case LayoutSettingsStateType.Initial
                mState = New LayoutSettingsStateInitial
        End Select

        mObserver.UpdateItem(ApplicationState.ItemType.LayoutSettings)
    End Sub

End Class
End Namespace
