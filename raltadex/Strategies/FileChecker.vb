' Check walks the project's URL events, and for each one whose file no longer exists it records a
' line in mMessage and removes the event along with its dependencies. After the walk, a single
' FileMissingException carrying every recorded line is thrown. All missing files are therefore
' dropped before the caller hears about any of them.
Imports raltadex.Application
Imports raltadex.Events
Imports raltadex.Exceptions
Imports raltadex.CollectionUtil


Namespace Strategies


Public Class FileChecker
	Implements Checker

    Private mMessage As String

    Public Sub Check() Implements Checker.Check
        Dim e As IEnumerator = ApplicationProxy.GetInstance().Events.GetEnumeratorWithPredicate(New TypePredicate(New URLEvent()))

        Dim generateException As Boolean = False
        While (e.MoveNext())
            If Not ((CType(e.Current, URLEvent)).File.exists()) Then
                generateException = True
                mMessage &= "- " & CType(e.Current, URLEvent).File.Path & " ( " & CType(e.Current, URLEvent).Name & " )" & vbCrLf
                DelEvent(CType(e.Current, BaseEvent))
                ' Deleting changes the collection, so the enumerator is rebuilt from the start;
                ' events already found present are checked again.
                e = ApplicationProxy.GetInstance().Events.GetEnumeratorWithPredicate(New TypePredicate(New URLEvent()))
            End If
        End While

        If (generateException) Then
            Throw New FileMissingException(mMessage)
        End If

    End Sub

    Private Sub DelEvent(ByVal e As BaseEvent)
        Try
            ApplicationProxy.GetInstance().Events.DelDependencies(e)
            ApplicationProxy.GetInstance().Events.SetCurrentNextTo(e)
            ApplicationProxy.GetInstance().Events.DelEvent(e)
        Catch e1 As NoSuchEventException
            MsgBox("No such event : " + e1.Message)
        End Try
    End Sub
End Class
End Namespace
