' Subclasses the incrustation dialog so that its factories produce TextIncrustationEvent objects,
' either new or built from a given event. The given event must be a TextIncrustationEvent or the
' cast fails.
Imports Microsoft.VisualBasic
Imports raltadex.Events
Imports raltadex.FileDialog


Namespace FileDialog

    <Serializable()> _
    Public Class TextIncrustationDialog
        Inherits raltadex.FileDialog.IncrustationDialog


        Public Sub New()
            MyBase.New()

        End Sub

        Public Overrides Function getCorrespondingEventInstance() As Object
            Return New TextIncrustationEvent
        End Function
        Public Overrides Function getCorrespondingEventInstance(ByVal e As BaseEvent) As Object
            Return New TextIncrustationEvent(CType(e, TextIncrustationEvent))
        End Function


    End Class


End Namespace
