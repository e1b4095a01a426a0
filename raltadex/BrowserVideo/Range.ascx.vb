Option Strict Off
Option Explicit On

Imports raltadex.Events

Namespace BrowserVideo
Public Class Range
    Inherits Key

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Height = KeyFactory.KEYHEIGHT
        Me.PictureBox1.Height = KeyFactory.KEYHEIGHT

    End Sub
    Public Sub New(ByRef e As BaseEvent, ByVal selected As Boolean)

        MyBase.New(e, selected)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        If (selected) Then
            setSelectedColor()
        Else
            setNormalColor()
        End If
        Me.Height = KeyFactory.KEYHEIGHT
        Me.PictureBox1.Height = KeyFactory.KEYHEIGHT

    End Sub



    ''' <summary>
    ''' Without Overrides these hide the Key methods, so only calls on a Range-typed reference use
    ''' these colours.
    ''' </summary>
    Public Sub setSelectedColor()
        Me.PictureBox1.BackColor = Color.GreenYellow
    End Sub

    Public Sub setNormalColor()
        Me.PictureBox1.BackColor = Color.Green
    End Sub

    
End Class
End Namespace
