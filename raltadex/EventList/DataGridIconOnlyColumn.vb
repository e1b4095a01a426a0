Namespace EventList
    ''' <summary>
    ''' A grid column that paints an icon in each cell in place of text. The icon for each row comes
    ''' from the stream delegate passed to the constructor.
    ''' </summary>
    Public Class DataGridIconOnlyColumn : Inherits DataGridTextBoxColumn
        Private WithEvents _icons As ImageList
        Private _getIconIndex As delegateGetIconIndexForRow
        Private _getIconStream As delegateGetIconStreamForRow

        Public Sub New(ByVal Icons As ImageList, ByVal getIconIndex As delegateGetIconIndexForRow, ByVal getIconStream As delegateGetIconStreamForRow)
            MyBase.New()
            _icons = Icons
            _getIconIndex = getIconIndex
            _getIconStream = getIconStream
        End Sub

        Protected Overrides Sub paint(ByVal g As System.Drawing.Graphics, _
                                      ByVal bounds As System.Drawing.Rectangle, _
                                      ByVal source As System.Windows.Forms.CurrencyManager, _
                                      ByVal rowNum As Integer, _
                                      ByVal backBrush As System.Drawing.Brush, _
                                      ByVal foreBrush As System.Drawing.Brush, _
                                      ByVal alignToRight As Boolean)

            ' Any exception from the delegate or from drawing is caught and discarded. A failing
            ' row leaves its cell painted only as far as it got, and the grid carries on painting
            ' the other cells.
            Try

                g.FillRectangle(backBrush, bounds)

                Using b As New SolidBrush(Color.White)
                    ' This white fill covers the whole cell after the back brush, so the visible
                    ' background of every icon cell is white.
                    g.FillRectangle(b, bounds)
                End Using


                ' The Using block disposes the icon after drawing, so the delegate must return an
                ' icon the column is free to dispose. DrawIconUnstretched draws it at its own
                ' size, clipped to the cell bounds.
                Using rowIcon As Icon = _getIconStream(rowNum)
                    g.DrawIconUnstretched(rowIcon, bounds)
                End Using


            Catch ex As Exception


            End Try

        End Sub

        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, _
                                     ByVal rowNum As Integer, _
                                     ByVal bounds As System.Drawing.Rectangle, _
                                     ByVal readOnly1 As Boolean, _
                                     ByVal instantText As String, _
                                     ByVal cellIsVisible As Boolean)

            ' When the column maps to "Icon", no text box editor is opened. Any other mapping
            ' falls through to the normal text box editing.
            If Me.MappingName Is "Icon" Then
                Exit Sub
            End If

            MyBase.Edit(source, rowNum, bounds, readOnly1, instantText, cellIsVisible)
        End Sub
    End Class
End Namespace
