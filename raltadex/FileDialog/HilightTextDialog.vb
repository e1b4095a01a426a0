Imports Microsoft.VisualBasic
Imports raltadex.Events

Namespace FileDialog


    ''' <summary>
    ''' Keeps JavascriptDialog's properties but creates and copies HilightTextEvent.
    ''' </summary>
    <Serializable()> _
    Public Class HilightTextDialog
        Inherits raltadex.FileDialog.JavascriptDialog

        Public Sub New()
            MyBase.new()
        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            ' Returns a fresh HilightTextEvent as Object, so this override keeps the same
            ' signature as the base dialog's version.
            Return New HilightTextEvent()
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            ' The argument must be a HilightTextEvent; CType throws InvalidCastException for any
            ' other BaseEvent, before the copy constructor runs.
            Return New HilightTextEvent(CType(e, HilightTextEvent))
        End Function


    End Class


End Namespace
