' Accepts Pdf and Text events and their subclasses, so PDF documents are grouped with text in the
' unclosed-text check.
Namespace CollectionUtil

    Public Class TextEventPredicate
        Inherits Predicate

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return TypeOf (O) Is raltadex.Events.PdfEvent Or TypeOf (O) Is raltadex.Events.TextEvent
        End Function

    End Class

End Namespace
