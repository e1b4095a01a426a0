' Gives file-based event dialogs a common shape. A subclass fills the FileDialogProperty structure
' in setDialogProperties and returns its own event type from getCorrespondingEventInstance. The
' defaults here set nothing and return plain BaseEvent objects.
Namespace FileDialog
    Public Class BaseEventDialog
        Protected mDialogProperties As FileDialogProperty

        Public Structure FileDialogProperty
            Public DialogTitle As String
            Public EmbedButtonText As String
            Public OpenFileDialogFilename As String
            Public OpenFileDialogFilter As String
            Public EventNamePrefix As String
            Public OpenFileDialogInitialDirectory As String
        End Structure
        Public Overridable Sub setDialogProperties(ByVal configurationAppSettings As System.Configuration.AppSettingsReader, ByVal Handle As IntPtr)
            'warning: BaseEventDialog.setDialogProperties not implemented by inheriting classes.
        End Sub

        Public ReadOnly Property FileDialogProperties() As FileDialogProperty
            Get
                ' Returns a copy of the structure, so changing a field of the result does not
                ' change the dialog.
                Return mDialogProperties
            End Get
        End Property

        Public Overridable Function getCorrespondingEventInstance() As Object
            Return New raltadex.Events.BaseEvent
        End Function
        Public Overridable Function getCorrespondingEventInstance(ByVal e As raltadex.Events.BaseEvent) As Object
            Return New raltadex.Events.BaseEvent(e)
        End Function
        Public Overridable ReadOnly Property ContentSizeLimit() As Integer
            Get
                ' Gives -1 unless a subclass overrides this property.
                Return CONTENT_SIZE_LIMIT
            End Get
        End Property
        Protected Const CONTENT_SIZE_LIMIT As Integer = -1
    End Class
End Namespace
