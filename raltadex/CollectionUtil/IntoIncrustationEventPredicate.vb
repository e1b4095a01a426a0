' Matches events of exactly the IncrustationEvent class whose span strictly contains a time. With
' time 5, an event with Begin 3 and Length 4 matches because 3 < 5 < 7. An event beginning or
' ending at 5 does not.
Namespace CollectionUtil


    Public Class IntoIncrustationEventPredicate
        Inherits Predicate
        Private mP As Predicate
        Private mTime As Double

        Public Sub New(ByVal time As Double)
            mP = New TypePredicate(New raltadex.Events.IncrustationEvent)
            mTime = time
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return mP.Predicate(O) And CType(O, raltadex.Events.BaseEvent).Begin < mTime _
                   And CType(O, raltadex.Events.BaseEvent).Begin + CType(O, raltadex.Events.BaseEvent).Length > mTime
        End Function

    End Class

End Namespace
