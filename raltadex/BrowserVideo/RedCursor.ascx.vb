' A draggable cursor on a timeline that maps between a Double value in [minValue, maxValue] and
' the icon's horizontal pixel position between two bounds set from a fixed border. Dragging the
' icon or clicking beside it changes the value and raises valueChanged, and setting Value moves
' the icon. The value is drawn as red text above the icon. A timer checks whether the icon's
' centre is near either end and raises leftZone or RightZone on each tick while it stays there.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports raltadex.BasicExtensions

Namespace BrowserVideo
Public Class RedCursor

    Public Event leftZone As isInZone
    Public Event RightZone As isInZone

    Public Event valueChanged As valueChange

    ''' <summary>
    ''' Fraction of the track width that counts as an edge zone.
    ''' </summary>
    Private zoneRatio As Double
    Private border As Integer
    Private beginTimeProp As Double
    Private endTimeProp As Double
    Private valueProp As Double
    Private ClickStep As Double
    Private activated As Boolean
    Private lastXCoord As Integer
    Private leftBound As Integer
    Private rightBound As Integer
    Private minValProp As Double
    Private maxValProp As Double
    Private mVisible As Boolean

    ''' <summary>
    ''' Bounds, zone ratio and border are only set in Load, so a Value assigned before Load is
    ''' positioned with zero bounds.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub RedCursor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        zoneRatio = 0.01
        border = 73
        Me.SetLRBounds()
        Timer1.Start()
        ' The cursor and its text start hidden when the value is exactly zero at load time.
        mVisible = Not (Me.Value = 0)
        Me.CursorIcon.Visible = Not (Me.Value = 0)

    End Sub
    Public ReadOnly Property leftValue() As Integer
        Get
            Return Me.CursorIcon.Left
        End Get
    End Property
    Public Property Value() As Double
        Get
            Return valueProp
        End Get
        Set(ByVal Value As Double)
            valueProp = Value
            Me.UpdatePosition()
        End Set
    End Property

    Public Property minValue() As Double
        Get
            Return minValProp
        End Get
        Set(ByVal Value As Double)
            minValProp = Value
            Me.UpdateClickStep()
        End Set
    End Property

    Public Property maxValue() As Double
        Get
            Return maxValProp
        End Get
        Set(ByVal Value As Double)
            maxValProp = Value
            Me.UpdateClickStep()
        End Set
    End Property

    Public Property BeginTime() As Double
        Get
            Return beginTimeProp
        End Get
        Set(ByVal Value As Double)
            beginTimeProp = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property EndTime() As Double
        Get
            Return endTimeProp
        End Get
        Set(ByVal Value As Double)
            endTimeProp = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property ShowMe() As Boolean
        Get
            Return mVisible
        End Get
        Set(ByVal Value As Boolean)
            mVisible = Value
            Me.CursorIcon.Visible = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' With bounds 68 and 422 and ratio 0.01 the zone is 3.54 pixels wide, so any x of 418.46 or
    ''' more counts.
    ''' </summary>
    Private Function isInRightZone(ByVal x As Integer) As Boolean
        Dim size As Double = (rightBound - leftBound) * zoneRatio
        If x >= rightBound - size Then
            Return True
        End If
        Return False
    End Function
    Private Function isInLeftZone(ByVal x As Integer) As Boolean
        Dim size As Double = (rightBound - leftBound) * zoneRatio
        If x <= leftBound + size Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Bounds are expressed in terms of the icon's Left edge, so subtracting half its width lines
    ''' the icon's centre up with the border. For example, Width 500 and icon width 10 give 68 and
    ''' 422.
    ''' </summary>
    Private Sub SetLRBounds()
        leftBound = CInt(border - (Me.CursorIcon.Width / 2))
        rightBound = CInt((Me.Width - border) - (Me.CursorIcon.Width / 2))
    End Sub

    Private Sub CursorIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CursorIcon.MouseDown
        activated = True
        lastXCoord = e.X

    End Sub

    Private Sub CursorIcon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CursorIcon.MouseUp
        activated = False

    End Sub

    ''' <summary>
    ''' e.X is relative to the icon, and the icon moves with the mouse, so e.X minus the x captured
    ''' on MouseDown gives the drag offset without updating lastXCoord. Moves that would leave the
    ''' bounds are ignored.
    ''' </summary>
    Private Sub CursorIcon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CursorIcon.MouseMove
        Dim possiblePosition As Integer = Me.CursorIcon.Left + (e.X - lastXCoord)
        If (activated And possiblePosition <= Me.rightBound And possiblePosition >= Me.leftBound) Then
            Me.CursorIcon.Left = possiblePosition
            Me.UpdateValue()
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' For example, min 0, max 100, value 25 and bounds 68 to 422 give Left = 68 + 354 × 0.25 =
    ''' 156.5, which CInt rounds to 156.
    ''' </summary>
    Public Sub UpdatePosition()
        Dim relativePosition As Double
        relativePosition = (valueProp - minValProp) / (maxValProp - minValProp)
        Me.CursorIcon.Left = CInt(Me.leftBound + (rightBound - leftBound) * relativePosition)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' valueChanged is raised even when the computed value falls outside the range and valueProp is
    ''' kept.
    ''' </summary>
    Private Sub UpdateValue()
        Dim relativePosition As Double
        Dim possibleNewValue As Double
        relativePosition = (Me.CursorIcon.Left - leftBound) / (rightBound - leftBound)
        possibleNewValue = minValProp + (maxValProp - minValProp) * relativePosition
        If possibleNewValue >= minValProp And possibleNewValue <= maxValProp Then
            valueProp = possibleNewValue
        End If
        RaiseEvent valueChanged(valueProp)
    End Sub


    ''' <summary>
    ''' Besides returning the value under position.X, this stores it as the current value without
    ''' moving the icon or raising valueChanged. Out-of-range positions return the previous value.
    ''' </summary>
    Public Function getTimelineValue(ByVal position As Point)
        Dim relativePosition As Double
        Dim possibleNewValue As Double
        relativePosition = (position.X - leftBound) / (rightBound - leftBound)
        possibleNewValue = minValProp + (maxValProp - minValProp) * relativePosition
        If possibleNewValue >= minValProp And possibleNewValue <= maxValProp Then
            valueProp = possibleNewValue
        End If
        Return valueProp
    End Function

    ''' <summary>
    ''' Values outside [minValue, maxValue] give 0.
    ''' </summary>
    Public Function getXPositionFromTimelineValue(ByVal value As Double) As Double
        Dim xCoord As Double = 0
        If (value >= minValProp And value <= maxValProp) Then
            xCoord = (((value - minValProp) * (rightBound - leftBound)) / (maxValProp - minValProp)) + leftBound
        End If
        Return xCoord
    End Function

    ''' <summary>
    ''' One click beside the icon moves the value by 0.9 percent of the range, for example 0.9 for a
    ''' range of 0 to 100.
    ''' </summary>
    Private Sub UpdateClickStep()
        ClickStep = (maxValProp - minValProp) * 0.009
    End Sub
    ''' <summary>
    ''' Clicks left of the icon step down and clicks right of it step up, clamping at the range
    ''' ends, so a value of 0.5 with a step of 0.9 drops to the minimum.
    ''' </summary>
    Private Sub RedCursor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If (e.X <= Me.CursorIcon.Left) Then
            If (valueProp - ClickStep >= minValProp) Then
                valueProp -= ClickStep
            Else
                valueProp = minValProp
            End If
        End If

        If (e.X >= Me.CursorIcon.Right) Then
            If (valueProp + ClickStep <= maxValProp) Then
                valueProp += ClickStep
            Else
                valueProp = maxValProp
            End If
        End If
        Me.UpdatePosition()
        RaiseEvent valueChanged(valueProp)
    End Sub

    Private Sub RedCursor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetLRBounds()
    End Sub

    ''' <summary>
    ''' When hidden, the base painting is skipped as well as the text.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If mVisible Then
            MyBase.OnPaint(e)
            Me.DrawText(e)
        End If
    End Sub


    Private Sub DrawText(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim tempTime As String = TimeConversion.formatTime(Me.valueProp)
        ' Centres the text horizontally on the icon and places it just above the icon's top edge.
        Dim xPosition As Single = Me.CursorIcon.Left - e.Graphics.MeasureString(tempTime, Me.Font).Width / 2 + Me.CursorIcon.Width / 2
        e.Graphics.TranslateTransform(xPosition, Me.CursorIcon.Top - e.Graphics.MeasureString(tempTime, Me.Font).Height)
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        e.Graphics.TextContrast = 10
        Using b As New SolidBrush(Color.Red)
            e.Graphics.DrawString(tempTime, Me.Font, b, 0, 0)
        End Using
    End Sub

    ''' <summary>
    ''' The icon's centre is tested, and the events repeat on every tick while the centre stays in a
    ''' zone.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim tempCursor As Integer = Me.CursorIcon.Left + Me.CursorIcon.Width / 2
        If Me.isInRightZone(tempCursor) Then
            RaiseEvent RightZone()
        End If
        If Me.isInLeftZone(tempCursor) Then
            RaiseEvent leftZone()
        End If
    End Sub

    Public Delegate Sub isInZone()
    Public Delegate Sub valueChange(ByVal value As Double)

End Class
End Namespace
