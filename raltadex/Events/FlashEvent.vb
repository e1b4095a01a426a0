' Adds no state or behavior to URLEvent: each constructor passes its arguments, either an event to
' copy or name, begin, local file, layer and optional length, to the base class.
Imports raltadex.fileutil
Imports raltadex.Layout

Namespace Events
<Serializable()> _
Public Class FlashEvent
    Inherits URLEvent

    Public Sub New()

    End Sub

    Public Sub New(ByVal e As URLEvent)
        MyBase.New(e)
    End Sub

    Public Sub New(ByVal Name As String, _
        ByVal Begin As Double, _
        ByVal File As LocalFile, _
        ByVal Layer As Layer, _
        Optional ByVal Length As Double = -1)

        MyBase.New(Name, Begin, File, Layer, Length)

    End Sub

End Class
End Namespace
