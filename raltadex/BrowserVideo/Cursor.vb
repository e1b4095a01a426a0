' A slider control whose child CursorIcon moves horizontally between leftBound and rightBound,
' with its Left mapped linearly onto valueProp in minValue..maxValue. UpdatePosition turns a value
' into a position and UpdateValue turns a position back into a value. Setting Value therefore
' moves the icon, while dragging or clicking changes Value and raises valueChanged. A timer
' started on Load checks where the icon's centre sits and raises RightZone or leftZone near either
' end. Each repaint draws the formatted value under the icon.
Namespace BrowserVideo
Public Class Cursor

    Public Event valueChanged As valueChange
    Public Event RightZone As isInZone
    Public Event leftZone As isInZone

    Dim zoneRatio As Double
    Dim border As Integer
    Dim beginTimeProp As Double
    Dim endTimeProp As Double
    Dim valueProp As Double
    ''' <summary>
    ''' Step for a click beside the icon, kept at 0.9% of maxValue - minValue by UpdateClickStep
    ''' whenever either limit is set.
    ''' </summary>
    Dim ClickStep As Double
    Dim activated As Boolean
    ''' <summary>
    ''' Pointer X within CursorIcon at the press. Mouse coordinates are relative to the icon, which
    ''' moves with the drag, so this offset stays valid without being updated.
    ''' </summary>
    Dim lastXCoord As Integer
    Dim leftBound As Integer
    Dim rightBound As Integer
    Dim minValProp As Double
    Dim maxValProp As Double

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Cursor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        zoneRatio = 0.01
        border = 73
        Timer1.Start()
    End Sub

    Public ReadOnly Property leftValue() As Integer
        Get
            Return CursorIcon.Left
        End Get
    End Property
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


    ''' <summary>
    ''' True when x lies in the last zoneRatio share of the track; with bounds 0 and 500 and a ratio
    ''' of 0.01 the margin is 5, so any x of 495 or more qualifies.
    ''' </summary>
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

    Private Sub SetLRBounds()
    End Sub

    Private Sub CursorIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CursorIcon.MouseDown
        activated = True
        lastXCoord = e.X
    End Sub

    Private Sub CursorIcon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CursorIcon.MouseUp
        activated = False
    End Sub

    ''' <summary>
    ''' Moves the icon by how far the pointer has shifted from the grab offset. A step that would
    ''' leave leftBound..rightBound is dropped rather than clamped, so the icon can stop short of a
    ''' bound by up to one step.
    ''' </summary>
    Private Sub CursorIcon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CursorIcon.MouseMove
        Dim newVal As Integer
        newVal = CursorIcon.Left + (e.X - lastXCoord)
        If activated And newVal <= rightBound And newVal >= leftBound Then
            CursorIcon.Left = newVal
            UpdateValue()
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' With range 0..100, bounds 10..210 and value 25, the fraction is 0.25 and Left becomes 10 +
    ''' 200 * 0.25 = 60. The Double result is rounded when it is assigned to the Integer Left.
    ''' </summary>
    Public Sub UpdatePosition()
        Dim valueToTimelinePosition As Double
        valueToTimelinePosition = (valueProp - minValProp) / (maxValProp - minValProp)
        CursorIcon.Left = leftBound + (rightBound - leftBound) * valueToTimelinePosition
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' A result outside minValue..maxValue leaves valueProp unchanged, but valueChanged is still
    ''' raised with the current value.
    ''' </summary>
    Private Sub UpdateValue()
        Dim PositionValue As Double
        Dim Value As Double
        PositionValue = (CursorIcon.Left - leftBound) / (rightBound - leftBound)
        Value = minValProp + (maxValProp - minValProp) * PositionValue
        If Value >= minValProp And Value <= maxValProp Then
            valueProp = Value
        End If
        RaiseEvent valueChanged(valueProp)
    End Sub
    ''' <summary>
    ''' Applies the same mapping to any point's X. It also stores the result in valueProp, but it
    ''' neither moves the icon nor raises valueChanged.
    ''' </summary>
    Friend Function getTimelineValue(ByVal position As System.Drawing.Point) As Object
        Dim PositionValue As Double
        Dim Value As Double
        PositionValue = (position.X - leftBound) / (rightBound - leftBound)
        Value = minValProp + (maxValProp - minValProp) * PositionValue
        If Value >= minValProp And Value <= maxValProp Then
            valueProp = Value
        End If
        Return valueProp
    End Function

    Public Function getXPositionFromTimelineValue(ByVal value As Double) As Double
        Dim xCoord As Double
        xCoord = 0
        If value >= minValProp And value <= maxValProp Then
            xCoord = (value - minValProp) * (rightBound - leftBound) / (maxValProp - minValProp) + leftBound
        End If
        Return xCoord
    End Function

    Private Sub UpdateClickStep()
        ClickStep = (maxValProp - minValProp) * 0.009
    End Sub

    ''' <summary>
    ''' A press beside the icon steps the value down when left of it and up when right, clamping at
    ''' the limits; with range 0..200 the step is 1.8, so from 1.0 a left click lands on 0. The icon
    ''' is repositioned and valueChanged is raised even when the value did not change.
    ''' </summary>
    Private Sub Cursor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.X <= CursorIcon.Left Then
            If valueProp - ClickStep >= minValProp Then
                valueProp -= ClickStep
            Else
                valueProp = minValProp
            End If
        End If
        If e.X >= CursorIcon.Right Then
            If valueProp + ClickStep <= maxValProp Then
                valueProp += ClickStep
            Else
                valueProp = maxValProp
            End If
        End If
        UpdatePosition()
        RaiseEvent valueChanged(valueProp)
    End Sub


    Private Sub Cursor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetLRBounds()
    End Sub


    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        DrawText(e)
    End Sub
    ''' <summary>
    ''' With Left 100, icon width 20 and text width 40, x = 100 - 20 + 10 = 90, and the origin is
    ''' moved to the icon's bottom edge so the text draws at 0,0 beneath it.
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

    ''' <summary>
    ''' Tests the icon's centre, its Left plus half its width, against both end zones.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Actual As Integer
        Actual = CursorIcon.Left + CursorIcon.Width / 2
        If isInRightZone(Actual) Then
            RaiseEvent RightZone()
        End If
        If isInLeftZone(Actual) Then
            RaiseEvent leftZone()
        End If
    End Sub

    Public Delegate Sub isInZone()
    Public Delegate Sub valueChange(ByVal value As Double)
End Class
End Namespace
