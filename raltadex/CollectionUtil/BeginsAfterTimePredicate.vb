' Filters events that match a wrapped predicate and begin strictly after a given time. An event
' beginning exactly at that time is rejected.
Namespace CollectionUtil

    Public Class BeginsAfterTimePredicate
        Inherits TimePredicate

        Public Sub New(ByRef P As Predicate, ByVal time As Double)
            MyBase.New(P, time)
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return mP.Predicate(O) And CType(O, raltadex.Events.BaseEvent).Begin > mTime
        End Function

    End Class

End Namespace
