Namespace Application
Public Class LoadURLStateOnline
    Inherits State

    Public Sub New()
        ' All three states add the same two keys and differ only in their values, so both keys
        ' exist whatever the current state is.
        mProperties.Add("LoadURLOnlineEnabled", True)
        mProperties.Add("LoadURLLocalEnabled", False)
    End Sub
End Class

Public Class LoadURLStateLocal
    Inherits State

    Public Sub New()
        mProperties.Add("LoadURLOnlineEnabled", False)
        mProperties.Add("LoadURLLocalEnabled", True)
    End Sub
End Class

Public Class LoadURLStateInitial
    Inherits State

    Public Sub New()
        mProperties.Add("LoadURLOnlineEnabled", False)
        mProperties.Add("LoadURLLocalEnabled", False)
    End Sub
End Class

''' <summary>
''' Online and Local are mutually exclusive. Initial disables both.
''' </summary>
Public Class LoadURLState
    Inherits ItemState


    Public Enum LoadURLStateType
        Initial
        Online
        Local
    End Enum

    ''' <summary>
    ''' The constructor sets the Initial state without notifying the observer. Only GotoState sends
    ''' a notification.
    ''' </summary>
    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New LoadURLStateInitial
    End Sub

    ''' <summary>
    ''' Cases match S by value, so their order here does not matter.
    ''' </summary>
    Public Overrides Sub GotoState(ByVal S As Integer)

        ' S is taken as a LoadURLStateType value: Initial is 0, Online is 1 and Local is 2. Any
        ' other value, such as 3, leaves mState unchanged.
        Select Case S
            Case LoadURLStateType.Initial
                mState = New LoadURLStateInitial
            Case LoadURLStateType.Local
                mState = New LoadURLStateLocal
            Case LoadURLStateType.Online
                mState = New LoadURLStateOnline
        End Select

        ' The notification is sent on every call, including when S matched no case.
        mObserver.UpdateItem(ApplicationState.ItemType.LoadURLDialog)
    End Sub

End Class
End Namespace
