' Accepts Flash and Image events and their subclasses. UnclosedMultimediaEventPredicate builds on
' it to find open multimedia events.
Namespace CollectionUtil

    Public Class MultimediaEventPredicate
        Inherits Predicate

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return TypeOf (O) Is raltadex.Events.FlashEvent Or TypeOf (O) Is raltadex.Events.ImageEvent

        End Function

    End Class

End Namespace
