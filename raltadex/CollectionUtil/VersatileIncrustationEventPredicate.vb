' Accepts IncrustationEvent and TextIncrustationEvent objects, subclasses included, so both kinds
' of incrustation can be handled together.
Namespace CollectionUtil


    Public Class VersatileIncrustationEventPredicate
        Inherits Predicate

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return TypeOf (O) Is raltadex.Events.IncrustationEvent Or TypeOf (O) Is raltadex.Events.TextIncrustationEvent
        End Function

    End Class

End Namespace
