' Publishes a presentation locally, then opens the result in a previewer chosen by presentation
' type. The constructor builds a LocalPublisher for the folder and picks a browser or RealOne
' previewer. Publish sets that publisher's stop ratio from the last event's start, runs it, and
' then previews index.html or launch.html. Cancel and SetProducer pass straight through to the
' local publisher.
Namespace Strategies
	Friend Class PreviewPublisher
		Implements Publisher

		Dim mLocalPublisher As Publisher
		Dim mPreviewer As Previewer
		Dim mPath As String
		Dim mType As Application.Project.PresentationType

		Public Sub New(ByVal dir As String, ByVal type As Application.Project.PresentationType)
			' For any other type mPreviewer stays Nothing; Publish calls it only for these two
			' types.
			mLocalPublisher = New LocalPublisher(dir, type, True)
			If type = Application.Project.PresentationType.WebBrowser Then
				mPreviewer = New BrowserPreviewer
			ElseIf type = Application.Project.PresentationType.RealOne Then
				mPreviewer = New RealOnePreviewer
			End If
			mPath = dir
			mType = type
		End Sub

		Public WriteOnly Property StopRatio() As Integer Implements Publisher.StopRatio
			Set(ByVal Value As Integer)

			End Set
		End Property

		Sub Publish() Implements Publisher.Publish
			mLocalPublisher.StopRatio = CInt(ComputeStopRatio())
			mLocalPublisher.Publish()
			If mType = Application.Project.PresentationType.WebBrowser Then
				' mPath is joined to the file name without a separator, so dir needs a trailing
				' one.
				mPreviewer.Preview(mPath & "index.html")
			ElseIf mType = Application.Project.PresentationType.RealOne Then
				mPreviewer.Preview(mPath & "launch.html")
			End If
		End Sub

		Sub Cancel() Implements Publisher.Cancel
			mLocalPublisher.Cancel()
		End Sub

		''' <summary>
		''' Gives the last event's Begin as a percentage of the video length: Begin 30 with a length
		''' of 120 gives 25. With no event it returns 99.
		''' </summary>
		Function ComputeStopRatio()
			Dim videoLength As Double = Application.ApplicationProxy.GetInstance().VideoFileLength
			Dim lastEvent As Events.BaseEvent = Application.ApplicationProxy.GetInstance().Events.Last()

			If IsNothing(lastEvent) Then
				Return 99
			Else
				Return CInt(lastEvent.Begin / videoLength * 100)
			End If

		End Function

        Sub SetProducer(ByRef Prod As AxHelixProducerLib.AxHelixProducer) Implements Publisher.SetProducer
            mLocalPublisher.SetProducer(Prod)
        End Sub

	End Class
End Namespace
