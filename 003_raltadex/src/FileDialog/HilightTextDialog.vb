Imports Microsoft.VisualBasic
Imports raltadex.Events

Namespace FileDialog


    ''' <summary>
    ''' Only the parameterless factory is overridden. Copying uses JavascriptDialog's overload and
    ''' therefore yields a JavascriptEvent.
    ''' </summary>
    <Serializable()> _
    Public Class HilightTextDialog
        Inherits raltadex.FileDialog.JavascriptDialog

        Public Sub New()
            MyBase.new()
        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New HilightTextEvent()
        End Function


    End Class


End Namespace
