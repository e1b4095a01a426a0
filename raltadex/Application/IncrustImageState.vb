' Models the incrust image dialog as three flag sets. Initial disables both the chosen-image and
' transparency controls, Choosen enables only the chosen-image one, and Transparency enables both.
' IncrustImageState starts in Initial, and GotoState replaces the set with a new instance for the
' requested IncrustImageStateType before notifying the observer for IncrustImageDialog.
Namespace Application
Public Class IncrustImageStateTransparency
    Inherits State

    Public Sub New()
        mProperties.Add("IncrustImageChoosenEnabled", True)
        mProperties.Add("IncrustImageTransparencyEnabled", True)
    End Sub
End Class

Public Class IncrustImageStateInitial
    Inherits State

    Public Sub New()
        mProperties.Add("IncrustImageChoosenEnabled", False)
        mProperties.Add("IncrustImageTransparencyEnabled", False)
    End Sub
End Class

Public Class IncrustImageStateChoosen
    Inherits State

    Public Sub New()
        mProperties.Add("IncrustImageChoosenEnabled", True)
        mProperties.Add("IncrustImageTransparencyEnabled", False)
    End Sub
End Class

Public Class IncrustImageState
    Inherits ItemState


    Public Enum IncrustImageStateType
        Initial
        Choosen
        Transparency
    End Enum

    Public Sub New(ByRef AppState As ApplicationState, ByRef Obs As Observer)
        MyBase.New(AppState, Obs)
        mState = New IncrustImageStateInitial
    End Sub

    ''' <summary>
    ''' S is compared against the enum's values 0 to 2; any other value leaves mState as it was, yet
    ''' the dialog is still notified.
    ''' </summary>
    Public Overrides Sub GotoState(ByVal S As Integer)

        Select Case S
            Case IncrustImageStateType.Initial
                mState = New IncrustImageStateInitial
            Case IncrustImageStateType.Choosen
                mState = New IncrustImageStateChoosen
            Case IncrustImageStateType.Transparency
                mState = New IncrustImageStateTransparency
        End Select

        mObserver.UpdateItem(ApplicationState.ItemType.IncrustImageDialog)
    End Sub

End Class
End Namespace
