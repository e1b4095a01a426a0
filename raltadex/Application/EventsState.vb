' Holds the events item's current flag set, starting from EventsStateInitial. GotoState takes an
' EventsStateType value as an integer and swaps in a fresh flag set before telling the observer to
' refresh the Events item, so the observer reads the new flags. A value matching no case keeps the
' old set but still triggers the refresh.
Imports raltadex.Application.IncrustImageState
Imports Microsoft.VisualBasic

Namespace Application

    Public Class EventsState
        Inherits ItemState


        Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
            MyBase.New(AppState, Obs)
            Me.mState = New EventsStateInitial
        End Sub

        Public Overrides Sub GotoState(ByVal S As Integer)
            Select Case S
                Case EventsStateType.Any : mState = New EventsStateAny
                Case EventsStateType.First : mState = New EventsStateFirst
                Case EventsStateType.Initial : mState = New EventsStateInitial
                Case EventsStateType.Last : mState = New EventsStateLast
                Case EventsStateType.LastOne : mState = New EventsStateLastOne
            End Select
            mObserver.UpdateItem(ApplicationState.ItemType.Events)
        End Sub

        Public Enum EventsStateType
            Initial
            First
            Last
            LastOne
            Any
        End Enum

    End Class

End Namespace
