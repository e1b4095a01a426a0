' Contract for dialogs that add and edit events, reporting added or replaced events and
' event-chooser requests as events.
Imports raltadex.Events
Public Interface BaseDialog

    Event UpdateTypeEvent(ByVal oldE As BaseEvent, ByVal newE As Baseevent)
    Event AddTypeEvent(ByVal e As BaseEvent)
    Event ShowEventChooser()
    Sub AddOneEvent()
    Sub ShowTypedDialog(ByVal E As FileDialog.BaseEventDialog)
    Sub EditEvent(ByVal e As raltadex.Events.BaseEvent)

End Interface
