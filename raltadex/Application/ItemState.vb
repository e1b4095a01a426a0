' Base for item states: keeps the application state, the observer and the current flag set, and
' answers GetProperty from whichever set a subclass constructor or GotoState stored in mState.
Namespace Application
Public MustInherit Class ItemState

    Protected mApplicationState As ApplicationState
    Protected mObserver As Observer
    Protected mState As State

    Public MustOverride Sub GotoState(ByVal S As Integer)

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        mApplicationState = AppState
        mObserver = Obs
    End Sub

    Public Function GetProperty(ByVal name As String) As Boolean
        Return mState.GetProperty(name)
    End Function

End Class
End Namespace
