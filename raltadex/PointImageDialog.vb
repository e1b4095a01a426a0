' Lets the user pick an image event and mark a point on it by dragging a small panel over the
' displayed picture, then builds or updates a point-image event. The caller first calls
' AddOneEvent or EditEvent and then ShowTypedDialog, so Load runs Init with the edit flag already
' set. mCoord is the shared state: the marker panel's top-left offset from the image's top-left
' corner, kept in step by updatePointerPosition and read back by DisplayPoint. The confirm button
' raises AddTypeEvent or UpdateTypeEvent; the other button closes and raises ShowEventChooser.
Imports raltadex.Application
Imports raltadex.Strategies

Public Class PointImageDialog
    Implements BaseDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub PointImageDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub

    Private curPointImageEvent As Events.PointImageEvent
    Private oldPointImageEvent As Events.PointImageEvent
    Private mEdit As Boolean
    Private relImageEvent As Events.ImageEvent
    Private mCoord As Point     ' Coordinates are image local

#Region "IBaseDialog Interface"

    ''' <summary>
    ''' Starts add mode. Seeding mCoord with the box corner is temporary, because choosing an image
    ''' in the grid replaces it.
    ''' </summary>
    Public Sub AddOneEvent() Implements BaseDialog.AddOneEvent
        mEdit = False
        mCoord.X = PointImagePictureBox1.Left
        mCoord.Y = PointImagePictureBox1.Top
    End Sub

    Public Sub EditEvent(ByVal e As Events.BaseEvent) Implements BaseDialog.EditEvent
        ' Edits a copy so the untouched original can be handed to UpdateTypeEvent next to the
        ' changed one.
        curPointImageEvent = New Events.PointImageEvent(CType(e, Events.PointImageEvent))
        oldPointImageEvent = CType(e, Events.PointImageEvent)

        Dim iter As IEnumerator = curPointImageEvent.Dependencies.GetEnumerator
        ' Only the first dependency name is looked up as the related image; with no dependencies
        ' relImageEvent keeps its earlier value.
        If iter.MoveNext Then
            relImageEvent = CType(ApplicationProxy.GetInstance.Events.GetEventByName(CType(iter.Current, String)), Events.ImageEvent)
        End If

        mCoord = curPointImageEvent.Point
        mEdit = True
    End Sub

    Public Sub ShowTypedDialog(ByVal E As FileDialog.BaseEventDialog) Implements BaseDialog.ShowTypedDialog
        ShowDialog()
    End Sub

