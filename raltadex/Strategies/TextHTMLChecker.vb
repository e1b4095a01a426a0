Imports System.IO

Namespace Strategies

  Public Class TextHTMLChecker
    Private contents As String

    Public Sub New(ByVal fname As String)
      Dim sr As StreamReader

      ' Throws if the file cannot be opened. The whole file is held in memory.
      sr = File.OpenText(fname)
      contents = sr.ReadToEnd()
      sr.Close()
    End Sub

    Public Function checkFrameset() As Boolean
      ' Substring match in any case, as HTML tags are, so any occurrence of "frameset", even in
      ' plain text, counts.
      Return Not (contents.IndexOf("frameset", StringComparison.OrdinalIgnoreCase) = -1)
    End Function

    Public Function checkExternalURLs() As Boolean
      Return False
    End Function

  End Class
End Namespace
