' Drives the main menu between two states: Initial, where only New, Load and Project are enabled,
' and Loaded, where all seven entries are. Entering a state also moves dependent items through
' mApplicationState.GotoState. Initial resets only video settings. Loaded brings video, layout,
' publication and publication server settings to their starting flags, refreshes event state and
' resets the event chooser. The menu's own observer notification is sent last.
Namespace Application
Public Class Menu1StateLoaded
    Inherits State

    Public Sub New()
        mProperties.Add("NewEnabled", True)
        mProperties.Add("SaveEnabled", True)
        mProperties.Add("SaveAsEnabled", True)
        mProperties.Add("LoadEnabled", True)
        mProperties.Add("CloseEnabled", True)
        mProperties.Add("ProjectEnabled", True)
        mProperties.Add("SettingsEnabled", True)
    End Sub
End Class

Public Class Menu1StateInitial
    Inherits State

    Public Sub New()
        mProperties.Add("NewEnabled", True)
        mProperties.Add("SaveEnabled", False)
        mProperties.Add("SaveAsEnabled", False)
        mProperties.Add("LoadEnabled", True)
        mProperties.Add("CloseEnabled", False)
        mProperties.Add("ProjectEnabled", True)
        mProperties.Add("SettingsEnabled", False)
    End Sub
End Class

Public Class Menu1State
    Inherits ItemState


    Public Enum Menu1StateType
        Initial
        Loaded
    End Enum

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New Menu1StateInitial
    End Sub

    Public Overrides Sub GotoState(ByVal S As Integer)

        Select Case S
            Case Menu1StateType.Initial
                mState = New Menu1StateInitial
                mApplicationState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.Initial)
            Case Menu1StateType.Loaded
                mState = New Menu1StateLoaded
                ' Video settings become Loaded only when a video file name is set; an empty name
                ' keeps them Initial, so their controls stay disabled.
                If (ApplicationProxy.GetInstance.VideoFileName <> "") Then
                    mApplicationState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.Loaded)
                Else
                    mApplicationState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.Initial)
                End If
                mApplicationState.GotoState(ApplicationState.ItemType.LayoutSettings, LayoutSettingsState.LayoutSettingsStateType.Initial)
                mApplicationState.GotoState(ApplicationState.ItemType.PublicationSettings, PublicationSettingsState.PublicationSettingsStateType.Initial)
                ' Server settings always pass through WebServer first, then move to
                ' WebAndBroadcast when broadcasting is on; each step notifies the observer on its
                ' own.
                mApplicationState.GotoState(ApplicationState.ItemType.PublicationServerSettings, PublicationServerSettingsState.PublicationServerSettingsStateType.WebServer)
                If (ApplicationProxy.GetInstance.BroadcastEnabled) Then
                    mApplicationState.GotoState(ApplicationState.ItemType.PublicationServerSettings, PublicationServerSettingsState.PublicationServerSettingsStateType.WebAndBroadcast)
                End If
                ' Runs before EventChooser is reset to MultiPurpose.
                ApplicationProxy.GetInstance.SetEventState()
                mApplicationState.GotoState(ApplicationState.ItemType.EventChooser, EventChooserState.EventChooserStateType.MultiPurpose)
        End Select

        ' Sent after the cascade, so the menu refresh happens once every dependent item already
        ' holds its new flags.
        mObserver.UpdateItem(ApplicationState.ItemType.Menu1)
    End Sub

End Class
End Namespace
