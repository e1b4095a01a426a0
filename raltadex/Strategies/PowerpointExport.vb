' Declares an export type whose constructor takes a file name and a folder and keeps neither.
Imports raltadex.Events.ImageEvent
Imports raltadex.Intermediary.Slide
Imports raltadex.Intermediary

Namespace Strategies
	Public Class PowerpointExport

		Public Sub New(ByVal filename As String, ByVal folder As String)

		End Sub

	End Class
End Namespace
