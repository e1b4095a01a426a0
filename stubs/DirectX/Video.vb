' Stands in for the Video class of Managed DirectX 9 (Microsoft.DirectX.AudioVideoPlayback.dll),
' which exists only on Windows. It draws no frames: the Audio stand-in's clock plus the frame size
' that ffprobe reads from the file.

''' <summary>
''' The frame size comes with the file. Owner is kept only; nothing is drawn in it.
''' </summary>
Public Class Video
    Inherits Audio

    Private mOwner As Control

    ''' <summary>
    ''' Throws when the file has no video stream, as the real class does, so that callers can
    ''' try it as Audio.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        MyBase.New(fileName)
        If mDefaultSize.Width = 0 Or mDefaultSize.Height = 0 Then
            Throw New Exception("No video stream in " & fileName)
        End If
    End Sub

    Public Property Owner() As Control
        Get
            Return mOwner
        End Get
        Set(ByVal Value As Control)
            mOwner = Value
        End Set
    End Property

    Public ReadOnly Property DefaultSize() As Size
        Get
            Return mDefaultSize
        End Get
    End Property

End Class
