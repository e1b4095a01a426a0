' A slider in which the whole control moves within its parent: dragging changes Me.Left, clamped
' to leftBound..rightBound and mapped linearly onto valueProp in minValue..maxValue. The owner
' supplies the zone width through SetLRBounds, and the helpers only rebuild it from bounds already
' set. The conversion helpers can work for an object of another width by recomputing the bounds
' for that width, computing the result, then restoring the bounds for the control's own width. The
' timer, started in the constructor, raises RightZone or leftZone when Left nears either bound.
Namespace BrowserVideo
Public Class GreatCursor
    Public Event leftZone As isInZone
    Public Event RightZone As isInZone
    Public Event valueChanged As valueChange
    Dim zoneRatio As Double

    ''' <summary>
    ''' SetLRBounds keeps the bounds BORDER inside each end, so the helpers below rebuild the zone
    ''' width as rightBound + BORDER + Width / 2.
    ''' </summary>
    Const BORDER As Integer = 73

    Dim beginTimeProp As Double
    Dim endTimeProp As Double
    Dim valueProp As Double
    Dim ClickStep As Double
    Dim activated As Boolean
    Dim lastXCoord As Integer
    Dim leftBound As Integer
    Dim rightBound As Integer
    Dim minValProp As Double
    Dim maxValProp As Double


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        MyLoad()
    End Sub

    ''' <summary>
    ''' Called from the constructor, so zoneRatio is set and the timer ticks from construction
    ''' rather than from Load.
    ''' </summary>
    Private Sub MyLoad()
        zoneRatio = 0.01
        Timer1.Start()
    End Sub

    Public ReadOnly Property leftValue() As Integer
        Get
            Return Me.Left
        End Get
    End Property
    ''' <summary>
    ''' The setter moves the control but, unlike a drag, raises no valueChanged.
    ''' </summary>
    Property Value() As Double
        Get
            Value = valueProp
        End Get
        Set(ByVal Value As Double)
            valueProp = Value
            UpdatePosition()
        End Set
    End Property

    Property minValue() As Double
        Get
            minValue = minValProp
        End Get
        Set(ByVal Value As Double)
            minValProp = Value
            UpdateClickStep()
        End Set
    End Property
    Property maxValue() As Double
        Get
            maxValue = maxValProp
        End Get
        Set(ByVal Value As Double)
            maxValProp = Value
            UpdateClickStep()
        End Set
    End Property

    Public Property BeginTime() As Double
        Get
            BeginTime = beginTimeProp
        End Get
        Set(ByVal Value As Double)
            beginTimeProp = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property EndTime() As Double
        Get
            EndTime = endTimeProp
        End Get
        Set(ByVal Value As Double)
            endTimeProp = Value
            Me.Invalidate()
        End Set
    End Property


    Private Function isInRightZone(ByVal x As Integer) As Boolean
        Dim diff As Double
        diff = (rightBound - leftBound) * zoneRatio
        If x >= (rightBound - diff) Then
            Return True
        End If
        Return False
    End Function

    Private Function isInLeftZone(ByVal x As Integer) As Boolean
        Dim diff As Double
        diff = (rightBound - leftBound) * zoneRatio
        If x <= (leftBound + diff) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The bounds limit Left so that the control's centre stays BORDER pixels in from each end.
    ''' With zoneWidth 600 and width 50, leftBound is 73 - 25 = 48 and rightBound is 600 - 73 - 25 =
    ''' 502. Omitting objectWidth, or passing -1, uses the control's own width.
    ''' </summary>
    Sub SetLRBounds(ByVal zoneWidth As Double, Optional ByVal objectWidth As Double = -1)
        If objectWidth = -1 Then
            objectWidth = Me.Width
        End If
        leftBound = BORDER - objectWidth / 2
        rightBound = zoneWidth - BORDER - objectWidth / 2
    End Sub

    Private Sub GreatCursor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If IsOverCursor(e) Then
            activated = True
            lastXCoord = e.X
            Me.Cursor = System.Windows.Forms.Cursors.Hand
        End If
    End Sub
    ''' <summary>
    ''' A drag starts only when the press falls strictly inside this fixed rectangle in control
    ''' coordinates.
    ''' </summary>
    Private Function IsOverCursor(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        If e.X > 0 And e.Y > 76 And e.X < 51 And e.Y < 93 Then
            Return True
        End If
        Return False

    End Function

    Private Sub GreatCursor_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        activated = False
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub

    ''' <summary>
    ''' e.X is relative to the control, which moves with the drag, so lastXCoord stays the grab
    ''' offset. A step past a bound clamps Left to that bound and records the overshoot as a
    ''' negative distance: with rightBound 502, Left 500 and a move of 10, newVal is 510, Left
    ''' becomes 502 and overshoot is -8.
    ''' </summary>
    Private Sub GreatCursor_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim newVal As Integer
        Dim overshoot As Integer
        newVal = Me.Left + (e.X - lastXCoord)
        overshoot = 0
        If activated Then
            If (newVal <= rightBound And newVal >= leftBound) Then
                Me.Left = newVal
            ElseIf (newVal > rightBound) Then
                overshoot = rightBound - newVal
                Me.Left = rightBound
            ElseIf (newVal < leftBound) Then
                overshoot = newVal - leftBound
                Me.Left = leftBound
            End If
            UpdateValue(overshoot)
            Me.Invalidate()
            ' Refresh repaints immediately, so the time label keeps up with the drag.
            Me.Refresh()

            ' Outside minValue..maxValue valueProp keeps its last value.
            valueProp = getLessCheckedTimelineValue(Me.Left, Me.Width)

            ' UpdateValue has already raised an event for this move; this second raise carries the
            ' value recomputed just above.
            RaiseEvent valueChanged(valueProp, 0, 0)
        End If
    End Sub

    Public Sub UpdatePosition()
        Dim valueToTimelinePosition As Double
        valueToTimelinePosition = (valueProp - minValProp) / (maxValProp - minValProp)
        Me.Left = leftBound + (rightBound - leftBound) * valueToTimelinePosition
        Me.Invalidate()
    End Sub
    Private Sub UpdateValue(Optional ByVal dist As Integer = 0, Optional ByVal Rdist As Integer = 0)
        Dim PositionValue As Double
        Dim Value As Double
        PositionValue = (Me.Left - leftBound) / (rightBound - leftBound)
        Value = minValProp + (maxValProp - minValProp) * PositionValue
        If Value >= minValProp And Value <= maxValProp Then
            valueProp = Value
        End If
        RaiseEvent valueChanged(valueProp, 0, 0)

    End Sub
    ''' <summary>
    ''' zoneWidth is rebuilt from rightBound before SetLRBounds changes it, and the bounds are
    ''' restored with Me.Width afterwards. The rebuilt width is exact only when the bounds were last
    ''' set for the current Width. Like UpdateValue, this method writes valueProp, but it does not
    ''' move the control or raise an event.
    ''' </summary>
    Public Function getTimelineValue(ByVal position As System.Drawing.Point, Optional ByVal _width As Double = -1) As Object
        Dim PositionValue As Double
        Dim Value As Double
        Dim zoneWidth As Object
        ' With bounds 48..502 for width 50 this gives back 502 + 73 + 25 = 600; with _width 20 the
        ' bounds briefly become 63..517.
        zoneWidth = rightBound + BORDER + Me.Width / 2
        If _width <> -1 Then
            SetLRBounds(zoneWidth, _width)
        End If
        PositionValue = (position.X - leftBound) / (rightBound - leftBound)
        Value = minValProp + (maxValProp - minValProp) * PositionValue
        If Value >= minValProp And Value <= maxValProp Then
            valueProp = Value
        End If
        SetLRBounds(zoneWidth, Me.Width)
        Return valueProp
    End Function

    ''' <summary>
    ''' Works like getTimelineValue but takes a bare X. MouseMove passes the control's Left and
    ''' Width, so the temporary bounds equal the current ones.
    ''' </summary>
    Private Function getLessCheckedTimelineValue(ByVal xPosition As Integer, Optional ByVal _width As Double = -1) As Object
        Dim PositionValue As Double
        Dim Value As Double
        Dim zoneWidth As Object
        zoneWidth = rightBound + BORDER + Me.Width / 2
        If _width <> -1 Then
            SetLRBounds(zoneWidth, _width)
        End If
        PositionValue = (xPosition - leftBound) / (rightBound - leftBound)
        Value = minValProp + (maxValProp - minValProp) * PositionValue
        If (Value >= minValProp And Value <= maxValProp) Then
            valueProp = Value
        End If
        SetLRBounds(zoneWidth, Me.Width)
        Return valueProp

    End Function

    ''' <summary>
    ''' A min or max left at -1 falls back to minValue or maxValue, so -1 itself cannot be passed as
    ''' a limit. With value 30, range 0..60 and bounds 48..502, x is 30 * 454 / 60 + 48 = 275;
    ''' values outside min..max give 0.
    ''' </summary>
    Public Function getXPositionFromTimelineValue(ByVal value As Double, Optional ByVal _width As Double = -1, Optional ByVal min As Double = -1, Optional ByVal max As Double = -1) As Double
        Dim xCoord As Double
        Dim zoneWidth As Object
        If max = -1 Then
            max = maxValProp
        End If
        If min = -1 Then
            min = minValProp
        End If
        zoneWidth = rightBound + BORDER + Me.Width / 2
        If _width <> -1 Then
            SetLRBounds(zoneWidth, _width)
        End If
        xCoord = 0
        If value >= min And value <= max Then
            xCoord = (value - min) * (rightBound - leftBound) / (max - min) + leftBound
        End If
        SetLRBounds(zoneWidth, Me.Width)
        Return xCoord
    End Function
    ''' <summary>
    ''' Only the lower limit is checked, so values above max extrapolate past rightBound: with the
    ''' same range and bounds, 90 gives 90 * 454 / 60 + 48 = 729.
    ''' </summary>
    Public Function getXPositionFromTimelineValueWithoutMaxCheck(ByVal value As Double, Optional ByVal _width As Double = -1, Optional ByVal min As Double = -1, Optional ByVal max As Double = -1) As Double
        Dim xCoord As Double
        Dim zoneWidth As Object
        If max = -1 Then
            max = maxValProp
        End If
        If min = -1 Then
            min = minValProp
        End If
        zoneWidth = rightBound + BORDER + Me.Width / 2
        If _width <> -1 Then
            SetLRBounds(zoneWidth, _width)
        End If
        xCoord = 0
        If value >= min Then
            xCoord = (value - min) * (rightBound - leftBound) / (max - min) + leftBound
        End If
        SetLRBounds(zoneWidth, Me.Width)
        Return xCoord
    End Function
    Private Sub UpdateClickStep()
        ClickStep = (maxValProp - minValProp) * 0.009
    End Sub

    ''' <summary>
    ''' Resizing leaves the bounds unchanged, so they keep reflecting the width given to the last
    ''' SetLRBounds call.
    ''' </summary>
    Private Sub Cursor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        DrawText(e)
    End Sub
    ''' <summary>
    ''' The label is centred on CursorIcon inside this control, so it travels with the control as it
    ''' moves.
    ''' </summary>
    Private Sub DrawText(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim timeText As String
        Dim x As Single
        timeText = TimeConversion.formatTime(valueProp)
        x = CType(CursorIcon.Left - e.Graphics.MeasureString(timeText, Me.Font).Width / 2 + CursorIcon.Width / 2, Single)
        e.Graphics.TranslateTransform(x, CursorIcon.Top + CursorIcon.Height)
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Using b As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(timeText, Me.Font, b, 0, 0)
        End Using
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Actual As Integer
        ' The bounds are limits for Left, so Left is tested. Until SetLRBounds runs both bounds
        ' are 0, so any Left at or right of 0 counts as the right zone on every tick.
        Actual = Me.Left
        If isInRightZone(Actual) Then
            RaiseEvent RightZone()
        End If
        If isInLeftZone(Actual) Then
            RaiseEvent leftZone()
        End If
    End Sub

    Public Delegate Sub isInZone()
    ''' <summary>
    ''' Every raise in this class passes 0 for both move distances.
    ''' </summary>
    Public Delegate Sub valueChange(ByVal value As Double, ByVal LeftMoveValue As Integer, ByVal RightMoveValue As Integer)
End Class
End Namespace
