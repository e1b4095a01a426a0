' Accepts Flash, Image, Pdf, Text, URL and Hide events, including their subclasses. It is
' LayerUsingEventPredicate's list with HideEvent added.
Namespace CollectionUtil

    Public Class DirectlyAndUndirectlyLayerUsingEventPredicate
        Inherits Predicate

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return TypeOf (O) Is raltadex.Events.FlashEvent Or TypeOf (O) Is raltadex.Events.ImageEvent Or _
                   TypeOf (O) Is raltadex.Events.PdfEvent Or _
                   TypeOf (O) Is raltadex.Events.TextEvent Or TypeOf (O) Is raltadex.Events.URLEvent Or _
                   TypeOf (O) Is raltadex.Events.HideEvent
        End Function

    End Class

End Namespace
