' Stands in for the Audio class of Managed DirectX 9 (Microsoft.DirectX.AudioVideoPlayback.dll),
' which exists only on Windows. It plays no sound: it reads the file's duration (and, for Video,
' its frame size) with ffprobe, and keeps the playing position with a clock.

''' <summary>
''' A media file opened for playback. While playing, CurrentPosition runs with the clock up to
''' Duration; Pause keeps it and Stop sets it back to 0.
''' </summary>
Public Class Audio
    Implements IDisposable

    Protected mDuration As Double
    ''' <summary>
    ''' Size of the first video stream that is not a cover picture; 0x0 when the file has none.
    ''' </summary>
    Protected mDefaultSize As Size
    ''' <summary>
    ''' Position when the clock was last restarted.
    ''' </summary>
    Private mPosition As Double
    Private mPlaying As Boolean
    Private mClock As New Stopwatch

    ''' <summary>
    ''' Throws when ffprobe cannot read a duration from the file. A Windows path has its
    ''' backslashes turned into slashes first.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Dim info As New ProcessStartInfo("ffprobe", "-v error -select_streams V -show_entries stream=width,height:format=duration -of default=nw=1 """ & fileName.Replace("\", "/") & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.CreateNoWindow = True
        Dim p As Process = Process.Start(info)
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()

        ' The output is one name=value a line, e.g. "width=320", "height=240", "duration=3.04".
        For Each line As String In output.Split(ControlChars.Lf)
            Dim pair() As String = line.Trim().Split("="c)
            Select Case pair(0)
                Case "duration"
                    mDuration = Double.Parse(pair(1), Globalization.CultureInfo.InvariantCulture)
                Case "width"
                    If mDefaultSize.Width = 0 Then mDefaultSize.Width = CInt(pair(1))
                Case "height"
                    If mDefaultSize.Height = 0 Then mDefaultSize.Height = CInt(pair(1))
            End Select
        Next
        If mDuration <= 0 Then
            Throw New Exception("Cannot open " & fileName)
        End If
    End Sub

    Public ReadOnly Property Duration() As Double
        Get
            Return mDuration
        End Get
    End Property

    ''' <summary>
    ''' In seconds, kept within 0..Duration.
    ''' </summary>
    Public Property CurrentPosition() As Double
        Get
            If mPlaying Then
                Return Math.Min(mPosition + mClock.Elapsed.TotalSeconds, mDuration)
            End If
            Return mPosition
        End Get
        Set(ByVal Value As Double)
            mPosition = Math.Max(0, Math.Min(Value, mDuration))
            mClock.Reset()
            mClock.Start()
        End Set
    End Property

    ''' <summary>
    ''' False once the position has reached Duration.
    ''' </summary>
    Public ReadOnly Property Playing() As Boolean
        Get
            Return mPlaying AndAlso CurrentPosition < mDuration
        End Get
    End Property

    Public Sub Play()
        mClock.Reset()
        mClock.Start()
        mPlaying = True
    End Sub

    Public Sub Pause()
        mPosition = CurrentPosition
        mPlaying = False
    End Sub

    Public Sub [Stop]()
        mPosition = 0
        mPlaying = False
    End Sub

    ''' <summary>
    ''' Stops the clock; the stand-in holds nothing else.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
    End Sub

End Class
