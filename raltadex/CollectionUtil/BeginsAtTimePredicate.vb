' Filters events that match a wrapped predicate and begin at a given time, within a tolerance.
' With time 5 and precision 0.01, a Begin of 5.005 matches but 5.02 does not. An exact match
' passes even with precision 0.
Namespace CollectionUtil

    Public Class BeginsAtTimePredicate
        Inherits TimePredicate

        Private mPrecision As Double

        Public Sub New(ByRef P As Predicate, ByVal time As Double, ByVal precision As Double)
            MyBase.New(P, time)
            mPrecision = precision
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return mP.Predicate(O) And (CType(O, raltadex.Events.BaseEvent).Begin = mTime Or _
                Math.Abs(CType(O, raltadex.Events.BaseEvent).Begin - mTime) < mPrecision)
        End Function

    End Class

End Namespace
