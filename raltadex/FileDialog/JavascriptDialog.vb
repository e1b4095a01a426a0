' Provides an event dialog that produces JavascriptEvent objects, either new or built from a given
' event, which must be a JavascriptEvent. It sets no dialog properties of its own, and
' PointImgDialog extends it.
Imports Microsoft.VisualBasic
Imports raltadex.Events

Namespace FileDialog


    <Serializable()> _
    Public Class JavascriptDialog
        Inherits raltadex.FileDialog.BaseEventDialog

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New JavascriptEvent
        End Function

        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New JavascriptEvent(CType(e, JavascriptEvent))
        End Function
    End Class


End Namespace
