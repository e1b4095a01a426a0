''' <summary>
''' The layout preview of step 3: the layers of the current layout, scaled to the control, each
''' with the name of the event it shows at mCurrentPosition.
''' </summary>
Public Class LayoutDisplayer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Time in seconds whose events are shown; set it, then call Redraw.
    ''' </summary>
    Public mCurrentPosition As Double

    Public Sub New()
        MyBase.New()
        ' Redrawn twice a second while the video plays, so it is painted off screen first.
        Me.DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' The layout has changed. Each paint reads the layers from DefaultLayout.current, so a
    ''' repaint is enough.
    ''' </summary>
    Public Sub resetLayout()
        Redraw()
    End Sub

    Public Sub Redraw()
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim app As raltadex.Application.ApplicationProxy = raltadex.Application.ApplicationProxy.GetInstance()
        Dim layers As IEnumerator = app.DefaultLayout.current.GetEnumerator
        While layers.MoveNext
            Dim l As raltadex.Layout.Layer = CType(layers.Current, raltadex.Layout.Layer)
            ' The region is in percent of the presentation, e.g. (50, 1, 45, 45) on a 218x162
            ' control is 98x73 at 109,2.
            Dim r As New Rectangle(CInt(l.Region.X * Width / 100), CInt(l.Region.Y * Height / 100), _
                CInt(l.Region.Width * Width / 100), CInt(l.Region.Height * Height / 100))
            e.Graphics.DrawRectangle(Pens.Gray, r)
            e.Graphics.DrawString(l.Name, Me.Font, Brushes.Gray, r.X + 2, r.Y + 2)

            ' Events come in order of begin, so of the events on this layer begun and not yet
            ' hidden at mCurrentPosition, the last is the one the layer shows.
            Dim shown As String = ""
            Dim events As IEnumerator = app.Events.GetEnumeratorWithPredicate( _
                New CollectionUtil.UnclosedAtTimePredicate( _
                    New CollectionUtil.BelongToLayerPredicate(New CollectionUtil.URLPredicate, l), mCurrentPosition))
            While events.MoveNext
                shown = CType(events.Current, raltadex.Events.BaseEvent).Name
            End While
            e.Graphics.DrawString(shown, Me.Font, Brushes.White, _
                New RectangleF(r.X + 2, r.Y + 2 + Me.Font.Height, r.Width - 4, r.Height - 4 - Me.Font.Height))
        End While
    End Sub

End Class
