''' <summary>
''' The three hide classes add nothing to HideEvent; each copy constructor takes its own type.
''' </summary>
Public Class HideTextEvent
    Inherits Events.HideEvent
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal he As HideTextEvent)
        MyBase.New(he)
    End Sub
End Class
Public Class HideUrlEvent
    Inherits Events.HideEvent
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal he As HideUrlEvent)
        MyBase.New(he)
    End Sub
End Class
Public Class HideMultimediaEvent
    Inherits Events.HideEvent
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal he As HideMultimediaEvent)
        MyBase.New(he)
    End Sub
End Class
Namespace Events
    ''' <summary>
    ''' Composed event whose first dependency names the event that getHiddenEventName reports.
    ''' </summary>
    <Serializable()> Public Class HideEvent
        Inherits ComposedEvent
        Public Sub New()
            ' Uses an empty name, a begin of 0, a length of -1 and Nothing as the base's last
            ' argument. CheckIt therefore fails until a name and a dependency are set.
            MyBase.New("", 0, -1, Nothing)
        End Sub
        Public Sub New(ByVal e As HideEvent)
            MyBase.New(e)
        End Sub
        Public Sub New(ByVal Name As String, ByVal Begin As Double, Optional ByVal Length As Double = -1)
            MyBase.New(Name, Begin, Length, Nothing)
        End Sub
        Public Function CheckIt() As Boolean
            ' Needs a name and at least one dependency.
            Return (mName <> "") And (mDependencies.Count > 0)
        End Function
        Public Function getHiddenEventName() As String
            Dim mEnum As IEnumerator = Dependencies.GetEnumerator
            ' Only the first entry is used; with no dependencies the result is an empty string.
            If mEnum.MoveNext Then Return CStr(mEnum.Current)
            Return ""
        End Function

    End Class
End Namespace
