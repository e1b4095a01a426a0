' Label drawn as a flat button with a one-pixel bevel. When raised it has white top and left edges
' with black bottom and right edges, when sunken the colours swap, and setting Raised repaints at
' once.
Option Strict On

Public Class SinkableButton
	Inherits System.Windows.Forms.Label

	Private m_Raised As Boolean = True

	Public Property Raised() As Boolean
		Get
			Return (m_Raised)
		End Get
		Set(ByVal Value As Boolean)
			m_Raised = Value
			Me.Refresh()
		End Set

	End Property

	Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
		Dim g As System.Drawing.Graphics
		g = pevent.Graphics
		g.FillRectangle(New SolidBrush(Me.BackColor), pevent.ClipRectangle)
		Dim TopLeft, BottomRight As Pen
		If m_Raised Then
			TopLeft = Pens.White
			BottomRight = Pens.Black
		Else
			TopLeft = Pens.Black
			BottomRight = Pens.White
		End If

		Dim h, w, x, y As Integer
		x = 0
		y = 0
		h = Me.Height
		w = Me.Width
		g.DrawLine(TopLeft, x, y, x + w - 1, y)
		g.DrawLine(TopLeft, x, y, x, y + h - 1)
		' The right and bottom edges sit at width-1 and height-1, the last pixels inside the
		' control.
		g.DrawLine(BottomRight, x + w - 1, y, x + w - 1, y + h - 1)
		g.DrawLine(BottomRight, x, y + h - 1, x + w - 1, y + h - 1)

	End Sub
End Class
