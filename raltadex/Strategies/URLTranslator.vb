' Sets the URL of each URL event that has a non-empty file path to contents/ plus the file's name,
' so the page points into a contents folder; events without a path keep their URL.
Namespace Strategies

  Public Class URLTranslator

    Public Sub Translate()
      Dim oEventIterator As IEnumerator

      oEventIterator = Application.ApplicationProxy.GetInstance.Events.GetEnumeratorWithPredicate(New CollectionUtil.URLPredicate)
      While oEventIterator.MoveNext
        If CType(oEventIterator.Current, Events.URLEvent).File.Path <> "" Then
          Dim fi As IO.FileInfo = New IO.FileInfo(CType(oEventIterator.Current, Events.URLEvent).File.Path)
          CType(oEventIterator.Current, Events.URLEvent).File.URL = "contents/" & fi.Name
        End If
      End While

    End Sub

  End Class
End Namespace
