' Matches objects of exactly the sample event's runtime class, excluding subclasses. The sample
' instance only carries its type.
Namespace CollectionUtil
    Public Class TypePredicate
        Inherits Predicate
        Protected mEvent As raltadex.Events.BaseEvent

        Public Sub New(ByRef e As raltadex.Events.BaseEvent)
            mEvent = e
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return (O.GetType Is mEvent.GetType)
        End Function

    End Class


End Namespace
