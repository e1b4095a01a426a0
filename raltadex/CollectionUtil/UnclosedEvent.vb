' Decides whether an event has been closed by a HideEvent, either at any time or relative to a
' given moment. Each event lists its dependencies by name. Both checks resolve each name through
' the application's event collection and test whether the result is a HideEvent.
Namespace CollectionUtil


    ''' <summary>
    ''' Subclasses supply the type test and call isClosed. An event counts as closed when any
    ''' dependency names a HideEvent, whatever that event's time; an event with no dependencies is
    ''' open.
    ''' </summary>
    Public MustInherit Class UnclosedEventPredicate
        Inherits Predicate

        Protected Function isClosed(ByVal e As raltadex.Events.URLEvent) As Boolean
            Dim app As raltadex.Application.ApplicationProxy = raltadex.Application.ApplicationProxy.GetInstance()

            Dim iter As IEnumerator = e.Dependencies.GetEnumerator()
            While iter.MoveNext
                If TypeOf (app.Events.GetEventByName(CType(iter.Current, String))) Is raltadex.Events.HideEvent Then
                    Return True
                End If
            End While
            Return False
        End Function


    End Class


    ''' <summary>
    ''' Matches events the wrapped predicate accepts that have begun by the time and are not yet
    ''' hidden. Example: at time 10, an event with Begin 8 and a hide at 12 matches. With the hide
    ''' at 10 it does not, because the hide must begin strictly after the time.
    ''' </summary>
    Public Class UnclosedAtTimePredicate
        Inherits Predicate

        Private mP As Predicate
        Private mTime As Double
        Public Sub New(ByRef P As Predicate, ByVal time As Double)
            mP = P
            mTime = time
        End Sub

        Public Overrides Function Predicate(ByVal O As Object) As Boolean
            Return mP.Predicate(O) AndAlso (CType(O, raltadex.Events.BaseEvent).Begin <= mTime And _
                                                isStillActive(O))
        End Function

        ''' <summary>
        ''' Only the first HideEvent found among the dependencies decides the result. If none is
        ''' found, the event is active.
        ''' </summary>
        Private Function isStillActive(ByVal e As raltadex.Events.URLEvent) As Boolean
            Dim app As raltadex.Application.ApplicationProxy = raltadex.Application.ApplicationProxy.GetInstance()

            Dim iter As IEnumerator = e.Dependencies.GetEnumerator()
            While iter.MoveNext
                If TypeOf (app.Events.GetEventByName(CType(iter.Current, String))) Is raltadex.Events.HideEvent Then
                    If app.Events.GetEventByName(CType(iter.Current, String)).Begin > mTime Then
                        Return True
                    Else : Return False
                    End If
                End If
            End While
            Return True
        End Function

    End Class

End Namespace
