Imports Microsoft.VisualBasic
Imports System.Configuration
Imports raltadex.Events

Namespace FileDialog


    <Serializable()> _
    Public Class IncrustationDialog
        Inherits raltadex.FileDialog.BaseEventDialog

        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Shares the settings keys, filter and showimg_ prefix with ImageDialog. The initial
        ''' directory is reset to My Pictures on every call, because there is no last-directory
        ''' check.
        ''' </summary>
        Public Overrides Sub setDialogProperties(ByVal configurationAppSettings As System.Configuration.AppSettingsReader, ByVal handle As System.IntPtr)
            ' AppSettingsReader.GetValue raises InvalidOperationException when the key is absent
            ' from the configuration, so both keys must exist before this dialog is configured.
            mDialogProperties.DialogTitle = CType(configurationAppSettings.GetValue("LoadEmbedDialogImage.Text", GetType(System.String)), String)
            mDialogProperties.EmbedButtonText = CType(configurationAppSettings.GetValue("LoadEmbedButton1Image.Text", GetType(System.String)), String)
            ' Cleared on every call so that a filename from an earlier use does not carry over
            ' into the next one.
            mDialogProperties.OpenFileDialogFilename = ""
            ' Four description|pattern pairs. Only the first lists *.jpeg, so the "Jpeg files"
            ' entry matches *.jpg but not *.jpeg.
            mDialogProperties.OpenFileDialogFilter = "All supported images|*.gif;*.jpg;*.jpeg;*.bmp|Gif files|*.gif|Jpeg files|*.jpg|Bmp files|*.bmp"
            mDialogProperties.EventNamePrefix = "showimg_"
            ' The initial directory is looked up again on each call from the handle passed in.
            mDialogProperties.OpenFileDialogInitialDirectory = New raltadex.clsFolderBrowser().getSpecialFolder(handle, raltadex.clsFolderBrowser.CSIDL.MYPICTURES, False)
        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New IncrustationEvent()
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            ' Any event other than an IncrustationEvent makes the cast throw before the copy is
            ' made.
            Return New IncrustationEvent(CType(e, IncrustationEvent))
        End Function


    End Class


End Namespace
