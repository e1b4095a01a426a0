' Lays out and draws a horizontal time ruler from BeginTime to EndTime: evenly spaced ticks
' between two BORDER margins, time labels and cursor icons over the end ticks, and a vertical
' cursor line. Setting BeginTime or EndTime rebuilds the label strings through
' TimeConversion.formatTime. Setting NumTicks resizes both arrays and recomputes positions and
' labels. Every setter then invalidates the control. Tick positions are computed only in the
' NumTicks setter, from the Width and Height at that moment, and getPos maps a time onto the same
' pixel span the ticks cover.
Imports System.Drawing.Text

Namespace BrowserVideo
Public Class Timeline

    Private beginTimeProp As Double
    Private endTimeProp As Double
    ''' <summary>
    ''' Sized for the default eight ticks; only the first numTicksProp entries are filled and read.
    ''' </summary>
    Private stamps(8) As String
    Private numTicksProp As Integer
    Private tickSize As Integer
    ''' <summary>
    ''' Anchor points on the baseline, filled by ComputeTickPositions; until NumTicks is set every
    ''' entry is (0, 0).
    ''' </summary>
    Private tickPos(8) As Point
    Private mCursorIconsDisplayed As Boolean
    Private mTimeDisplayed As Boolean
    Private mCurrentPosition As Integer

    ''' <summary>
    ''' Pixel margin on each side, shared by the tick layout and getPos so that times and ticks line
    ''' up.
    ''' </summary>
    Private Const BORDER As Integer = 73

    Public Sub New()
        InitializeComponent()
        MyLoad()
    End Sub

    '   === Initialization of the Control  === 
    Private Sub MyLoad()

        '   Sets initial Ticks count for Timeline control
        tickSize = 4
        numTicksProp = 8

        mCursorIconsDisplayed = False
        mTimeDisplayed = False

    End Sub

    '	==== Properties of Control ====
    Public Property CursorIconsDisplayed() As Boolean
        Get
            Return mCursorIconsDisplayed
        End Get
        Set(ByVal newIc As Boolean)
            mCursorIconsDisplayed = newIc
        End Set
    End Property

    Public Property TimeDisplayed() As Boolean
        Get
            Return mTimeDisplayed
        End Get
        Set(ByVal newTime As Boolean)
            mTimeDisplayed = newTime
        End Set
    End Property

    Public Property NumTicks() As Integer
        Get
            Return numTicksProp
        End Get
        Set(ByVal valNumTicks As Integer)
            numTicksProp = valNumTicks
            ' ReDim drops the old contents and gives valNumTicks + 1 slots, so positions and
            ' stamps must both be recomputed afterwards.
            ReDim stamps(valNumTicks)
            ReDim tickPos(valNumTicks)
            ComputeTickPositions()
            ComputeStamps()
            Me.Invalidate()
        End Set
    End Property

    Public Property BeginTime() As Double
        Get
            Return beginTimeProp
        End Get
        Set(ByVal valBeginTime As Double)
            beginTimeProp = valBeginTime
            ComputeStamps()
            Me.Invalidate()
        End Set
    End Property

    Public Property EndTime() As Double
        Get
            Return endTimeProp
        End Get
        Set(ByVal valEndTime As Double)
            endTimeProp = valEndTime
            ComputeStamps()
            Me.Invalidate()
        End Set
    End Property

    '	===== Compute Time Marks on the Timeline ====
    Private Sub ComputeStamps()
        Dim tickCount As Integer = numTicksProp	'Amount Of Ticks On Timeline
        Dim dTimeStep As Double					'Length Of The One Timestep
        Dim i As Integer
        Dim time As Double


        ' n ticks span n − 1 intervals; e.g. BeginTime 0, EndTime 70 and 8 ticks give a step of 10
        ' seconds, so labels run from 00:00:00:00 to 00:01:10:00.
        dTimeStep = (endTimeProp - beginTimeProp) / (tickCount - 1)

        For i = 0 To numTicksProp - 1
            time = beginTimeProp + i * dTimeStep
            stamps(i) = TimeConversion.formatTime(time)
        Next
    End Sub

    '	  ===== Converts Time To Coordinate On Panel	=====
    Public Function getPos(ByVal time As Double) As Integer
        '		Given Time In Seconds
        '		Returns Corresponding Coordinate On Panel

        If time < beginTimeProp Or time > endTimeProp Or beginTimeProp = endTimeProp Then
            ' -1 means outside the range; both ends count as inside. An empty range has no
            ' position.
            getPos = -1
            Exit Function
        End If

        Dim swingTime As Double = endTimeProp - beginTimeProp
        Dim ratio As Double = (time - beginTimeProp) / swingTime
        Dim swingPos As Double = (Me.Width - (2 * BORDER)) 'pixels minus borders
        ' Linear interpolation; e.g. Width 546 leaves 400 pixels, and time 25 in the range 0 to
        ' 100 gives ratio 0.25 and X = 73 + 100 = 173, rounded into the Integer result.
        getPos = BORDER + ratio * swingPos

    End Function

    '	==== Computes Tick Coords ========
    Private Sub ComputeTickPositions()
        Dim ty As Integer			'Constant Y Coordinate of Ticks
        Dim pixelStep As Integer	'Amount of Pixels Between Two Neighborhood Ticks
        Dim i As Integer			'Loop Variable

        'Compute Coordinates Of Ticks
        ty = Me.Height / 2

        'Compute Step Between Ticks
        pixelStep = (Me.Width - (2 * BORDER)) / (numTicksProp - 1)

        ' pixelStep was rounded to whole pixels, so error adds up: Width 546 with 8 ticks gives
        ' 400 / 7 ≈ 57.14 → 57, putting ticks at 73, 130 … 472, one short of 473.
        For i = 0 To (numTicksProp - 1)
            tickPos(i).X = BORDER + i * pixelStep
            tickPos(i).Y = ty
        Next

    End Sub


    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e) 'Calls Panel Painting Routine

    End Sub

    ' === Draws TimeLine	=====
    Private Sub DrawRuler(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim counter As Integer

        'Draws Tick Stamps
        For counter = 0 To (numTicksProp - 1)
            ' Each tick is a 2-pixel-wide stroke tickSize pixels tall, rising from the baseline.
            e.Graphics.DrawLine(New System.Drawing.Pen(Me.ForeColor, 2), tickPos(counter).X, tickPos(counter).Y - tickSize, tickPos(counter).X, tickPos(counter).Y)
        Next

        'Draws Time Line Between Ends Ticks
        e.Graphics.DrawLine(New System.Drawing.Pen(Me.ForeColor, 2), tickPos(0).X, tickPos(0).Y, tickPos(numTicksProp - 1).X, tickPos(numTicksProp - 1).Y)
    End Sub

    '	=== Positions Icons on Timeline ===
    Private Sub DrawIcons(ByVal e As System.Windows.Forms.PaintEventArgs)
        Me.CursorIconLeft.Visible = mCursorIconsDisplayed
        Me.CursorIconRight.Visible = mCursorIconsDisplayed
        ' Icons are centered horizontally on the first and last ticks and centered vertically 2 ×
        ' tickSize above the baseline.
        CursorIconLeft.Left = tickPos(0).X - CursorIconLeft.Width / 2
        CursorIconLeft.Top = tickPos(0).Y - (CursorIconLeft.Height / 2) - (2 * tickSize)
        CursorIconRight.Left = tickPos(NumTicks - 1).X - (CursorIconRight.Width / 2)
        CursorIconRight.Top = tickPos(NumTicks - 1).Y - (CursorIconRight.Height / 2) - (2 * tickSize)
    End Sub

    '	=== Draws Time Marks on Timeline ===
    Private Sub DrawTime(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim textPos As Single

        If mTimeDisplayed Then
            '	  === Draws Left Time Mark ====
            textPos = tickPos(0).X - (e.Graphics.MeasureString(stamps(0), Me.Font).Width / 2)
            ' The label is drawn at the origin of a shifted coordinate system: centered on the
            ' tick by half its measured width, and raised by 4 × tickSize plus the icon height to
            ' clear the cursor icon.
            e.Graphics.TranslateTransform(textPos, tickPos(0).Y - (4 * tickSize) - CursorIconLeft.Height)
            e.Graphics.TextRenderingHint = TextRenderingHint.AntiAlias
            e.Graphics.DrawString(stamps(0), Me.Font, New System.Drawing.SolidBrush(Me.ForeColor), 0, 0)
            e.Graphics.ResetTransform()

            '	  === Draws Right Time Mark ====
            textPos = tickPos(numTicksProp - 1).X - (e.Graphics.MeasureString(stamps(numTicksProp - 1), Me.Font).Width / 2)
            e.Graphics.TranslateTransform(textPos, tickPos(numTicksProp - 1).Y - (4 * tickSize) - CursorIconLeft.Height)
            e.Graphics.TextRenderingHint = TextRenderingHint.AntiAlias
            e.Graphics.DrawString(stamps(numTicksProp - 1), Me.Font, New System.Drawing.SolidBrush(Me.ForeColor), 0, 0)
        End If
    End Sub

    Protected Sub DrawCursorLine(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.5), mCurrentPosition, 0, mCurrentPosition, Me.Height)

    End Sub



    ''' <summary>
    ''' Untyped (Object) setter: the value is converted to Integer and used as the pixel X of the
    ''' cursor line, the same coordinates getPos returns.
    ''' </summary>
    Public WriteOnly Property CurrentPosition()
        Set(ByVal Value)
            mCurrentPosition = Value
        End Set
    End Property



End Class
End Namespace
