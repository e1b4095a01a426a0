' A Windows Forms user control that shows a time axis with a playback cursor (Cursor1), a second
' cursor (RedCursor1) and up to four timelines, each reachable by a layout name. The full range
' runs from beginTime to endTime, and zooming narrows the visible window to ZoomMin..ZoomMax.
' UpdateChild pushes whichever range is active to every timeline in the table and to both cursors.
' While zoomed, a cursor reaching an edge, or a value set past one, scrolls the window by a tenth
' of its width. Cursor changes and key drags from KeyFactory are re-raised as this control's own
' events, and keys are redrawn on every paint.
Imports raltadex.Events

Namespace BrowserVideo
Partial Public Class BrowserVideo
    Inherits System.Windows.Forms.UserControl

    'fields
    Private beginTimeProp As Double
    Private endTimeProp As Double
    ''' <summary>
    ''' Selects which range the value setter checks against and which range UpdateChild receives:
    ''' ZoomMin..ZoomMax when True, beginTime..endTime when False.
    ''' </summary>
    Private isZoomedProp As Boolean
    Private mZoomMin As Double
    Private mZoomMax As Double
    Private zoomStep As Double
    Private zoneRatio As Double
    ''' <summary>
    ''' A pending zoom window that CursorMovesTimer_Tick applies; -1 in either field means nothing
    ''' is pending.
    ''' </summary>
    Private mTmpZoomMin As Double
    Private mTmpZoomMax As Double
    ''' <summary>
    ''' Maps layout names to timelines; resetTimeLine replaces it with an empty table.
    ''' </summary>
    Private mHashTable As Hashtable

    'constants
    Private Const BORDER As Integer = 73

    'controls
    Private mTimeLineTable() As Timeline

    Private WithEvents _keyFactory As KeyFactory
    ''' <summary>
    ''' Slot 0 always holds Timeline5, the Audio/Video timeline, which getTimeLine returns when a
    ''' lookup throws.
    ''' </summary>
    Private Const defaultTimeLineIndex As Integer = 0  'index of timelineTable
    'events
    Public Event eventMoved(ByRef e As BaseEvent)
    Public Event eventMoving(ByRef e As BaseEvent, ByVal currentTime As Double)
    Public Event valueChanged As valueChange
    Public Event topChanged(ByRef e As BaseEvent)

    Public Delegate Sub valueChange(ByVal value As Double)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        _keyFactory = New KeyFactory(Me)

        setDefault()

    End Sub

    Private Sub setDefault()

        '' default values for The Cursor
        Cursor1.SetLRBounds(Width, -1)

        ' Centres the cursor on x = BORDER; for example, a 20-pixel-wide cursor gets Left = 73 -
        ' 10 = 63.
        Cursor1.Left = CInt(BORDER - Cursor1.Width / 2)

        ' This gives four slots, indices 0 to 3, which resetTimeLine fills; Timeline1 is not among
        ' them, so UpdateChild never sets its range.
        ReDim mTimeLineTable(3)

        Timeline5.CursorIconsDisplayed = True
        Timeline5.TimeDisplayed = True

        ' resetTimeLine also creates mHashTable, so it must run before the Add calls below.
        Call resetTimeLine()

        ' These four names stay taken until resetTimeLine clears the table; registering any of
        ' them again through setTimeLine makes Hashtable.Add throw.
        mHashTable.Add("Audio/Video", Timeline5)
        mHashTable.Add("1", Timeline2)
        mHashTable.Add("2", Timeline4)
        mHashTable.Add("3", Timeline3)

        '' default value for the timeline height
        Timeline1.Height = 13
        Timeline2.Height = 13
        Timeline3.Height = 13
        Timeline4.Height = 13
        Timeline5.Height = 13

        CursorMovesTimer.Start()

        mTmpZoomMax = -1
        mTmpZoomMin = -1

        ' Both ends are still 0 at this point, so the zoom window starts empty; the endTime setter
        ' later widens ZoomMax while ZoomMax is still 0.
        ZoomMin = beginTime

        ZoomMax = endTime

    End Sub

    ''' <summary>
    ''' Binds a layout name to slot 0 to 3 and shows that timeline; an index outside 0 to 3 fails on
    ''' the array, and a name already present makes Hashtable.Add throw.
    ''' </summary>
    Public Function setTimeLine(ByVal timelineIndex As Integer, ByVal correspondingLayoutName As String)
        mHashTable.Add(correspondingLayoutName, mTimeLineTable(timelineIndex))
        mTimeLineTable(timelineIndex).Visible = True
    End Function
    ''' <summary>
    ''' Restores the slot order, hides slots 1 to 3 and swaps in an empty name table, which drops
    ''' every mapping, including the defaults added by setDefault.
    ''' </summary>
    Public Function resetTimeLine()

        mTimeLineTable(defaultTimeLineIndex) = Timeline5
        mTimeLineTable(1) = Timeline2
        Timeline2.Visible = False
        mTimeLineTable(2) = Timeline4
        Timeline4.Visible = False
        mTimeLineTable(3) = Timeline3
        Timeline3.Visible = False
        mHashTable = New Hashtable()


    End Function
    ''' <summary>
    ''' Looks up the timeline registered for a layout name; if the lookup throws, the Audio/Video
    ''' timeline in slot 0 is returned instead.
    ''' </summary>
    Public Function getTimeLine(ByVal correspondingLayoutName As String) As Timeline
        Try
            Return mHashTable(correspondingLayoutName)
        Catch
            Return mTimeLineTable(defaultTimeLineIndex)
        End Try
    End Function

    Private Sub BrowserVideo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ''maybe some trouble here because of the use timelineTable(index)

        zoomStep = 0.8
        ' Each edge scroll moves the zoom window by 10 × zoneRatio, that is 10% of its width.
        zoneRatio = 0.01

        Me.Cursor1.Value = 0
        Me.RedCursor1.Value = 0
    End Sub

    ''' <summary>
    ''' Values outside the full range are silently ignored. While zoomed, the zoom window is first
    ''' scrolled to take the value in.
    ''' </summary>
    Public Property value() As Double
        Get
            Return Cursor1.Value
        End Get
        Set(ByVal v As Double)

            ' While zoomed, a value past the window scrolls it on, as the cursor at an edge does,
            ' so that the cursor keeps following playback.
            While isZoomedProp And v > ZoomMax And ZoomMax < endTimeProp
                ' Example: with a window of 40..60, each call shifts it by 2, so v = 70 takes five
                ' calls and ends at 50..70.
                Cursor1_rightZone()
            End While
            While isZoomedProp And v < ZoomMin And ZoomMin > beginTimeProp
                Cursor1_leftZone()
            End While

            ' The two checks exclude each other through isZoomedProp, so at most one branch runs.
            If isZoomedProp = False And TimeOk(beginTimeProp, endTimeProp, v) Then

                Cursor1.Value = v

                CurrentTime_Label.Text = TimeConversion.formatTime(v)

                UpdateChild(beginTimeProp, endTimeProp)

                Cursor1.UpdatePosition()

            End If

            If isZoomedProp = True And TimeOk(ZoomMin, ZoomMax, v) Then

                Cursor1.Value = v

                CurrentTime_Label.Text = TimeConversion.formatTime(v)

                UpdateChild(ZoomMin, ZoomMax)

                Cursor1.UpdatePosition()

            End If

        End Set

    End Property

    Public Property beginTime() As Double
        Get
            Return beginTimeProp
        End Get
        Set(ByVal val As Double)
            ' The cursor must stay inside the new range and the new begin must stay below endTime;
            ' otherwise the value is dropped without notice.
            If TimeOk(val, endTimeProp, Cursor1.Value) Then
                beginTimeProp = val
                UpdateChild(val, endTimeProp)
            End If
        End Set
    End Property

    Public Property endTime() As Double
        Get
            Return endTimeProp
        End Get
        Set(ByVal val As Double)
            If TimeOk(beginTimeProp, val, Cursor1.Value) Then
                endTimeProp = val
                ' Example: with begin 0 and cursor 0, setting 100 passes TimeOk, and a still-zero
                ' ZoomMax becomes 100.
                If ZoomMax = 0 Then ZoomMax = endTimeProp
                EndTime_Label.Text = TimeConversion.formatTime(val)
                UpdateChild(beginTimeProp, val)
            End If
        End Set
    End Property


    Public Sub UpdateKeys(ByRef c As EventsCollection)

        _keyFactory.UpdateKeys(c)
        If Not IsNothing(c.CurrentEvent) Then

        End If
        'show lines between keys
        Me.Invalidate()

    End Sub
    Public Sub topSelected(ByRef e As BaseEvent)

        ' valueChanged follows topChanged so that listeners resync to the current cursor time
        ' after the selection changes.
        RaiseEvent topChanged(e)
        RaiseEvent valueChanged(Cursor1.Value)

    End Sub
    Public Sub _keyFactory_keyMoved(ByRef k As Key) Handles _keyFactory.KeyMoved
        RaiseEvent eventMoved(k.mBaseEvent)
    End Sub

    Public Sub _keyFactory_keyMoving(ByRef e As BaseEvent, ByVal currentTime As Double) Handles _keyFactory.KeyMoving

        RaiseEvent eventMoving(e, currentTime)

    End Sub



    ''' <summary>
    ''' Returns True only when beginT &lt; endT and val lies in [beginT, endT], ends included; for
    ''' example, (0, 100, 100) passes but (50, 50, 50) fails.
    ''' </summary>
    Private Function TimeOk(ByVal beginT As Double, ByVal endT As Double, ByVal val As Double) As Boolean

        If beginT < 0 And endT <= 0 And val < 0 Then Return False

        If Not (val <= endT And val >= beginT) Then Return False

        If beginT >= endT Then Return False

        Return True

    End Function

    Private Function ZoomTimeOk(ByVal beginT As Double, ByVal endT As Double, ByVal val As Double) As Boolean

        If beginT < 0 And endT <= 0 And val < 0 Then Return False

        If Not (val <= endT And val >= beginT) Then Return False

        If beginT >= endT Then Return False

        Return True

    End Function
    '------------------
    Private Sub UpdateChild(ByVal beginT As Double, ByVal endT As Double)

        Dim i As Integer

        ' Covers all four slots, hidden ones included, so every timeline keeps the same range.
        For i = 0 To mTimeLineTable.Length - 1

            mTimeLineTable(i).BeginTime = beginT
            mTimeLineTable(i).EndTime = endT

        Next i

        Cursor1.BeginTime = beginT
        Cursor1.EndTime = endT

        ' This overwrites the bounds that the ZoomMin and ZoomMax setters put on Cursor1, so the
        ' cursor's limits match whichever range was passed in last.
        Cursor1.minValue = beginT
        Cursor1.maxValue = endT

        RedCursor1.BeginTime = beginT
        RedCursor1.EndTime = endT

        RedCursor1.minValue = beginT
        RedCursor1.maxValue = endT

    End Sub

    ''' <summary>
    ''' Only the time is forwarded; the move amounts are dropped.
    ''' </summary>
    Private Sub Cursor1_valueChanged(ByVal value As Double, ByVal LeftMoveValue As Integer, ByVal RightMoveValue As Integer) Handles Cursor1.valueChanged
        RaiseEvent valueChanged(value)
    End Sub

    Public Sub InitializeZoom()

        ZoomMin = 0
        ZoomMax = endTimeProp

    End Sub

    Public Sub DoZoomIn()

        Dim zoomEndTime As Double
        Dim zoomBeginTime As Double

        ' Trims a third of the distance on each side of the cursor. For a range of 0..90 with the
        ' cursor at 30, this gives 10..70; zooming again from there gives about 16.67..56.67.
        zoomBeginTime = beginTimeProp + ((Cursor1.Value - beginTimeProp) / 3)

        zoomEndTime = endTimeProp - ((endTimeProp - Cursor1.Value) / 3)

        ' Once zoomed, the next zoom shrinks the zoom window rather than the full range.
        If isZoomedProp Then
            zoomBeginTime = ZoomMin + ((Cursor1.Value - ZoomMin) / 3)

            zoomEndTime = ZoomMax - ((ZoomMax - Cursor1.Value) / 3)

        End If

        ' Clamping keeps the window inside the full range.
        If zoomBeginTime < beginTimeProp Then zoomBeginTime = beginTimeProp

        If zoomEndTime > endTimeProp Then zoomEndTime = endTimeProp

        ZoomMin() = zoomBeginTime
        ZoomMax() = zoomEndTime

        isZoomedProp = True

        UpdateChild(zoomBeginTime, zoomEndTime)

        Cursor1.UpdatePosition()

        Invalidate()

    End Sub

    Public Sub DoZoomOut()

        ' Does nothing when not zoomed.
        If isZoomedProp Then
            isZoomedProp = False

            ZoomMin = 0
            ZoomMax = endTimeProp

            UpdateChild(beginTimeProp, endTimeProp)

            Cursor1.UpdatePosition()

            Invalidate()

        End If

    End Sub


    ''' <summary>
    ''' Handles Cursor1's leftZone event. When zoomed, it slides the window left by 10% of its width
    ''' and then redraws the keys for the new window.
    ''' </summary>
    Private Sub Cursor1_leftZone() Handles Cursor1.leftZone

        If isZoomedProp Then

            Dim [step] As Double
            Dim autoMove As Double

            [step] = Me.zoneRatio * (ZoomMax - ZoomMin)

            autoMove = 10 * [step]
            ' Near the start, only ZoomMin snaps to beginTime and ZoomMax stays put, so the window
            ' widens instead of shifting.
            If ZoomMin - autoMove <= beginTimeProp Then

                ZoomMin = beginTimeProp

            Else

                ZoomMin = ZoomMin - autoMove
                ZoomMax = ZoomMax - autoMove

            End If

            UpdateChild(ZoomMin, ZoomMax)

            Cursor1.UpdatePosition()

            _keyFactory.DrawKeys()

            Cursor1.Invalidate()


        End If

    End Sub

    ''' <summary>
    ''' Setting this also moves Cursor1's lower bound, so the cursor cannot be set before the
    ''' window's start.
    ''' </summary>
    Public Property ZoomMin() As Double
        Get

            Return mZoomMin
        End Get
        Set(ByVal Value As Double)
            mZoomMin = Value
            Cursor1.minValue = Value
        End Set
    End Property

    Public Property ZoomMax() As Double
        Get

            Return mZoomMax
        End Get
        Set(ByVal Value As Double)
            mZoomMax = Value
            Cursor1.maxValue = Value
        End Set
    End Property


    Private Sub Cursor1_rightZone() Handles Cursor1.RightZone

        If isZoomedProp Then

            Dim [step] As Double
            Dim autoMove As Double

            [step] = Me.zoneRatio * (ZoomMax - ZoomMin)

            autoMove = 10 * [step]

            ' Near the end, only ZoomMax snaps to endTime, so the window widens rather than
            ' shifting past the range.
            If ZoomMax + autoMove >= endTimeProp Then

                ZoomMax = endTimeProp

            Else

                ZoomMin = ZoomMin + autoMove
                ZoomMax = ZoomMax + autoMove

            End If

            UpdateChild(ZoomMin, ZoomMax)

            Cursor1.UpdatePosition()

            _keyFactory.DrawKeys()

            Cursor1.Invalidate()

        End If

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Keys are redrawn on every paint, which is why UpdateKeys only needs to call Invalidate.
        _keyFactory.DrawKeys()
        MyBase.OnPaint(e)

    End Sub


    Private Sub CursorMovesTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CursorMovesTimer.Tick
        ' Both fields must hold a pending value; after they are applied, both are reset to -1 so
        ' the same window is not applied twice.
        If mTmpZoomMax <> -1 And mTmpZoomMin <> -1 Then
            ZoomMax = mTmpZoomMax
            ZoomMin = mTmpZoomMin
            UpdateChild(ZoomMin, ZoomMax)
            ' Re-assigns the cursor its own current time so that the label and position are
            ' recomputed against the new window.
            Cursor1.Value = value

            CurrentTime_Label.Text = TimeConversion.formatTime(value)
            Cursor1.UpdatePosition()
            mTmpZoomMax = -1
            mTmpZoomMin = -1

        End If
    End Sub

End Class
End Namespace
