' Provides the URL-based dialog for image events. It fills the shared dialog properties with
' localized title and button text read from the application settings, an image file filter, and
' the showimg_ name prefix for new events. Its factories wrap a URLEvent in an ImageEvent.
Imports Microsoft.VisualBasic
Imports System.Configuration
Imports raltadex.Events

Namespace FileDialog


    <Serializable()> _
    Public Class ImageDialog
        Inherits raltadex.FileDialog.URLDialog

        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' AppSettingsReader.GetValue throws when a key is absent, so both text keys must exist in
        ''' the configuration. The initial folder becomes the user's Pictures folder only while
        ''' LastDirectory is empty; otherwise the previous initial directory is left unchanged.
        ''' </summary>
        Public Overrides Sub setDialogProperties(ByVal configurationAppSettings As System.Configuration.AppSettingsReader, ByVal handle As System.IntPtr)
            mDialogProperties.DialogTitle = CType(configurationAppSettings.GetValue("LoadEmbedDialogImage.Text", GetType(System.String)), String)
            mDialogProperties.EmbedButtonText = CType(configurationAppSettings.GetValue("LoadEmbedButton1Image.Text", GetType(System.String)), String)
            mDialogProperties.OpenFileDialogFilename = ""
            mDialogProperties.OpenFileDialogFilter = "All supported images|*.gif;*.jpg;*.jpeg;*.bmp|Gif files|*.gif|Jpeg files|*.jpg|Bmp files|*.bmp"
            mDialogProperties.EventNamePrefix = "showimg_"
            If mLastDirectory = "" Then mDialogProperties.OpenFileDialogInitialDirectory = New raltadex.clsFolderBrowser().getSpecialFolder(handle, raltadex.clsFolderBrowser.CSIDL.MYPICTURES, False)

        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New ImageEvent(New URLEvent)
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New ImageEvent(CType(e, URLEvent))
        End Function


    End Class


End Namespace
