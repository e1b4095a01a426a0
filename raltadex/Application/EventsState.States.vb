' Defines the five flag sets the events item can be in, each constructor filling mProperties with
' the same five keys that ItemState.GetProperty later reads. VideoControlsEnabled is True in every
' set. Initial turns off preview, delete and both navigation flags. First enables only
' NextEnabled, Last only PreviousEnabled, LastOne neither and Any both, with preview and delete on
' in all four.
Namespace Application
''' <summary>
''' Same as EventsStateLast except PreviousEnabled is False, so neither navigation direction is
''' offered.
''' </summary>
Public Class EventsStateLastOne
    Inherits State

    Public Sub New()
        mProperties.Add("VideoControlsEnabled", True)
        mProperties.Add("PreviewEnabled", True)
        mProperties.Add("DeleteEnabled", True)
        mProperties.Add("NextEnabled", False)
        mProperties.Add("PreviousEnabled", False)
    End Sub
End Class

Public Class EventsStateLast
    Inherits State

    Public Sub New()
        mProperties.Add("VideoControlsEnabled", True)
        mProperties.Add("PreviewEnabled", True)
        mProperties.Add("DeleteEnabled", True)
        mProperties.Add("NextEnabled", False)
        mProperties.Add("PreviousEnabled", True)
    End Sub
End Class

Public Class EventsStateInitial
    Inherits State

    Public Sub New()
        mProperties.Add("VideoControlsEnabled", True)
        mProperties.Add("PreviewEnabled", False)
        mProperties.Add("DeleteEnabled", False)
        mProperties.Add("NextEnabled", False)
        mProperties.Add("PreviousEnabled", False)
    End Sub
End Class

Public Class EventsStateFirst
    Inherits State

    Public Sub New()
        mProperties.Add("VideoControlsEnabled", True)
        mProperties.Add("PreviewEnabled", True)
        mProperties.Add("DeleteEnabled", True)
        mProperties.Add("NextEnabled", True)
        mProperties.Add("PreviousEnabled", False)
    End Sub
End Class

Public Class EventsStateAny
    Inherits State

    Public Sub New()
        mProperties.Add("VideoControlsEnabled", True)
        mProperties.Add("PreviewEnabled", True)
        mProperties.Add("DeleteEnabled", True)
        mProperties.Add("NextEnabled", True)
        mProperties.Add("PreviousEnabled", True)
    End Sub
End Class
End Namespace
