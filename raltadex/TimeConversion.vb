''' <summary>
''' Turns a count of seconds into a zero-padded hours:minutes:seconds:hundredths string for display.
''' </summary>
Public Module TimeConversion
    ''' <summary>
    ''' Returns "" for negative input. Example: 3725.5 gives 1 h, 2 min, 5 s and 50, formatted as
    ''' "01:02:05:50".
    ''' </summary>
    Public Function formatTime(ByVal t As [Double]) As [String]
        If t < 0 Then
            t = 0
            Return [String].Empty
        End If

        Dim totalSec As Integer = CInt(Math.Floor(t))
        Dim cent As Integer = CInt((t - totalSec) * 100)
        ' CInt rounds, so a fraction such as 5.997 - 5 gives 100; clamping to 99 keeps the field
        ' two digits wide and the seconds unchanged.
        If cent >= 100 Then cent = 99

        Dim hr As Integer = CInt(Math.Floor(totalSec / 3600))
        Dim min As Integer = CInt(Math.Floor((totalSec - 3600 * hr) / 60))
        Dim sec As Integer = totalSec - 3600 * hr - 60 * min

        Return [String].Format("{0:00}:{1:00}:{2:00}:{3:00}", hr, min, sec, cent)
    End Function
End Module
