' Fills the shared dialog properties for .swf files and creates FlashEvent objects from URL
' events.
Namespace FileDialog
    <Serializable()> Public Class FlashDialog
        Inherits URLDialog
        Public Overrides Sub setDialogProperties(ByVal configurationAppSettings As System.Configuration.AppSettingsReader, ByVal Handle As IntPtr)
            ' GetValue throws if the key is missing from the application settings.
            mDialogProperties.DialogTitle = CType(configurationAppSettings.GetValue("LoadEmbedDialogFlash.Text", GetType(System.String)), String)
            mDialogProperties.EmbedButtonText = CType(configurationAppSettings.GetValue("LoadEmbedButton1Flash.Text", GetType(System.String)), String)
            mDialogProperties.OpenFileDialogFilename = ""
            mDialogProperties.OpenFileDialogFilter = "Flash files|*.swf"
            mDialogProperties.EventNamePrefix = "showswf_"
            ' The initial directory is set only when no last directory is recorded; otherwise the
            ' field keeps its previous value.
            If Me.mLastDirectory = "" Then
                mDialogProperties.OpenFileDialogInitialDirectory = New clsFolderBrowser().getSpecialFolder(Handle, raltadex.clsFolderBrowser.CSIDL.PERSONAL, False)
            End If
        End Sub
        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New raltadex.Events.FlashEvent(New raltadex.Events.URLEvent())
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As raltadex.Events.BaseEvent) As Object
            ' CType throws InvalidCastException when e is not a URLEvent.
            Return New raltadex.Events.FlashEvent(CType(e, raltadex.Events.URLEvent))
        End Function
    End Class
End Namespace
