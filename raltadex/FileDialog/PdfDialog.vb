' Provides the URL-based dialog for PDF events. It sets localized title and button text from the
' application settings, a PDF-only file filter and the showpdf_ name prefix. It starts browsing in
' the user's documents folder while no directory is remembered. Its factories wrap a URLEvent in a
' PdfEvent.
Imports Microsoft.VisualBasic
Imports System.Configuration
Imports raltadex.Events
Imports raltadex.FileDialog



Namespace FileDialog

    <Serializable()> _
    Public Class PdfDialog
        Inherits raltadex.FileDialog.URLDialog

        ''' <summary>
        ''' Holds the size cap this dialog reports through ContentSizeLimit in place of the base
        ''' class's value. It is Protected, so subclasses can reuse it.
        ''' </summary>
        Protected Const CONTENT_SIZE_LIMIT As Integer = 102400

        Public Sub New()
            MyBase.New()

        End Sub

        Public Overrides Sub setDialogProperties(ByVal configurationAppSettings As System.Configuration.AppSettingsReader, ByVal handle As System.IntPtr)
            mDialogProperties.DialogTitle = CType(configurationAppSettings.GetValue("LoadEmbedDialogPdf.Text", GetType(System.String)), String)
            mDialogProperties.EmbedButtonText = CType(configurationAppSettings.GetValue("LoadEmbedButton1Pdf.Text", GetType(System.String)), String)
            mDialogProperties.OpenFileDialogFilename = ""
            mDialogProperties.OpenFileDialogFilter = "Pdf files|*.pdf"
            mDialogProperties.EventNamePrefix = "showpdf_"
            If mLastDirectory = "" Then mDialogProperties.OpenFileDialogInitialDirectory = New raltadex.clsFolderBrowser().getSpecialFolder(handle, raltadex.clsFolderBrowser.CSIDL.PERSONAL, False)
        End Sub
        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New PdfEvent(New URLEvent)
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New PdfEvent(CType(e, URLEvent))
        End Function

        ''' <summary>
        ''' Overrides the base limit, so PDF content is measured against CONTENT_SIZE_LIMIT rather
        ''' than the inherited value.
        ''' </summary>
        Public Overrides ReadOnly Property ContentSizeLimit() As Integer
            Get
                Return CONTENT_SIZE_LIMIT
            End Get
        End Property

    End Class


End Namespace
