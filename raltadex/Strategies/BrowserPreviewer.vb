Imports System.ComponentModel

Namespace Strategies


Public Class BrowserPreviewer
	Implements Previewer

	Public Sub Preview(ByVal filename As String) Implements Previewer.Preview
		' Preview the given file in the Web Browser
		ShowURL(filename)
	End Sub

	''' <summary>
	''' Starts the file with its associated program. A Win32Exception, such as a missing file or no
	''' association, is ignored and nothing opens.
	''' </summary>
	Public Shared Sub ShowURL(ByVal filename As String)
		Dim proc As New Process

		Try
			' Configure process
			proc.StartInfo.FileName = filename
			proc.StartInfo.CreateNoWindow = False

			' Start process
			proc.Start()
		Catch w As Win32Exception

		End Try
	End Sub

End Class


End Namespace
