' A timeline key for a range that draws itself as a single picture box stretched to the key's
' width and coloured by selection state. Every constructor sizes the control and box to
' KeyFactory.KEYHEIGHT, and the Width property keeps the box's width matched to the control's.
' Mouse events on the box are passed to the base Key handlers, so the box behaves like the key
' itself.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports raltadex.Events
Imports raltadex.BasicExtensions

Namespace BrowserVideo
Public Class RangeKey
    Inherits Key

    ''' <summary>
    ''' Fill colours for the unselected and selected states, applied to RgPictureBox.
    ''' </summary>
    Private mNormal As Color = Color.FromArgb(79, 79, 79)
    Private mSelected As Color = Color.FromArgb(83, 104, 255)

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Height = KeyFactory.KEYHEIGHT
        Me.RgPictureBox.Height = KeyFactory.KEYHEIGHT

    End Sub
    Public Sub New(ByRef e As BaseEvent, ByVal selected As Boolean)

        MyBase.New(e, selected)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        If (selected) Then
            setSelectedColor()
        Else
            setNormalColor()
        End If
        Me.Height = KeyFactory.KEYHEIGHT
        Me.RgPictureBox.Height = KeyFactory.KEYHEIGHT
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor so the designer controls exist before MakeCopyFrom
    ''' sets their width.
    ''' </summary>
    Public Sub New(ByRef k As Key)

        Me.New()
        MakeCopyFrom(k)

    End Sub

    Public Overrides Sub MakeCopyFrom(ByRef k As Key)
        MyBase.MakeCopyFrom(k)


        ' Copied after the base copy and routed through the Width property below, so the picture
        ' box is resized too.
        Me.Width = k.Width

    End Sub


    Public Sub setWidth(ByVal w As Integer)
        Width = w
    End Sub


    ''' <summary>
    ''' Non-positive values are ignored, so the control and the picture box are never set to zero or
    ''' negative width.
    ''' </summary>
    Public Overloads Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal Value As Integer)
            If Value > 0 Then
                MyBase.Width = Value
                Me.RgPictureBox.Width = Value
            End If
        End Set
    End Property

    Public Overrides Sub setSelectedColor()
        Me.RgPictureBox.BackColor = mSelected
    End Sub


    Public Overrides Sub setNormalColor()
        Me.RgPictureBox.BackColor = mNormal
    End Sub

    ''' <summary>
    ''' The picture box covers the key, so without these forwards the base mouse handling would not
    ''' see clicks or drags.
    ''' </summary>
    Private Sub RgPictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RgPictureBox.MouseDown
        MyBase.Key_MouseDown(sender, e)
    End Sub

    Private Sub RgPictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RgPictureBox.MouseUp
        MyBase.Key_MouseUp(sender, e)
    End Sub

    Private Sub RgPictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RgPictureBox.MouseMove
        MyBase.Key_MouseMove(sender, e)
    End Sub
End Class
End Namespace
