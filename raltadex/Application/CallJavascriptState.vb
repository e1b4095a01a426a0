' Models the call-JavaScript dialog as a small state machine. Each State subclass fixes which
' controls are enabled, and CallJavascriptState swaps between them. GotoState builds a fresh state
' object for the requested code and then tells the observer to refresh the CallJavascriptDialog
' item, so readers see the new flags through ApplicationState.GetProperty.
Namespace Application

    ''' <summary>
    ''' Holds the starting flags, used both by the constructor and by GotoState(Initial).
    ''' </summary>
    Public Class CallJavascriptStateInitial
        Inherits State

        Public Sub New()
            MyBase.New()
            mProperties.Add("CallJavascriptEnabled", True)
            mProperties.Add("CallJavascriptExistingEnabled", False)
        End Sub

    End Class

    ''' <summary>
    ''' Holds the same flags as the initial state, except that the existing-call option is also on.
    ''' </summary>
    Public Class CallJavascriptStateExisting
        Inherits State

        Public Sub New()
            MyBase.New()
            mProperties.Add("CallJavascriptEnabled", True)
            mProperties.Add("CallJavascriptExistingEnabled", True)
        End Sub

    End Class

    Public Class CallJavascriptStateCustom
        Inherits State

        Public Sub New()
            MyBase.New()
            mProperties.Add("CallJavascriptCustomEnabled", True)
            mProperties.Add("CallJavascriptExistingEnabled", False)
        End Sub

    End Class

    Public Class CallJavascriptState
        Inherits ItemState

        Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
            MyBase.New(AppState, Obs)
            Me.mState = New CallJavascriptStateInitial
        End Sub

        ''' <summary>
        ''' Each call replaces mState with a new instance, so any flag changed on the old object is
        ''' dropped. A code other than Initial or Existing keeps the current state, yet the observer
        ''' is still notified.
        ''' </summary>
        Public Overrides Sub GotoState(ByVal S As Integer)
            Select Case S
                Case CallJavascriptStateType.Initial
                    mState = New CallJavascriptStateInitial
                Case CallJavascriptStateType.Existing
                    mState = New CallJavascriptStateExisting
            End Select
            mObserver.UpdateItem(ApplicationState.ItemType.CallJavascriptDialog)
        End Sub

        Public Enum CallJavascriptStateType
            Initial
            Existing
        End Enum


    End Class

End Namespace
