' Filters events that match a wrapped predicate and begin strictly before a given time. This is
' the same test TimePredicate itself performs.
Namespace CollectionUtil


    Public Class BeginsBeforeTimePredicate
        Inherits TimePredicate


        Public Sub New(ByRef P As Predicate, ByVal time As Double)
            MyBase.New(P, time)
        End Sub
        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return mP.Predicate(O) And CType(O, raltadex.Events.BaseEvent).Begin < mTime
        End Function

    End Class

End Namespace
