Imports System.Windows.Forms
Imports System.Drawing
Namespace EventList

'''=== class DataGridIconTextColumn ====================================================
'''
''' <vbdoc>
''' Provides an icon plus the text in a DataGrid.
''' </vbdoc>
''' <remarks>
''' This implementation supports only read-only mode.
''' </remarks>
Public Class DataGridIconTextColumn
	Inherits DataGridTextBoxColumn

	''' <summary>
	''' A read-only column that draws an icon at the left of each cell and the text after it.
	''' </summary>
	Private WithEvents _icons As ImageList
	Private _getIconIndex As delegateGetIconIndexForRow

	Public Sub New(ByVal Icons As ImageList, ByVal getIconIndex As delegateGetIconIndexForRow)
		_icons = Icons
		_getIconIndex = getIconIndex
	End Sub

	' paint the column into the given bounds of the graphics object
	Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)

		Try
			' The delegate's result indexes _icons, so it must stay within Images.Count.
			Dim icon As Image = _icons.Images(_getIconIndex(rowNum))
			' The icon strip is as wide as the image and as tall as the row.
			Dim iconRect As Rectangle = New Rectangle(bounds.X, bounds.Y, icon.Size.Width, bounds.Height)
			g.FillRectangle(backBrush, iconRect)
			g.DrawImage(icon, iconRect)

			' The text is drawn in the remaining bounds, shifted right past the icon.
			bounds.X += iconRect.Width
			bounds.Width -= iconRect.Width

			MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
		Catch ex As Exception
		End Try

	End Sub
End Class
End Namespace
