' Extends JavascriptDialog to produce PointImageEvent objects instead of plain JavascriptEvent
' ones. The second factory requires its argument to be a PointImageEvent, or the cast fails.
Imports Microsoft.VisualBasic
Imports raltadex.Events
Imports raltadex.FileDialog


Namespace FileDialog

    <Serializable()> _
    Public Class PointImgDialog
        Inherits JavascriptDialog

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New PointImageEvent
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New PointImageEvent(CType(e, PointImageEvent))
        End Function


    End Class


End Namespace
