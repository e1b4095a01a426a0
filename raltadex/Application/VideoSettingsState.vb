' Three flag sets for the video settings item. Initial defines only VideoSettingsEnabled, set to
' False. Loaded enables both the settings and the video-specific part, while LoadedAudio enables
' the settings but not the video part. The item starts in Initial, and GotoState swaps in a new
' set before notifying VideoSettings, keeping the old set for unknown values.
Namespace Application
Public Class VideoSettingsStateLoadedAudio
    Inherits State

    Public Sub New()
        mProperties.Add("VideoSettingsEnabled", True)
        mProperties.Add("VideoSettingsVideoEnabled", False)
    End Sub
End Class

Public Class VideoSettingsStateLoaded
    Inherits State

    Public Sub New()
        mProperties.Add("VideoSettingsEnabled", True)
        mProperties.Add("VideoSettingsVideoEnabled", True)
    End Sub
End Class

Public Class VideoSettingsStateInitial
    Inherits State

    ''' <summary>
    ''' Unlike the other two sets, no VideoSettingsVideoEnabled key is added here.
    ''' </summary>
    Public Sub New()
        mProperties.Add("VideoSettingsEnabled", False)
    End Sub
End Class

Public Class VideoSettingsState
    Inherits ItemState


    Public Enum VideoSettingsStateType
        Initial
        Loaded
        LoadedAudio
    End Enum

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New VideoSettingsStateInitial
    End Sub

    Public Overrides Sub GotoState(ByVal S As Integer)

        Select Case S
            Case VideoSettingsStateType.Initial
                mState = New VideoSettingsStateInitial
            Case VideoSettingsStateType.Loaded
                mState = New VideoSettingsStateLoaded
            Case VideoSettingsStateType.LoadedAudio
                mState = New VideoSettingsStateLoadedAudio
        End Select

        mObserver.UpdateItem(ApplicationState.ItemType.VideoSettings)
    End Sub

End Class
End Namespace
