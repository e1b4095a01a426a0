' Groups the URL-related filters. URLPredicate accepts URLEvent and all its subclasses, while
' URLEventPredicate accepts only URL events that are none of Flash, Image, Pdf or Text. The
' Unclosed variants pair one type test with the HideEvent check inherited from
' UnclosedEventPredicate, building a fresh type predicate on each call. AndAlso skips the
' dependency lookup whenever the type test fails.
Namespace CollectionUtil

    Public Class URLPredicate
        Inherits Predicate

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return TypeOf (O) Is raltadex.Events.URLEvent

        End Function


    End Class

    ''' <summary>
    ''' Only URL events outside the Flash, Image, Pdf and Text types pass. This is the set the event
    ''' chooser's HideURLEnabled looks for.
    ''' </summary>
    Public Class URLEventPredicate
        Inherits Predicate

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return Not TypeOf (O) Is raltadex.Events.FlashEvent And _
                    Not TypeOf (O) Is raltadex.Events.ImageEvent And _
                    Not TypeOf (O) Is raltadex.Events.PdfEvent And _
                    Not TypeOf (O) Is raltadex.Events.TextEvent And _
                    TypeOf (O) Is raltadex.Events.URLEvent
        End Function

    End Class

    Public Class UnclosedURLEventPredicate
        Inherits UnclosedEventPredicate


        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' AndAlso makes isClosed, which reads the event's Dependencies and needs a URLEvent, run
        ''' only after the type test has passed.
        ''' </summary>
        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Dim p As New URLEventPredicate
            Return p.Predicate(O) AndAlso Not isClosed(O)
        End Function

    End Class

    Public Class UnclosedURLPredicate
        Inherits UnclosedEventPredicate


        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Works like UnclosedURLEventPredicate but covers every URLEvent, subclasses included,
        ''' with no HideEvent dependency.
        ''' </summary>
        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Dim p As New URLPredicate
            Return p.Predicate(O) AndAlso Not isClosed(O)
        End Function

    End Class


    ''' <summary>
    ''' Accepts only objects of exactly the TextEvent class that have no HideEvent dependency.
    ''' Unlike UnclosedTextEventPredicate, it excludes PdfEvent.
    ''' </summary>
    Public Class UnclosedTextHTMLEventPredicate
        Inherits UnclosedEventPredicate

        Public Sub New()
            MyBase.new()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Dim p As New TypePredicate(New raltadex.Events.TextEvent)
            Return p.Predicate(O) AndAlso Not isClosed(O)
        End Function

    End Class


    ''' <summary>
    ''' Accepts Pdf and Text events, subclasses included, that have no HideEvent dependency.
    ''' </summary>
    Public Class UnclosedTextEventPredicate
        Inherits UnclosedEventPredicate

        Public Sub New()
            MyBase.new()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Dim p As New TextEventPredicate
            Return p.Predicate(O) AndAlso Not isClosed(O)
        End Function


    End Class

    ''' <summary>
    ''' Accepts Flash and Image events with no HideEvent dependency; the event chooser's
    ''' HideMMEnabled check uses it.
    ''' </summary>
    Public Class UnclosedMultimediaEventPredicate
        Inherits UnclosedEventPredicate


        Public Sub New()
            MyBase.new()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Dim p As New MultimediaEventPredicate
            Return p.Predicate(O) AndAlso Not isClosed(O)
        End Function

    End Class

    ''' <summary>
    ''' Accepts only objects of exactly the ImageEvent class that have no HideEvent dependency.
    ''' </summary>
    Public Class UnclosedImageEventPredicate
        Inherits UnclosedEventPredicate

        Public Sub New()
            MyBase.new()
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Dim p As New TypePredicate(New raltadex.Events.ImageEvent)
            Return p.Predicate(O) AndAlso Not isClosed(O)
        End Function

    End Class

End Namespace
