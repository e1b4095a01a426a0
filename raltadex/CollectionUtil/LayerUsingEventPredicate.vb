' Accepts Flash, Image, Pdf, Text and URL events, subclasses included; other kinds such as
' HideEvent fail. It checks type only and involves no time.
Namespace CollectionUtil
    Public Class LayerUsingEventPredicate
        Inherits Predicate

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return TypeOf (O) Is raltadex.Events.FlashEvent Or TypeOf (O) Is raltadex.Events.ImageEvent Or _
                   TypeOf (O) Is raltadex.Events.PdfEvent Or _
                   TypeOf (O) Is raltadex.Events.TextEvent Or TypeOf (O) Is raltadex.Events.URLEvent
        End Function

    End Class


End Namespace
