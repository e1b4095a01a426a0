' Opens the given file or URL with the program the shell associates with it; a Win32Exception from
' a failed start is caught and ignored, so nothing is shown.
Imports System.ComponentModel


Namespace Strategies

  Public Class RealOnePreviewer
    Implements Previewer

    Public Sub Preview(ByVal filename As String) Implements Previewer.Preview
      ShowURL(filename)
    End Sub

    Sub ShowURL(ByVal filename As String)
      Dim lProcess As Process = New System.Diagnostics.Process()
      Try
        lProcess.StartInfo.FileName = filename
        lProcess.StartInfo.CreateNoWindow = False
        lProcess.Start()
      Catch e As Win32Exception
        ' Do nothing
      End Try
    End Sub

  End Class

End Namespace
