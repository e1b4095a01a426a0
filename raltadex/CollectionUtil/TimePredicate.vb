' Serves as the base for time filters by storing a wrapped predicate and a time. By default it
' matches events the wrapped predicate accepts that begin strictly before that time, and it casts
' each object to BaseEvent.
Namespace CollectionUtil
    Public Class TimePredicate
        Inherits Predicate

        Protected mP As Predicate
        Protected mTime As Double

        Public Sub New(ByRef P As Predicate, ByVal time As Double)
            mP = P
            mTime = time
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return mP.Predicate(O) And CType(O, raltadex.Events.BaseEvent).Begin < mTime
        End Function

    End Class
End Namespace
