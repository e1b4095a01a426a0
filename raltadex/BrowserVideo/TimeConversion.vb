Namespace BrowserVideo
Public Module TimeConversion

#Region "Time Format Conversion"
	'	===== Converts Time For User View =====
	Public Function formatTime(ByVal t As Double) As String
		'		Given Time In Seconds
		'		Returns User View of Format h:m:s

		Dim h, s, cent, min As Integer
		Dim sTime As Integer

		'		Get Seconds
		sTime = Math.Floor(t)

		'		Get Hundredths
		cent = (t - sTime) * 100

		'		Get hours
		h = Math.Floor(sTime / 3600)
		min = Math.Floor((sTime - (3600 * h)) / 60)

		'		Get seconds 
		s = sTime - (3600 * h) - (60 * min)

		' Converting to Integer rounds, so .996 gives 100; it is capped at 99 instead of carrying
		' into seconds.
		If (cent >= 100) Then
			cent = 99
		End If

		' E.g. 3725.5 gives 01:02:05:50.
		Return (String.Format("{0:00}:{1:00}:{2:00}:{3:00}", h, min, s, cent))
	End Function

#End Region


End Module
End Namespace
