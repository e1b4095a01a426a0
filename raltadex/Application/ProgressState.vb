Namespace Application
Public Class ProgressStateProgress
    Inherits State

    Public Sub New()
        mProperties.Add("ProgressVisible", True)
    End Sub
End Class

Public Class ProgressStateHidden
    Inherits State

    Public Sub New()
        mProperties.Add("ProgressVisible", False)
    End Sub
End Class

''' <summary>
''' Starts hidden. GotoState builds a new State for Hidden or Progress, and notifies the Progress
''' item even if S matches no case.
''' </summary>
Public Class ProgressState
    Inherits ItemState


    Public Enum ProgressStateType
        Hidden
        Progress
    End Enum

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New ProgressStateHidden
    End Sub

    Public Overrides Sub GotoState(ByVal S As Integer)

        Select Case S
            Case ProgressStateType.Hidden
                mState = New ProgressStateHidden
            Case ProgressStateType.Progress
                mState = New ProgressStateProgress
        End Select

        mObserver.UpdateItem(ApplicationState.ItemType.Progress)
    End Sub

End Class
End Namespace
