' Matches objects whose class derives from the sample's class or is a base class of it.
' IsSubclassOf is false for equal types, so an object of the very same class fails.
Namespace CollectionUtil


    Public Class InheritedTypePredicate
        Inherits TypePredicate

        Public Sub New(ByRef e As raltadex.Events.BaseEvent)
            MyBase.New(e)
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return O.GetType.IsSubclassOf(mEvent.GetType) Or mEvent.GetType.IsSubclassOf(O.GetType)
        End Function

    End Class

End Namespace
