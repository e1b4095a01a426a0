' Plays one media file with DirectX inside a picture box surface, and forwards play, pause, stop
' and seek to whichever player is loaded. Setting fileName disposes the old players and rebuilds
' the surface through Init. It then tries to load the file as video, falling back to audio. Size
' changes from width, height or OnResize go through SizeChange, which fits the surface to the
' control and letterboxes it to the video's native aspect ratio. While the timer runs, each tick
' raises PositionChanged with the playing player's position.
Imports Microsoft.DirectX.AudioVideoPlayback

Namespace Video
Public Class VideoPlane

    Public Event PositionChanged(ByVal pos As Double)
    Private WithEvents myVideo As Microsoft.DirectX.AudioVideoPlayback.Video = Nothing
    Private WithEvents myAudio As Audio = Nothing
    Private fileNameProp As String
    ''' <summary>
    ''' realWidth and realHeight hold the letterboxed size from ComputeAspectRatio, which DoPlay
    ''' applies to the surface; ratio is that width as a percentage of the native width.
    ''' </summary>
    Private realWidth, realHeight, ratio As Integer

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

    Public ReadOnly Property Video() As Microsoft.DirectX.AudioVideoPlayback.Video
        Get
            Return myVideo
        End Get
    End Property

    Public ReadOnly Property Audio() As Audio
        Get
            Return myAudio
        End Get
    End Property

    ''' <summary>
    ''' Swaps in a new picture box with the resource image, so a later LoadVideo binds to this new
    ''' control; the BringToFront calls keep Legend drawn above it.
    ''' </summary>
    Public Sub Init()
        Dim resources As New System.Resources.ResourceManager(GetType(VideoPlane))
        Me.Controls.Remove(Me.VideoSurface)
        Me.VideoSurface = New System.Windows.Forms.PictureBox
        Me.VideoSurface.Image = CType(resources.GetObject("VideoSurface.Image"), System.Drawing.Bitmap)
        Me.VideoSurface.Name = "VideoSurface"
        Me.VideoSurface.Size = New System.Drawing.Size(320, 240)
        Me.VideoSurface.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.VideoSurface.TabIndex = 0
        Me.VideoSurface.TabStop = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.VideoSurface})
        VideoSurface.BringToFront()
        Legend.BringToFront()
        Invalidate()
    End Sub

    Public Sub Reset()
        ' An empty name disposes both players, and since LoadVideo and LoadAudio skip an empty
        ' name, neither player is created afterwards.
        fileName = ""
        Init()
    End Sub

    Public Property fileName() As String
        Get
            Return fileNameProp
        End Get
        Set(ByVal value As String)
            ' The setter first releases both players. It then tries the file as video, and on any
            ' exception rebuilds the surface and tries it as audio. A failure there is swallowed,
            ' so length stays 0 and DoPlay only starts the timer.
            If Not IsNothing(myVideo) Then
                myVideo.Dispose()
                myVideo = Nothing
            End If
            If Not IsNothing(myAudio) Then
                myAudio.Dispose()
                myAudio = Nothing
            End If
            fileNameProp = value
            Try
                Init()
                LoadVideo()
            Catch ex As Exception
                Try
                    Init()
                    LoadAudio()
                Catch ex2 As Exception
                End Try
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Video wins over audio; with no player loaded the length is 0.
    ''' </summary>
    Public ReadOnly Property length() As Double
        Get
            If Not IsNothing(myVideo) Then
                Return myVideo.Duration
            End If
            If Not IsNothing(myAudio) Then
                Return myAudio.Duration
            End If
            Return 0
        End Get
    End Property

    Public Overloads Property width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Integer)
            ' Setting the size through this property also refits the surface.
            MyBase.Width = value
            SizeChange()
        End Set
    End Property

    Public Overloads Property height() As Integer
        Get
            Return MyBase.Height
        End Get
        Set(ByVal value As Integer)
            MyBase.Height = value
            SizeChange()
        End Set
    End Property

    Public ReadOnly Property currentPosition() As Double
        Get
            If Not IsNothing(myVideo) Then
                Return myVideo.CurrentPosition
            End If
            If Not IsNothing(myAudio) Then
                Return myAudio.CurrentPosition
            End If
            Return 0
        End Get
    End Property

    Private Sub LoadVideo()
        ' An empty name returns without throwing, so the setter's audio fallback is not tried.
        If fileNameProp <> "" Then
            myVideo = New Microsoft.DirectX.AudioVideoPlayback.Video(fileNameProp)
            ' Owner makes the video render inside VideoSurface; SizeChange then sizes it to the
            ' current control.
            myVideo.Owner = VideoSurface
            SizeChange()
        End If
    End Sub

    Private Sub LoadAudio()
        If fileNameProp <> "" Then
            myAudio = New Audio(fileNameProp)
        End If
    End Sub

    Public Sub DoPlay()
        If Not IsNothing(myVideo) Then
            myVideo.Play()
            ' Shrinks the surface to the letterboxed size from the last SizeChange, which had left
            ' it filling the whole control.
            VideoSurface.Width = realWidth
            VideoSurface.Height = realHeight
        End If
        If Not IsNothing(myAudio) Then
            myAudio.Play()
        End If
        ' The timer starts even when no player is loaded.
        Timer1.Start()
    End Sub

    Public Sub DoPause()
        If Not IsNothing(myVideo) Then
            myVideo.Pause()
        End If
        If Not IsNothing(myAudio) Then
            myAudio.Pause()
        End If
    End Sub

    Public Sub DoStop()
        If Not IsNothing(myVideo) Then
            myVideo.Stop()
        End If
        If Not IsNothing(myAudio) Then
            myAudio.Stop()
        End If
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' The position goes to the player unchanged, with no check against length.
    ''' </summary>
    Public Sub DoGoto(ByVal position As Double)
        If Not IsNothing(myVideo) Then
            myVideo.CurrentPosition = position
        End If
        If Not IsNothing(myAudio) Then
            myAudio.CurrentPosition = position
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        SizeChange()
    End Sub

    Private Sub SizeChange()
        ' The surface first fills the control, then ComputeAspectRatio moves Top or Left to center
        ' the letterboxed picture.
        VideoSurface.Left = 0
        VideoSurface.Top = 0
        VideoSurface.Width = width
        VideoSurface.Height = height
        ComputeAspectRatio()
    End Sub

    Private Sub ComputeAspectRatio()
        If Not IsNothing(myVideo) Then
            ' Example: a 640x480 video gives a ratio near 1.333. In a 400x400 surface, 400 / 1.333
            ' = 300 < 400, so the size is 400x300 and Top is 50. In a 400x200 surface, 300 is not
            ' below 200, so the size is 267x200 and Left = CInt(66.5) = 66.
            Dim ratio As Double = myVideo.DefaultSize.Width / myVideo.DefaultSize.Height
            If VideoSurface.Width / ratio < VideoSurface.Height Then
                realWidth = VideoSurface.Width
                realHeight = CInt(realWidth / ratio)
                VideoSurface.Top = CInt((VideoSurface.Height - realHeight) / 2)
            Else
                realHeight = VideoSurface.Height
                realWidth = CInt(realHeight * ratio)
                VideoSurface.Left = CInt((VideoSurface.Width - realWidth) / 2)
            End If
            ' For the 400-wide case, 400 / 640 * 100 = 62.5, which CInt rounds to 62.
            Me.ratio = CInt(realWidth / myVideo.DefaultSize.Width * 100)
        End If
    End Sub

    Private Sub UpdateLegend()
        ' Line one is the file name; line two adds the scale percentage and time for video, or
        ' just the time for audio, with label prefixes read from application settings.
        Dim str As String = fileNameProp & vbCrLf
        Dim settings As New System.Configuration.AppSettingsReader()
        If Not IsNothing(myVideo) Then
            str &= CStr(settings.GetValue("VideoPlaneRatio.Text", GetType(System.[String]))) & ratio & " % --- " & CStr(settings.GetValue("VideoPlaneTime.Text", GetType(System.[String]))) & TimeConversion.formatTime(myVideo.CurrentPosition)
        End If
        If Not IsNothing(myAudio) Then
            str &= CStr(settings.GetValue("VideoPlaneTime.Text", GetType(System.[String]))) & TimeConversion.formatTime(myAudio.CurrentPosition)
        End If
        Legend.Text = str
    End Sub

    ''' <summary>
    ''' Only a player that is currently playing reports, so a paused or stopped player raises
    ''' nothing.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Not IsNothing(myVideo) AndAlso myVideo.Playing Then
            RaiseEvent PositionChanged(myVideo.CurrentPosition)
        End If
        If Not IsNothing(myAudio) AndAlso myAudio.Playing Then
            RaiseEvent PositionChanged(myAudio.CurrentPosition)
        End If
    End Sub

End Class
End Namespace
