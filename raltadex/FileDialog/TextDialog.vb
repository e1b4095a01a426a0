' Provides the URL-based dialog for text events loaded from HTML files. It sets localized title
' and button text from the application settings, an .html/.htm filter and the showtxt_ prefix.
' Unlike the image and PDF dialogs, its factories create TextEvent directly, and the second one
' requires a TextEvent argument.
Imports Microsoft.VisualBasic
Imports System.Configuration
Imports raltadex.Events

Namespace FileDialog


    <Serializable()> _
    Public Class TextDialog
        Inherits raltadex.FileDialog.URLDialog

        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' As in the sibling dialogs, the documents folder becomes the initial directory only while
        ''' LastDirectory is still empty.
        ''' </summary>
        Public Overrides Sub setDialogProperties(ByVal configurationAppSettings As System.Configuration.AppSettingsReader, ByVal handle As System.IntPtr)
            mDialogProperties.DialogTitle = CType(configurationAppSettings.GetValue("LoadEmbedDialogText.Text", GetType(System.String)), String)
            mDialogProperties.EmbedButtonText = CType(configurationAppSettings.GetValue("LoadEmbedButton1Text.Text", GetType(System.String)), String)
            mDialogProperties.OpenFileDialogFilename = ""
            mDialogProperties.OpenFileDialogFilter = "Text Html files|*.html;*.htm"
            mDialogProperties.EventNamePrefix = "showtxt_"
            If mLastDirectory = "" Then mDialogProperties.OpenFileDialogInitialDirectory = New raltadex.clsFolderBrowser().getSpecialFolder(handle, raltadex.clsFolderBrowser.CSIDL.PERSONAL, False)

        End Sub
        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New TextEvent
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New TextEvent(CType(e, TextEvent))
        End Function


    End Class


End Namespace
