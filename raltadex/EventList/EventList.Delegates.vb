' Callback signatures that supply an icon or an icon index for a row.
Namespace EventList
Public Delegate Function delegateGetIconStreamForRow(ByVal row As Integer) As Icon
Public Delegate Function delegateGetIconIndexForRow(ByVal row As Integer) As Integer

End Namespace
