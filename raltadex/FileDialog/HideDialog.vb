' Provides an event dialog for HideEvent. One factory returns a new empty hide event; the other
' builds one from a given event, which must be a HideEvent or the cast fails.
Imports Microsoft.VisualBasic
Imports raltadex.Events

Namespace FileDialog


    <Serializable()> _
    Public Class HideDialog
        Inherits BaseEventDialog

        Public Sub New()
            MyBase.New()

        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New HideEvent()
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New HideEvent(CType(e, HideEvent))
        End Function


    End Class

End Namespace