#End Region

    Private Sub Init()
        ' In edit mode the related image is already fixed, so the grid is hidden and the stored
        ' point is shown at once.
        If mEdit Then
            PointImageEventListGrid.Visible = False
            DisplayImage()
            DisplayPoint()
        Else
            ' The confirm button stays disabled until an image is picked, since the confirm
            ' handler reads relImageEvent's name.
            PointImageTextButton2.Enabled = False
            PointImageEventListGrid.Visible = True

            ' The dialog is reused between showings, so a picture left from the previous run is
            ' disposed here.
            If Not IsNothing(PointImagePictureBox1.Image) Then
                PointImagePictureBox1.Image.Dispose()
                PointImagePictureBox1.Image = Nothing
            End If

            PointImagePanel.Left = PointImagePictureBox1.Left
            PointImagePanel.Top = PointImagePictureBox1.Top
            UpdateFields()

            curPointImageEvent = New Events.PointImageEvent
        End If
        ' Bounds depend on whether an image is loaded, so they are set after either branch.
        SetPointerBounds()
        mPointerLastCoordX = PointImagePanel.Left
        mPointerLastCoordY = PointImagePanel.Top
    End Sub

    Private Sub UpdateFields()
        Dim app As ApplicationProxy = ApplicationProxy.GetInstance()

        Dim I As Events.BaseEvent = New Events.ImageEvent
        Dim predicate As New CollectionUtil.TypePredicate(I)
        ' The grid lists only events that pass a type check built from a sample ImageEvent,
        ' wrapped in a predicate tied to the application's current position.
        Dim iter As IEnumerator = app.Events.GetEnumeratorWithPredicate(New CollectionUtil.UnclosedAtTimePredicate(predicate, app.CurrentPosition))

        Dim pruned As New Events.EventsCollection()
        While iter.MoveNext
            pruned.AddEvent(CType(iter.Current, Events.BaseEvent))
        End While

        PointImageEventListGrid.updateKeys(pruned)
    End Sub

    Private Sub PointImageEventListGrid_topChanged(ByRef e As Events.BaseEvent) Handles PointImageEventListGrid.topChanged
        relImageEvent = CType(e, Events.ImageEvent)
        ' DisplayImage must run first so getCurrentImageCoord has an image to measure. Passing the
        ' image's own corner makes mCoord (0,0), which resets the marker to the image's top-left.
        DisplayImage()
        updatePointerPosition(getCurrentImageCoord())
        DisplayPoint()
        PointImageTextButton2.Enabled = True
    End Sub

    Private Sub DisplayImage()
        Dim imgwid As Object   'Double
        Dim imghgt As Object  'Double
        Dim imgasp As Object  'Double
        Dim imgscale As Double
        Dim layer As Layout.Layer = WebBrowserCompositor.ResizeLayer(relImageEvent.Layer)
        Dim app As ApplicationProxy = ApplicationProxy.GetInstance
        If app.ImageEventsDoResize Then
            Dim imgbmp As New Drawing.Bitmap(relImageEvent.File.Path)
            imgasp = imgbmp.Width / imgbmp.Height
            imgwid = imgbmp.Width
            imghgt = imgbmp.Height
            ' Scales only when the image exceeds the layer region in either direction. Example:
            ' region 400x300, image 800x400 (aspect 2): 300*2 > 400, so width 600, scale 400/600,
            ' giving 400x200.
            If (imgwid > layer.Region.Width Or imghgt > layer.Region.Height) Then
                If imgasp > 1 Then
                    ' Fits by height unless that overflows the width. For region 400x300 and image
                    ' 300x600 (aspect 0.5), 300*0.5=150 fits, so the result is 150x300.
                    If layer.Region.Height * imgasp > layer.Region.Width Then
                        imgwid = layer.Region.Height * imgasp
                        imgscale = layer.Region.Width / imgwid
                        imgwid = layer.Region.Width
                        imghgt = imgscale * layer.Region.Height
                    Else
                        imghgt = layer.Region.Height
                        imgwid = imghgt * imgasp
                    End If
                Else
                    If layer.Region.Height * imgasp > layer.Region.Width Then
                        imgwid = layer.Region.Height * imgasp
                        imgscale = layer.Region.Width / imgwid
                        imgwid = layer.Region.Width
                        imghgt = imgscale * layer.Region.Height
                    Else
                        imghgt = layer.Region.Height
                        imgwid = imghgt * imgasp
                    End If
                End If
            End If
            PointImagePictureBox1.Image = New Bitmap(imgbmp, CInt(imgwid), CInt(imghgt))
        Else
            ' Without resizing, the file is shown at its native size.
            PointImagePictureBox1.Image = New Bitmap(relImageEvent.File.Path)
        End If
        ' The drag limits follow the new image size.
        SetPointerBounds()
    End Sub

    Private Sub DisplayPoint()
        If Not IsNothing(PointImagePictureBox1.Image) Then
            Dim r As Point = getCurrentImageCoord()
            ' Converts image-local mCoord back to dialog coordinates. Without an image nothing
            ' moves.
            PointImagePanel.Left = r.X + mCoord.X
            PointImagePanel.Top = r.Y + mCoord.Y
        End If
    End Sub

    Private Sub PointImageButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointImageTextButton1.Click
        ' Closing a dialog shown with ShowDialog only hides it, so the dialog is kept for reuse.
        ' (Hide would end ShowDialog too, but under Mono it leaves the owner window disabled.)
        Close()
        RaiseEvent ShowEventChooser()
    End Sub


    Private Sub PointImageButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointImageTextButton2.Click
        ' The name gets a number from 0 to 999. In edit mode it is built but not used.
        Dim nameval As String = "Point" & relImageEvent.Name & RandomInteger()

        If mEdit Then
            curPointImageEvent.Point = mCoord
            RaiseEvent UpdateTypeEvent(oldPointImageEvent, curPointImageEvent)
        Else
            curPointImageEvent.Name = nameval
            curPointImageEvent.Point = mCoord

            ' Links run both ways: the image lists the point, and the point lists the image that
            ' EditEvent later looks up.
            relImageEvent.AddDependency(curPointImageEvent)
            curPointImageEvent.AddDependency(relImageEvent)

            RaiseEvent AddTypeEvent(curPointImageEvent)
        End If
        Close()
    End Sub

    Public Function RandomInteger() As Integer
        ' A new Random is seeded from the clock on each call.
        Dim generator As New Random()
        RandomInteger = generator.Next(0, 1000)
    End Function

    Private Function getCurrentImageCoord() As Point
        With PointImagePictureBox1
            Dim boxTopLeft As New Point(.Left, .Top)
            Dim ret As New Point
            ' Treats the image as centred in the box. For a box at (10,20) sized 500x400 and an
            ' image of 400x200 the result is (60,120). The Single result is converted back to
            ' Integer, and the image must not be Nothing.
            ret.X = boxTopLeft.X + ((.Width - .Image.Width) / 2.0F)
            ret.Y = boxTopLeft.Y + ((.Height - .Image.Height) / 2.0F)
            getCurrentImageCoord = ret
        End With
    End Function

