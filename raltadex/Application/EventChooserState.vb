' Computes which event actions the event chooser offers, based on the events already placed at the
' application's current position. There is a single state, MultiPurpose, whose flags start at
' fixed defaults. GotoState(MultiPurpose) recomputes them by filtering ApplicationProxy's event
' collection with CollectionUtil predicates, then asks the observer to refresh the EventChooser
' item. Each check only asks whether the filtered enumerator yields a first element.
Namespace Application

    ''' <summary>
    ''' EventChooserState.GotoState never recomputes ShowEventsEnabled, so that flag keeps the
    ''' default set here.
    ''' </summary>
    Public Class EventChooserStateMultiPurpose
        Inherits State

        Public Sub New()
            MyBase.New()
            mProperties.Add("ShowEventsEnabled", True)
            mProperties.Add("PointImageEnabled", False)
            mProperties.Add("HilightTextEnabled", False)
            mProperties.Add("HideMMEnabled", False)
            mProperties.Add("HideTextEnabled", False)
            mProperties.Add("HideURLEnabled", False)
            mProperties.Add("IncrustationEnabled", True)
        End Sub

        ''' <summary>
        ''' Overwrites the named flag; EventChooserState.GotoState calls it after each
        ''' recomputation.
        ''' </summary>
        Public Function SetProperty(ByVal name As String, ByVal Value As Boolean)
            mProperties.Item(name) = Value
        End Function

    End Class

    Public Class EventChooserState
        Inherits ItemState

        Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
            MyBase.New(AppState, Obs)
            Me.mState = New EventChooserStateMultiPurpose
        End Sub

        Public Overrides Sub GotoState(ByVal S As Integer)
            ' The cast holds because the constructor installs a MultiPurpose state and nothing in
            ' this class replaces it.
            Dim state As EventChooserStateMultiPurpose = mState
            Select Case S
                Case EventChooserStateType.MultiPurpose
                    state.SetProperty("PointImageEnabled", PointImageEnabled())
                    state.SetProperty("HilightTextEnabled", HilightTextEnabled())
                    state.SetProperty("HideMMEnabled", HideMMEnabled())
                    state.SetProperty("HideTextEnabled", HideTextEnabled())
                    state.SetProperty("HideURLEnabled", HideURLEnabled())
                    state.SetProperty("IncrustationEnabled", IncrustationEnabled())
            End Select

            ' The observer is notified even when S matches no case.
            mObserver.UpdateItem(ApplicationState.ItemType.EventChooser)
        End Sub


        ''' <summary>
        ''' Returns True when an event of exactly the ImageEvent class began at or before the
        ''' current position and its first HideEvent dependency, if any, begins after that position.
        ''' Example: at position 10, an image beginning at 10 whose hide begins at 12 counts.
        ''' TypePredicate excludes subclasses of ImageEvent.
        ''' </summary>
        Private Function PointImageEnabled() As Boolean
            Dim app As ApplicationProxy = ApplicationProxy.GetInstance()

            Dim p1 As CollectionUtil.Predicate = New CollectionUtil.TypePredicate(New raltadex.Events.ImageEvent)
            Dim p2 As New CollectionUtil.UnclosedAtTimePredicate(p1, app.CurrentPosition)
            Return app.Events.GetEnumeratorWithPredicate(p2).MoveNext()

        End Function

        ''' <summary>
        ''' Applies the same test as PointImageEnabled to TextEvent instances.
        ''' </summary>
        Private Function HilightTextEnabled() As Boolean
            Dim app As ApplicationProxy = ApplicationProxy.GetInstance()

            Dim p1 As CollectionUtil.Predicate = New CollectionUtil.TypePredicate(New raltadex.Events.TextEvent)
            Dim p2 As New CollectionUtil.UnclosedAtTimePredicate(p1, app.CurrentPosition)
            Return app.Events.GetEnumeratorWithPredicate(p2).MoveNext()

        End Function

        ''' <summary>
        ''' Applies a stricter test than PointImageEnabled: a Flash or Image event must begin
        ''' strictly before the current position and have no HideEvent dependency at any time. With
        ''' the image at 10, hide at 12 and position 10, this returns False on both counts.
        ''' </summary>
        Private Function HideMMEnabled() As Boolean
            Dim app As ApplicationProxy = ApplicationProxy.GetInstance()

            Dim p1 As CollectionUtil.Predicate = New CollectionUtil.UnclosedMultimediaEventPredicate()
            Return app.Events.GetEnumeratorWithPredicate(New CollectionUtil.TimePredicate(p1, app.CurrentPosition)).MoveNext()
        End Function

        ''' <summary>
        ''' Applies the same test as HideMMEnabled to PdfEvent and TextEvent objects.
        ''' </summary>
        Private Function HideTextEnabled() As Boolean
            Dim app As ApplicationProxy = ApplicationProxy.GetInstance()

            Dim p1 As CollectionUtil.Predicate = New CollectionUtil.UnclosedTextEventPredicate
            Return app.Events.GetEnumeratorWithPredicate(New CollectionUtil.TimePredicate(p1, app.CurrentPosition)).MoveNext()
        End Function

        ''' <summary>
        ''' Applies the same test as HideMMEnabled to URL events that are none of Flash, Image, Pdf
        ''' or Text.
        ''' </summary>
        Private Function HideURLEnabled() As Boolean
            Dim app As ApplicationProxy = ApplicationProxy.GetInstance()

            Dim p1 As CollectionUtil.Predicate = New CollectionUtil.UnclosedURLEventPredicate
            Return app.Events.GetEnumeratorWithPredicate(New CollectionUtil.TimePredicate(p1, app.CurrentPosition)).MoveNext
        End Function

        ''' <summary>
        ''' Returns True whatever events exist.
        ''' </summary>
        Private Function IncrustationEnabled() As Boolean
            Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
            Return True

        End Function

        Public Enum EventChooserStateType
            MultiPurpose
        End Enum
    End Class

End Namespace
