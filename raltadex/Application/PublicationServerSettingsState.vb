' Controls which server settings can be edited: web server settings are enabled in both states,
' while broadcast settings are enabled only in WebAndBroadcast. The item starts in WebServer.
' GotoState builds a fresh flag set for the requested value and notifies the
' PublicationServerSettings item, keeping the current set when the value matches neither case.
Namespace Application
Public Class PublicationServerSettingsStateWebServer
    Inherits State

    Public Sub New()
        mProperties.Add("BroadCastSettingsEnabled", False)
        mProperties.Add("WebServerSettingsEnabled", True)
    End Sub
End Class

Public Class PublicationServerSettingsStateWebAndBroadcast
    Inherits State

    Public Sub New()
        mProperties.Add("BroadCastSettingsEnabled", True)
        mProperties.Add("WebServerSettingsEnabled", True)
    End Sub
End Class

Public Class PublicationServerSettingsState
    Inherits ItemState

    Public Enum PublicationServerSettingsStateType
        WebServer
        WebAndBroadcast
    End Enum

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New PublicationServerSettingsStateWebServer
    End Sub

    Public Overrides Sub GotoState(ByVal S As Integer)

        Select Case S
            Case PublicationServerSettingsStateType.WebServer
                mState = New PublicationServerSettingsStateWebServer
            ' Menu1State selects this state only when broadcasting is enabled.
            Case PublicationServerSettingsStateType.WebAndBroadcast
                mState = New PublicationServerSettingsStateWebAndBroadcast
        End Select

        mObserver.UpdateItem(ApplicationState.ItemType.PublicationServerSettings)
    End Sub

End Class
End Namespace
