' Serves as the base dialog for URL-backed events, which the image, PDF and text dialogs extend.
' It keeps a last directory and uses it to decide whether setDialogProperties resets the file
' dialog's initial folder to the user's documents folder. Its own factories create plain URLEvent
' objects.
Imports Microsoft.VisualBasic
Imports System.Configuration
Imports raltadex.Events

Namespace FileDialog


    <Serializable()> _
    Public Class URLDialog
        Inherits raltadex.FileDialog.BaseEventDialog

        ''' <summary>
        ''' Starts as an empty string, which setDialogProperties here and in the subclasses treats
        ''' as no directory chosen yet. It is typed Object but written through the String property.
        ''' </summary>
        Protected mLastDirectory As Object

        Public Sub New()
            MyBase.New()
            mLastDirectory = ""
        End Sub

        Public Overrides Sub setDialogProperties(ByVal configurationAppSettings As System.Configuration.AppSettingsReader, ByVal handle As System.IntPtr)
            mDialogProperties.OpenFileDialogFilename = ""
            mDialogProperties.OpenFileDialogFilter = ""
            mDialogProperties.EventNamePrefix = "URL_0000"
            If mLastDirectory = "" Then mDialogProperties.OpenFileDialogInitialDirectory = New raltadex.clsFolderBrowser().getSpecialFolder(handle, raltadex.clsFolderBrowser.CSIDL.PERSONAL, False)

        End Sub
        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New URLEvent
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New URLEvent(CType(e, URLEvent))
        End Function

        Public Property LastDirectory() As String
            Get
                Return mLastDirectory
            End Get
            Set(ByVal Value As String)
                mLastDirectory = Value
            End Set
        End Property
    End Class

End Namespace