#Region "Pointer"
    Private Sub updatePointerPosition(ByVal coord As Point)
        If Not IsNothing(PointImagePictureBox1.Image) Then
            Dim topleft As Point = getCurrentImageCoord()
            ' Turns a dialog position into the image-local offset kept in mCoord.
            mCoord.X = coord.X - topleft.X
            mCoord.Y = coord.Y - topleft.Y
            DisplayPoint()
        End If
    End Sub

#Region "Drag"

    Private mPointerMoving As Boolean = False
    ''' <summary>
    ''' Reset by Init, but MouseDown overwrites them with panel-local coordinates before any drag
    ''' uses them.
    ''' </summary>
    Private mPointerLastCoordX As Double = 0
    Private mPointerLastCoordY As Double = 0
    Private mLeftBound As Double
    Private mRightBound As Double
    Private mTopBound As Double
    Private mBottomBound As Double

    Private Sub SetPointerBounds()
        If Not IsNothing(PointImagePictureBox1.Image) Then
            With PointImagePictureBox1
                Dim topleft As Point = getCurrentImageCoord()
                ' Bounds are shifted by half the panel size, so the panel's centre can travel from
                ' one image edge to the other but no further.
                mLeftBound = topleft.X - PointImagePanel.Width / 2
                mRightBound = topleft.X + .Image.Width - PointImagePanel.Width / 2
                mTopBound = topleft.Y - PointImagePanel.Height / 2
                mBottomBound = topleft.Y + .Image.Height - PointImagePanel.Height / 2
            End With
        Else
            ' With no image, the whole picture box is the allowed area.
            mLeftBound = PointImagePictureBox1.Left - PointImagePanel.Width / 2
            mRightBound = PointImagePictureBox1.Left + PointImagePictureBox1.Width - PointImagePanel.Width / 2
            mTopBound = PointImagePictureBox1.Top - PointImagePanel.Height / 2
            mBottomBound = PointImagePictureBox1.Top + PointImagePictureBox1.Height - PointImagePanel.Height / 2
        End If
    End Sub

    Private Sub PointImagePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PointImagePanel.MouseDown
        mPointerMoving = True
        ' e.X and e.Y are relative to the panel, so these record where inside the panel it was
        ' grabbed.
        mPointerLastCoordX = e.X
        mPointerLastCoordY = e.Y
    End Sub

    Private Sub PointImagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PointImagePanel.MouseUp
        mPointerMoving = False
        ' The position is committed to mCoord only on release. Dragging alone moves just the
        ' panel.
        updatePointerPosition(New Point(PointImagePanel.Left, PointImagePanel.Top))
    End Sub

    Private Sub PointImagePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PointImagePanel.MouseMove
        If mPointerMoving Then
            ' The panel moves by how far the mouse has moved from the grab point. The panel
            ' follows the mouse, so the grab point stays under the cursor.
            Dim movex As Integer = PointImagePanel.Left + (e.X - mPointerLastCoordX)
            Dim movey As Integer = PointImagePanel.Top + (e.Y - mPointerLastCoordY)

            ' The Double bounds are converted to Integer when assigned.
            If movex < mLeftBound Then
                movex = mLeftBound
            ElseIf movex > mRightBound Then
                movex = mRightBound
            End If
            If movey < mTopBound Then
                movey = mTopBound
            ElseIf movey > mBottomBound Then
                movey = mBottomBound
            End If

            PointImagePanel.Left = movex
            PointImagePanel.Top = movey
            Invalidate()
        End If
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Raised after Close so the owner can return to choosing an event type.
    ''' </summary>
    Public Event ShowEventChooser As BaseDialog.ShowEventChooserEventHandler Implements BaseDialog.ShowEventChooser

    ''' <summary>
    ''' Carries the original event and its edited copy.
    ''' </summary>
    Public Event UpdateTypeEvent As BaseDialog.UpdateTypeEventEventHandler Implements BaseDialog.UpdateTypeEvent

    ''' <summary>
    ''' Carries the newly built point event, already linked to its image.
    ''' </summary>
    Public Event AddTypeEvent As BaseDialog.AddTypeEventEventHandler Implements BaseDialog.AddTypeEvent

End Class
