' Draws a small timeline marker for one BaseEvent and reports mouse presses on it. The constructor
' that takes an event sets the marker's height and, for a plain Key, picks one of four ImageList
' images from the selection state and the event's type. Mouse events from the picture box are
' raised again with the marker attached, so one listener can serve many markers.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports raltadex.Events
Imports raltadex.Application

Namespace BrowserVideo
Public Class Key
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByRef e As BaseEvent, ByVal selected As Boolean)
        ' MyClass.New runs this class's parameterless constructor, so InitializeComponent creates
        ' PictureBox1 and ImageList1 before they are used below.
        MyClass.New()
        ' Must be set before the color calls, which read the event's type.
        mBaseEvent = e

        ' True only when this object is exactly a Key, because a fresh Key is not an instance of
        ' any subclass; subclasses such as RangeKey skip the coloring here.
        If (Me.GetType.IsInstanceOfType(New Key())) Then
            If selected Then
                setSelectedColor()
            Else
                setNormalColor()
            End If
        End If
        Me.Height = KeyFactory.KEYHEIGHT
        PictureBox1.Height = KeyFactory.KEYHEIGHT
    End Sub

    Public Sub New(ByRef k As Key)
        MyClass.New()
        MakeCopyFrom(k)
    End Sub

    ''' <summary>
    ''' Reference fields such as the event and the image end up shared with k, not duplicated.
    ''' </summary>
    Public Overridable Sub MakeCopyFrom(ByRef k As Key)
        mBaseEvent = k.mBaseEvent
        mDragging = k.mDragging
        lastXCoord = k.lastXCoord
        leftBound = k.leftBound
        rightBound = k.rightBound
        border = k.border
        tmpImage = k.tmpImage
    End Sub
    Public Overridable Sub setSelectedColor()

        PictureBox1.Image = ImageList1.Images(0)

        ' IsSubclassOf is false for ComposedEvent itself, so only events of a derived type get
        ' image 3, and the DirectCast below cannot fail.
        If mBaseEvent.GetType.IsSubclassOf(New ComposedEvent().GetType) Then
            If Not IsNothing(DirectCast(mBaseEvent, ComposedEvent).Key) Then
                PictureBox1.Image = ImageList1.Images(3)
                If DirectCast(mBaseEvent, ComposedEvent).Key Is mBaseEvent Then
                    PictureBox1.Image = ImageList1.Images(3)
                End If
            End If
        End If
    End Sub

    Public Overridable Sub setNormalColor()
        ' Image 1 is the plain unselected look; image 2 replaces it for a derived ComposedEvent
        ' whose Key is set, mirroring images 0 and 3.
        PictureBox1.Image = ImageList1.Images(1)
        If mBaseEvent.GetType.IsSubclassOf(New ComposedEvent().GetType) Then
            If Not IsNothing(DirectCast(mBaseEvent, ComposedEvent).Key) Then
                PictureBox1.Image = ImageList1.Images(2)
                If DirectCast(mBaseEvent, ComposedEvent).Key Is mBaseEvent Then
                    PictureBox1.Image = ImageList1.Images(2)
                End If
            End If
        End If
    End Sub

    Public Overridable Sub setMovingColor()
    End Sub
#End Region

    Private leftBound As Integer
    Private rightBound As Integer
    Private border As Integer = 73
    Private tmpImage As Image
    Public mBaseEvent As BaseEvent
    Public mDragging As Boolean = False
    Public lastXCoord As Integer

    Public ReadOnly Property timeValue() As Double
        Get
            Return mBaseEvent.Begin
        End Get
    End Property

    Public ReadOnly Property BaseEvent() As BaseEvent
        Get
            Return mBaseEvent
        End Get
    End Property

    Private Sub SetLRBounds()
        leftBound = CInt(border - PictureBox1.Width / 2)
        rightBound = CInt(Me.ParentForm.Width - border - PictureBox1.Width / 2)
    End Sub


    Public Event MouseDown(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseClick(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseMove(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Selected(ByRef e As BaseEvent)


    ''' <summary>
    ''' Each picture-box handler raises the event again with Me as keyTarget, so a listener
    ''' subscribed to many keys knows which one was touched; e.X stays relative to the picture box.
    ''' </summary>
    Protected Sub Key_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        RaiseEvent MouseDown(Me, sender, e)
    End Sub

    Protected Sub Key_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        RaiseEvent MouseUp(Me, sender, e)
    End Sub

    Protected Sub Key_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        RaiseEvent MouseMove(Me, sender, e)
    End Sub

End Class
End Namespace
