' Creates, places, redraws and drags the Key and RangeKey markers on a BrowserVideo form, one per
' event. UpdateKeys either rebuilds every marker from an EventsCollection or only recolors the
' existing ones. addKey and addRange create the controls and subscribe this factory to their mouse
' events. MouseDown grabs a key and records the click point, MouseMove turns the dragged position
' into a time and raises KeyMoving, and MouseUp ends the drag and raises KeyMoved. These three
' handlers share the selected key, the click point and the tolerance.
Imports raltadex.Events

Namespace BrowserVideo
Public Class KeyFactory

    Private _parentForm As BrowserVideo
    ''' <summary>
    ''' Key that the mouse handlers treat as grabbed; DeleteKeys clears it, so no disposed key stays
    ''' selected.
    ''' </summary>
    Private mSelectedKey As Key
    ''' <summary>
    ''' Horizontal limits for a dragged key's Left, computed once in the constructor from the form's
    ''' width.
    ''' </summary>
    Private leftBound As Integer
    Private rightBound As Integer
    Private Const BORDER As Integer = 73
    Friend Const KEYHEIGHT As Integer = 13
    Private clickPoint As Point
    ''' <summary>
    ''' Pixels the pointer must travel from the click point before a drag moves the key; it drops to
    ''' 1 once movement starts and is restored on mouse up.
    ''' </summary>
    Private moveTolerance As Integer = constMoveTolerance
    Private Const constMoveTolerance As Integer = 5

    Public Event KeyMoving(ByRef e As BaseEvent, ByVal currentTime As Double)
    Public Event KeyMoved(ByRef e As Key)

    Private Sub New()
    End Sub

    Public Sub New(ByRef f As BrowserVideo)
        Me.New()
        _parentForm = f
        ' Runs after _parentForm is set, because the bounds depend on the form's width.
        SetLRBounds()
    End Sub

    Public Sub UpdateKeys(ByRef c As EventsCollection)
        Dim eventEnum, controlEnum As IEnumerator
        ' A modified collection rebuilds every marker; otherwise the existing markers are only
        ' recolored to show which event is current.
        If c.CollectionModified Then
            eventEnum = c.GetEnumerator()
            ' One DeleteKeys pass may leave keys behind, because removing a control shifts the
            ' controls after it, so passes repeat until hasKeys finds none.
            While hasKeys()
                DeleteKeys()
            End While
            While eventEnum.MoveNext()
                ' Incrustation events get a RangeKey that spans their length, and other events get
                ' a point Key. Each marker is selected when its event equals the collection's
                ' current event.
                If TypeOf eventEnum.Current Is IncrustationEvent Then
                    Me.addRange(CType(eventEnum.Current, BaseEvent), CType(eventEnum.Current, BaseEvent).Equals(c.CurrentEvent))
                ElseIf TypeOf eventEnum.Current Is BaseEvent Then
                    Me.addKey(CType(eventEnum.Current, BaseEvent), CType(eventEnum.Current, BaseEvent).Equals(c.CurrentEvent))
                End If
            End While
        Else
            controlEnum = _parentForm.Controls.GetEnumerator()
            While controlEnum.MoveNext()
                If TypeOf controlEnum.Current Is Key Then
                    If CType(controlEnum.Current, Key).BaseEvent.Equals(c.CurrentEvent) Then
                        CType(controlEnum.Current, Key).setSelectedColor()
                        ' The current event's key is raised above the others so overlapping
                        ' markers do not hide it.
                        CType(controlEnum.Current, Key).BringToFront()
                    Else
                        CType(controlEnum.Current, Key).setNormalColor()
                    End If
                End If
            End While
        End If
    End Sub

    Public Sub addKey(ByRef e As BaseEvent, ByVal selected As Boolean)
        Dim b As New Key(e, selected)
        _parentForm.Controls.Add(b)
        Dim dependencyEnum, urlEventEnum As IEnumerator
        With _parentForm.Controls(_parentForm.Controls.IndexOf(b))
            .BringToFront()
            .Visible = True
            .Left = CInt(_parentForm.Cursor1.leftValue + 5 - .Width / 2)
            If TypeOf e Is URLEvent Then
                ' URL events sit on their layer's timeline with the key's bottom at its middle.
                ' For example, Top 40 and Height 30 with a 13-pixel key give 40 + 15 - 13 = 42.
                .Top = CInt(_parentForm.getTimeLine(CType(e, URLEvent).Layer.Name).Top + _parentForm.getTimeLine(CType(e, URLEvent).Layer.Name).Height / 2 - .Height)
            ElseIf TypeOf e Is HideEvent Or TypeOf e Is HilightTextEvent Then
                ' Hide and highlight events take the row of the URL event whose Name matches one
                ' of their dependencies. With several matches the last one wins, and with none Top
                ' is left unchanged.
                dependencyEnum = e.Dependencies.GetEnumerator()
                While dependencyEnum.MoveNext()
                    ' A fresh URL enumerator is made for each dependency, so every dependency is
                    ' compared against all URL events.
                    urlEventEnum = raltadex.Application.ApplicationProxy.GetInstance().Events.GetEnumeratorWithPredicate(New raltadex.CollectionUtil.URLPredicate())
                    While urlEventEnum.MoveNext()
                        If CStr(dependencyEnum.Current) = CType(urlEventEnum.Current, URLEvent).Name Then
                            .Top = CInt(_parentForm.getTimeLine(CType(urlEventEnum.Current, URLEvent).Layer.Name).Top + _parentForm.getTimeLine(CType(urlEventEnum.Current, URLEvent).Layer.Name).Height / 2 - .Height)
                        End If
                    End While
                End While
            Else
                .Top = CInt(_parentForm.getTimeLine("Audio/Video").Top + _parentForm.getTimeLine("Audio/Video").Height / 2 - .Height)
            End If
            .Height = KEYHEIGHT
            .Width = 5
        End With
        AddHandler b.MouseDown, AddressOf Key_MouseDown
        AddHandler b.MouseUp, AddressOf Key_MouseUp
        AddHandler b.MouseMove, AddressOf Key_MouseMove
    End Sub

    Public Sub addRange(ByRef e As BaseEvent, ByVal selected As Boolean)
        Dim b As New RangeKey(e, selected)
        ' Width is the pixel distance between the event's start and end on the Audio/Video
        ' timeline; for example, getPos values of 120 and 180 give 60. It is set both on the
        ' RangeKey and on the control's Size.
        b.setWidth(_parentForm.getTimeLine("Audio/Video").getPos(e.Begin + e.Length) - _parentForm.getTimeLine("Audio/Video").getPos(e.Begin))
        _parentForm.Controls.Add(b)
        With _parentForm.Controls(_parentForm.Controls.IndexOf(b))
            .BringToFront()
            .Size = New Size(_parentForm.getTimeLine("Audio/Video").getPos(e.Begin + e.Length) - _parentForm.getTimeLine("Audio/Video").getPos(e.Begin), KEYHEIGHT)
            .Left = CInt(_parentForm.Cursor1.leftValue + 5 - .Width / 2)
            ' Range keys always go on the Audio/Video row, whatever their event's layer.
            .Top = CInt(_parentForm.getTimeLine("Audio/Video").Top + _parentForm.getTimeLine("Audio/Video").Height / 2 - .Height)
            .Visible = True
            .Invalidate()
        End With
        AddHandler b.MouseDown, AddressOf Key_MouseDown
        AddHandler b.MouseUp, AddressOf Key_MouseUp
        AddHandler b.MouseMove, AddressOf Key_MouseMove
    End Sub

    Public Sub DeleteKeys()
        Dim b As IEnumerator = _parentForm.Controls.GetEnumerator()
        Dim k As Control
        While b.MoveNext()
            If TypeOf b.Current Is Key Then
                ' Current reads the live collection, so after Remove it is the next control.
                k = CType(b.Current, Control)
                _parentForm.Controls.Remove(k)
                k.Dispose()
            End If
        End While
        mSelectedKey = Nothing
    End Sub

    Public Function hasKeys() As Boolean
        Dim b As IEnumerator = _parentForm.Controls.GetEnumerator()
        While b.MoveNext()
            If TypeOf b.Current Is Key Then
                Return True
            End If
        End While
        Return False
    End Function

    ''' <summary>
    ''' Repositions every key for the current zoom, walking the controls by index. RangeKey is
    ''' tested first because a RangeKey also passes the Key test below.
    ''' </summary>
    Public Sub DrawKeys()
        Dim i As Integer
        Dim k As Key
        Dim x As Integer
        Dim ev As BaseEvent
        For i = 0 To _parentForm.Controls.Count - 1
            If TypeOf _parentForm.Controls(i) Is RangeKey Then
                k = CType(_parentForm.Controls(i), Key)
                x = CInt(_parentForm.Cursor1.getXPositionFromTimelineValue(k.timeValue, 1, _parentForm.ZoomMin, _parentForm.ZoomMax))
                k.Visible = True
                ' The range key's left edge is clamped to the timeline's left margin.
                If x < _parentForm.Timeline2.Left + BORDER Then
                    k.Left = _parentForm.Timeline2.Left + BORDER
                Else
                    k.Left = x
                End If
                ev = CType(_parentForm.Controls(i), RangeKey).BaseEvent
                ' Width is the end position minus the start position, applied to both the RangeKey
                ' and the control's Size.
                CType(_parentForm.Controls(i), RangeKey).setWidth(CInt(_parentForm.Cursor1.getXPositionFromTimelineValueWithoutMaxCheck(ev.Begin + ev.Length, -1, -1, -1) - _parentForm.Cursor1.getXPositionFromTimelineValue(ev.Begin, -1, -1, -1)))
                _parentForm.Controls(i).Size = New Size(CInt(_parentForm.Cursor1.getXPositionFromTimelineValueWithoutMaxCheck(ev.Begin + ev.Length, -1, -1, -1) - _parentForm.Cursor1.getXPositionFromTimelineValue(ev.Begin, -1, -1, -1)), KEYHEIGHT)
                ' Clips the key at the right margin. With Timeline2 at Left 0 and Width 600, the
                ' limit is 600 - 73 = 527, so a key at Left 500 keeps a width of 27.
                If k.Left + k.Width > _parentForm.Timeline2.Left + _parentForm.Timeline2.Width - BORDER Then
                    CType(_parentForm.Controls(i), RangeKey).setWidth(_parentForm.Timeline2.Left + _parentForm.Timeline2.Width - BORDER - k.Left)
                    _parentForm.Controls(i).Size = New Size(_parentForm.Timeline2.Left + _parentForm.Timeline2.Width - BORDER - k.Left, KEYHEIGHT)
                End If
                _parentForm.Controls(i).Invalidate()
            ElseIf TypeOf _parentForm.Controls(i) Is Key Then
                k = CType(_parentForm.Controls(i), Key)
                x = CInt(_parentForm.Cursor1.getXPositionFromTimelineValue(k.timeValue, 1, _parentForm.ZoomMin, _parentForm.ZoomMax))
                If TypeOf _parentForm.Controls(i) Is RangeKey Then
                    CType(_parentForm.Controls(i), RangeKey).Left = _parentForm.Timeline2.Left + x
                Else
                    ' Point keys shift 2 pixels left so their 5-pixel width sits centered on x.
                    k.Left = _parentForm.Timeline2.Left + x - 2
                End If
                ' Point keys outside ZoomMin..ZoomMax are hidden, while range keys stay visible.
                If k.timeValue <= _parentForm.ZoomMax And k.timeValue >= _parentForm.ZoomMin Then
                    k.Visible = True
                ElseIf Not TypeOf _parentForm.Controls(i) Is RangeKey Then
                    k.Visible = False
                End If
            End If
        Next
    End Sub

    Private Sub SetLRBounds()
        Dim b As New Key()
        leftBound = CInt(BORDER - b.Width / 2)
        ' Keeps a BORDER-wide margin on each side, measured from the key's center. For example, a
        ' key 10 wide on an 800-wide form gives 68 and 732.
        rightBound = CInt(_parentForm.Width - (BORDER - b.Width / 2))
    End Sub

    Private Sub Key_MouseClick(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.EventArgs)
        _parentForm.topSelected(keyTarget.mBaseEvent)
    End Sub

    Private Sub Key_MouseDblClick(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf keyTarget Is Key Then
            If mSelectedKey IsNot keyTarget Then
                stopDragKeys()
                mSelectedKey = keyTarget
                keyTarget.setMovingColor()
            End If
        ElseIf TypeOf keyTarget Is RangeKey Then
            mSelectedKey = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A new selection or a fresh press records the click point that the drag tolerance is measured
    ''' from.
    ''' </summary>
    Private Sub Key_MouseDown(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If mSelectedKey IsNot keyTarget Then
            mSelectedKey = keyTarget
            Me.clickPoint = New Point(e.X, e.Y)
        End If
        keyTarget.setMovingColor()
        If Not keyTarget.mDragging Then
            Me.clickPoint = New Point(e.X, e.Y)
            keyTarget.mDragging = True
        End If
        ' Reference x for the offset that the next MouseMove computes, updated on every press.
        keyTarget.lastXCoord = e.X
    End Sub

    Private Sub Key_MouseUp(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If keyTarget Is mSelectedKey Then
            ' Clears the drag flag on every key, not just this one.
            stopDragKeys()
            keyTarget.mDragging = False
            moveTolerance = constMoveTolerance
            keyTarget.setNormalColor()
            RaiseEvent KeyMoved(keyTarget)
            ' Point is a structure, so this resets it to (0, 0).
            Me.clickPoint = Nothing
        End If
    End Sub

    Private Sub stopDragKeys()
        Dim b As IEnumerator = _parentForm.Controls.GetEnumerator()
        While b.MoveNext()
            If TypeOf b.Current Is Key Then
                CType(b.Current, Key).mDragging = False
            End If
        End While
    End Sub

    Private Sub Key_MouseMove(ByRef keyTarget As Key, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If keyTarget Is mSelectedKey Then
            ' The grabbed pixel follows the pointer. With Left 200, a grab at x 2 and the pointer
            ' now at x 6, newLeft is 204.
            Dim newLeft As Integer = keyTarget.Left + (e.X - keyTarget.lastXCoord)
            ' A move applies only while dragging, beyond the tolerance and within the bounds. With
            ' a click at x 2 and tolerance 5, x 6 (distance 4) is ignored and x 8 (distance 6)
            ' moves the key, after which the tolerance is 1.
            If keyTarget.mDragging And Math.Abs(Math.Abs(clickPoint.X) - Math.Abs(e.X)) > moveTolerance And newLeft <= rightBound And newLeft >= leftBound And Not IsNothing(clickPoint) Then
                moveTolerance = 1
                If TypeOf keyTarget Is RangeKey Then
                    ' The new left edge is converted to a time and reported through KeyMoving. The
                    ' key is then placed from the event's Begin, so it moves only as far as the
                    ' handlers change Begin.
                    RaiseEvent KeyMoving(keyTarget.mBaseEvent, CDbl(_parentForm.Cursor1.getTimelineValue(New Point(newLeft, 0), 1)))
                    keyTarget.Left = CInt(_parentForm.Cursor1.getXPositionFromTimelineValue(keyTarget.mBaseEvent.Begin, 1, -1, -1))
                    ' Width is recomputed from Begin and Length after the handlers have run.
                    CType(keyTarget, RangeKey).setWidth(CInt(_parentForm.Cursor1.getXPositionFromTimelineValue(keyTarget.mBaseEvent.Begin + keyTarget.mBaseEvent.Length, 1, -1, -1) - _parentForm.Cursor1.getXPositionFromTimelineValue(keyTarget.mBaseEvent.Begin, 1, -1, -1)))
                    keyTarget.Refresh()
                Else
                    RaiseEvent KeyMoving(keyTarget.mBaseEvent, CDbl(_parentForm.Cursor1.getTimelineValue(New Point(newLeft, 0), keyTarget.Width)))
                    keyTarget.Left = CInt(_parentForm.Cursor1.getXPositionFromTimelineValue(keyTarget.mBaseEvent.Begin, keyTarget.Width, -1, -1))
                End If
            End If
        End If
    End Sub

End Class
End Namespace
