Imports Microsoft.VisualBasic

''' <summary>
''' The hide dialogs differ only in the event type they create and copy.
''' </summary>
Public Class HideUrlEventDialog

    Inherits FileDialog.HideDialog

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Returns a blank HideUrlEvent. HideDialog supplies everything else, so these two overrides
    ''' are what tie this class to its event type.
    ''' </summary>
    Public Overrides Function getCorrespondingEventInstance() As Object
        Return New HideUrlEvent
    End Function

    ''' <summary>
    ''' The argument must really be a HideUrlEvent. CType throws InvalidCastException for any other
    ''' BaseEvent, so a copy never silently changes type.
    ''' </summary>
    Public Overrides Function getCorrespondingEventInstance(ByVal e As Events.BaseEvent) As Object
        Return New HideUrlEvent(CType(e, HideUrlEvent))
    End Function

End Class

Public Class HideTextEventDialog

    Inherits FileDialog.HideDialog

    Public Sub New()
        MyBase.new()
    End Sub

    Public Overrides Function getCorrespondingEventInstance() As Object
        Return New HideTextEvent
    End Function

    ''' <summary>
    ''' Same contract as the URL variant, for HideTextEvent: any other event type fails the cast.
    ''' </summary>
    Public Overrides Function getCorrespondingEventInstance(ByVal e As Events.BaseEvent) As Object
        Return New HideTextEvent(CType(e, HideTextEvent))
    End Function

End Class

Public Class HideMultimediaEventDialog

    Inherits FileDialog.HideDialog

    Public Sub New()
        MyBase.new()
    End Sub

    Public Overrides Function getCorrespondingEventInstance() As Object
        Return New HideMultimediaEvent
    End Function

    ''' <summary>
    ''' Same rule for HideMultimediaEvent. A HideUrlEvent or HideTextEvent passed here fails the
    ''' cast.
    ''' </summary>
    Public Overrides Function getCorrespondingEventInstance(ByVal e As Events.BaseEvent) As Object
        Return New HideMultimediaEvent(CType(e, HideMultimediaEvent))
    End Function

End Class
