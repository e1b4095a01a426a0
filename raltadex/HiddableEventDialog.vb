' BaseDialog plus requests to auto-hide a layer's next or previous event, with outcomes returned
' by reference.
Imports raltadex.Events
Public Interface HiddableEventDialog
    Inherits BaseDialog
    Event AutoHideNextEvent(ByVal l As Layout.Layer, ByRef operationSucceded As Boolean, ByRef createHideNextEvent As Boolean)
    Event AutoHidePreviousEvent(ByVal l As Layout.Layer, ByRef operationSucceded As Boolean)
End Interface
