' Shows an events collection as a read-only DataGrid with one row per event: icon, localized type
' name, name, begin, length and end time. updateKeys stores the collection and rebuilds the grid
' through CreateDataSource, which also finds the row of the collection's current event and records
' it in mSelectedIndex. Each row keeps its event object in a hidden first column. The icon
' callbacks and the current-cell handler read that object back from the grid's DataView by row
' index and turn it into an icon or a topChanged event. Header and type texts come from
' application settings keys.
Imports System.Configuration
Imports raltadex.TimeConversion
Namespace EventList
Public Class EventListGrid
    Inherits System.Windows.Forms.UserControl


#Region " Events "

    ''' <summary>
    ''' Raised with the event of the row that becomes current in the grid, except when
    ''' SelectCurrentRow moves the current row itself.
    ''' </summary>
    Public Event topChanged(ByRef e As raltadex.Events.BaseEvent)
    Public Event topEdit(ByRef e As raltadex.Events.BaseEvent)
#End Region

#Region " Constants "

    ''' <summary>
    ''' These widths are percentages of the control width and add up to 100. CreateDataSource
    ''' applies the same shares as fractions, so a 500-pixel control gets 15, 70, 120, 90, 115 and
    ''' 90 pixels.
    ''' </summary>
    Private Const ICON_WIDTH As Integer = 3         '.03%
    Private Const EVENT_TYPE_WIDTH As Integer = 14  '.42%
    Private Const EVENT_NAME_WIDTH As Integer = 24  '.72%
    Private Const EVENT_BEGIN_WIDTH As Integer = 18 '.54%
    Private Const EVENT_END_WIDTH As Integer = 18   '.54%
    Private Const EVENT_LENGTH_WIDTH As Integer = 23        '.69%

#End Region

#Region " Members "

    Private mEventsCollection As raltadex.Events.EventsCollection
    ''' <summary>
    ''' Row of the collection's current event in the rebuilt grid, or -1 when no row matched.
    ''' </summary>
    Private mSelectedIndex As Integer
    Private mDataSource As ICollection
    Private mDataView As ICollection
#End Region

    ''' <summary>
    ''' Values are positions in the Icons image list, returned by MyGetImageIndexForRow, so the
    ''' images must be stored in this order.
    ''' </summary>
    Public Enum EVENT_ICONS As Integer

        SHOW_EVENT_ICO = 0
        HIDE_EVENT_ICO = 1
        FLASH_EVENT_ICO = 2
        IMAGE_EVENT_ICO = 3
        JAVASCRIPT_EVENT_ICO = 4
        URL_EVENT_ICO = 5
        TXTHTML_EVENT_ICO = 6
        PDF_EVENT_ICO = 7
        WORD_EVENT_ICO = 8
        INCRUSTIMG_EVENT_ICO = 9
        INCRUSTTXT_EVENT_ICO = 10
        POINTIMG_EVENT_ICO = 11
        HIGHLIGHTEXT_EVENT_ICO = 12


    End Enum


#Region " Constructors "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Public Interface "
    ''' <summary>
    ''' The collection must be stored before CreateDataSource runs, since that method enumerates it.
    ''' Resetting the index first keeps a row from the previous collection from being selected
    ''' again.
    ''' </summary>
    Public Sub updateKeys(ByRef c As raltadex.Events.EventsCollection)
        mEventsCollection = c
        mSelectedIndex = -1
        Me.DataGrid1.DataSource = CreateDataSource()

        If mSelectedIndex > -1 Then
            ' The new rows put the grid's current row back to 0. The selected row is made current
            ' once the grid's own cell change, during which it ignores a new current cell, is over.
            If Me.DataGrid1.IsHandleCreated Then Me.DataGrid1.BeginInvoke(New MethodInvoker(AddressOf SelectCurrentRow))
            ' Without a window handle BeginInvoke cannot be queued, so before the grid exists only
            ' this immediate highlight takes effect.
            Me.DataGrid1.Select(mSelectedIndex)

        End If
        ' Brings the grid into view within this control and repaints it with the new rows.
        Me.ScrollControlIntoView(DataGrid1)
        Me.Invalidate()
    End Sub

    Private Sub SelectCurrentRow()
        ' Only while the list has the focus: a current cell takes the focus, and with it the
        ' window's arrow keys. The row, already the selected event, raises no topChanged. The
        ' highlight is set again too, as a key in the grid clears it after the rebuild.
        If mSelectedIndex > -1 And Me.DataGrid1.ContainsFocus Then
            RemoveHandler Me.DataGrid1.CurrentCellChanged, AddressOf DataGrid1_CurrentCellChanged
            Me.DataGrid1.CurrentRowIndex = mSelectedIndex
            AddHandler Me.DataGrid1.CurrentCellChanged, AddressOf DataGrid1_CurrentCellChanged
            Me.DataGrid1.Select(mSelectedIndex)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Builds the table style and the backing DataTable together. The style's MappingName must
    ''' equal the table name, and each column style's MappingName must equal a DataColumn name, or
    ''' the grid does not apply these widths and headers.
    ''' </summary>
    Private Function CreateDataSource() As ICollection


        ' GetValue throws when a key is missing from the application settings, so every header key
        ' read below must exist.
        Dim Keys As New AppSettingsReader

		Dim drow As DataRow
		Dim dTable As DataTable

        dTable = New DataTable

        dTable.TableName = "EventsList"

		Dim tsColumn As DataGridTableStyle
		Dim tbcColumn As DataGridTextBoxColumn
		Dim idcColumn As DataGridIconOnlyColumn

		'First column is hidden
		tsColumn = New DataGridTableStyle
		tsColumn.MappingName = "EventsList"
		tsColumn.PreferredRowHeight = 16
		tsColumn.RowHeadersVisible = False
		tsColumn.HeaderBackColor = Drawing.Color.WhiteSmoke
		tsColumn.HeaderForeColor = Drawing.Color.Black
		tsColumn.GridLineStyle = DataGridLineStyle.None
		tsColumn.BackColor = Drawing.Color.White
		tsColumn.AlternatingBackColor = Color.FromArgb(248, 248, 248)
		tsColumn.ForeColor = Drawing.Color.Gray
		tsColumn.SelectionForeColor = Color.Black
		tsColumn.SelectionBackColor = Color.FromArgb(246, 251, 227)


		'EventID 
		tbcColumn = New DataGridTextBoxColumn
		tbcColumn.HeaderText = ""

		tbcColumn.MappingName = "EventID"
		' Width 0 hides the column that holds the event object itself; the callbacks and the
		' current-cell handler read it as item 0 of each row.
		tbcColumn.Width = 0
		tsColumn.GridColumnStyles.Add(tbcColumn)

		'Icon 
		idcColumn = New DataGridIconOnlyColumn(Me.Icons, AddressOf MyGetImageIndexForRow, AddressOf MyGetImageStreamForRow)
		idcColumn.HeaderText = ""

		idcColumn.MappingName = "Icon"
		' CInt rounds to the nearest integer, to even at .5, so the shares can sum to a pixel more
		' or less than Me.Width. The widths follow the control's width at rebuild time only.
		idcColumn.Width = CInt(0.03 * Me.Width)
		idcColumn.ReadOnly = True
		tsColumn.GridColumnStyles.Add(idcColumn)


		'EventType 
		tbcColumn = New DataGridTextBoxColumn
		tbcColumn.Width = CInt(0.14 * Me.Width)

		tbcColumn.HeaderText = CStr(Keys.GetValue("Table_EventTypeColumn.Text", GetType(String)))
		tbcColumn.MappingName = "EventTypeString"

		tsColumn.GridColumnStyles.Add(tbcColumn)


		'Event name 
		tbcColumn = New DataGridTextBoxColumn
		tbcColumn.Width = CInt(0.24 * Me.Width)

		tbcColumn.HeaderText = CStr(Keys.GetValue("Table_EventNameColumn.Text", GetType(String)))

		tbcColumn.MappingName = "EventName"
		tsColumn.GridColumnStyles.Add(tbcColumn)


		'EventBegin 
		tbcColumn = New DataGridTextBoxColumn
		tbcColumn.Width = CInt(0.18 * Me.Width)

		tbcColumn.HeaderText = CStr(Keys.GetValue("Table_EventBeginColumn.Text", GetType(String)))
		tbcColumn.MappingName = "EventBegin"
		tsColumn.GridColumnStyles.Add(tbcColumn)


		'EventLength 
		tbcColumn = New DataGridTextBoxColumn
		tbcColumn.Width = CInt(0.23 * Me.Width)

		tbcColumn.HeaderText = CStr(Keys.GetValue("Table_EventLengthColumn.Text", GetType(String)))
		tbcColumn.MappingName = "EventLength"
		tsColumn.GridColumnStyles.Add(tbcColumn)


		'EventEnd 
		tbcColumn = New DataGridTextBoxColumn
		tbcColumn.Width = CInt(0.18 * Me.Width)

		tbcColumn.HeaderText = CStr(Keys.GetValue("Table_EventEndColumn.Text", GetType(String)))
		tbcColumn.MappingName = "EventEnd"
		tsColumn.GridColumnStyles.Add(tbcColumn)

		' Clearing first leaves exactly this one style in place across rebuilds.
		Me.DataGrid1.TableStyles.Clear()
		Me.DataGrid1.TableStyles.Add(tsColumn)


		' Column order fixes the indexes 0 to 6 used when filling rows below; the hidden EventID
		' column holds the BaseEvent object, not an ID.
		dTable.Columns.Add(New DataColumn("EventID", GetType(raltadex.Events.BaseEvent), "", MappingType.Hidden))
		dTable.Columns.Add(New DataColumn("Icon"))
		dTable.Columns.Add(New DataColumn("EventTypeString", GetType(String)))
		dTable.Columns.Add(New DataColumn("EventName", GetType(String)))
		dTable.Columns.Add(New DataColumn("EventBegin", GetType(String)))
        dTable.Columns.Add(New DataColumn("EventLength", GetType(String)))
        dTable.Columns.Add(New DataColumn("EventEnd", GetType(String)))
        Dim enum1 As IEnumerator = mEventsCollection.GetEnumerator()
		Dim l As Integer = 0
		While enum1.MoveNext
            drow = dTable.NewRow
			Dim ev As raltadex.Events.BaseEvent = CType(enum1.Current, raltadex.Events.BaseEvent)

			' The row equal to CurrentEvent becomes the selected row; if several events are equal,
			' the last match wins.
			If ev.Equals(mEventsCollection.CurrentEvent) Then
				Me.mSelectedIndex = l
			End If

			drow(0) = ev
			drow(2) = Me.getEventTypeName(ev)
			drow(3) = ev.Name
			drow(4) = formatTime(ev.Begin)
			drow(5) = formatTime(ev.Length)
			' A length of -1 leaves the end blank. Otherwise the end is begin plus length; for
			' example, begin 10 and length 5 give formatTime(15).
			If (ev.Length <> -1) Then
				drow(6) = formatTime(ev.Begin + ev.Length)
			Else
				drow(6) = ""
			End If
			dTable.Rows.Add(drow)
			l += 1
		End While


		' Wrapped in a DataView, which the handlers cast DataSource back to, so they read events
		' in this view's row order.
		Return New System.Data.DataView(dTable)
	End Function

	''' <summary>
	''' Tests run from the derived event types down to BaseEvent, so the first matching TypeOf picks
	''' the settings key and BaseEvent catches any other event.
	''' </summary>
	Private Function getEventTypeName(ByVal e As raltadex.Events.BaseEvent) As String

		Dim Keys As New AppSettingsReader

		If TypeOf e Is raltadex.Events.FlashEvent Then
			Return (CStr(Keys.GetValue("EventList.GetEventTypeName.FlashEvent.Text", GetType(String))))
		ElseIf TypeOf e Is raltadex.Events.ImageEvent Then
			Return (CStr(Keys.GetValue("EventList.GetEventTypeName.ImageEvent.Text", GetType(String))))
        ElseIf TypeOf e Is raltadex.Events.TextEvent Then
            Return (CStr(Keys.GetValue("EventList.GetEventTypeName.TextEvent.Text", GetType(String))))
        ElseIf TypeOf e Is raltadex.Events.PdfEvent Then
            Return (CStr(Keys.GetValue("EventList.GetEventTypeName.PdfEvent.Text", GetType(String))))
		ElseIf TypeOf e Is raltadex.Events.IncrustationEvent Then
			Return (CStr(Keys.GetValue("EventList.GetEventTypeName.IncrustationEvent.Text", GetType(String))))
		ElseIf TypeOf e Is raltadex.Events.HideEvent Then
			Return (CStr(Keys.GetValue("EventList.GetEventTypeName.HideEvent.Text", GetType(String))))
        ElseIf TypeOf e Is raltadex.Events.HilightTextEvent Then
            Return (CStr(Keys.GetValue("EventList.GetEventTypeName.HilightTextEvent.Text", GetType(String))))
        ElseIf TypeOf e Is raltadex.Events.PointImageEvent Then
            Return (CStr(Keys.GetValue("EventList.GetEventTypeName.PointImageEvent.Text", GetType(String))))
        ElseIf TypeOf e Is raltadex.Events.JavascriptEvent Then
            Return (CStr(Keys.GetValue("EventList.GetEventTypeName.JavascriptEvent.Text", GetType(String))))
        ElseIf TypeOf e Is raltadex.Events.URLEvent Then
            Return (CStr(Keys.GetValue("EventList.GetEventTypeName.URLEvent.Text", GetType(String))))
        ElseIf TypeOf e Is raltadex.Events.BaseEvent Then
            Return (CStr(Keys.GetValue("EventList.GetEventTypeName.BaseEvent.Text", GetType(String))))
		End If

	End Function

	''' <summary>
	''' Maps the grid's current row back to its event through column 0 of the DataView and raises
	''' topChanged with it.
	''' </summary>
	Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
		RaiseEvent topChanged(CType(CType(Me.DataGrid1.DataSource, DataView).Item(Me.DataGrid1.CurrentRowIndex).Item(0), raltadex.Events.BaseEvent))
	End Sub

	Private Sub EventList_Load()
		If Icons.Images.Count = 0 Then
		End If

	End Sub

    Private mCurrentCell As DataGridCell


	''' <summary>
	''' Returns a new Icon built from an embedded manifest resource of this assembly for the row's
	''' event. The first matching TypeOf picks the name, so TextIncrustationEvent is tested before
	''' IncrustationEvent.
	''' </summary>
	Public Function MyGetImageStreamForRow(ByVal row As Integer) As System.Drawing.Icon

		Dim strResourceName As String
		Dim event1 As raltadex.Events.BaseEvent

        event1 = CType(CType(Me.DataGrid1.DataSource, DataView).Item(row).Item(0), raltadex.Events.BaseEvent)

        If (TypeOf event1 Is raltadex.Events.FlashEvent) Then
            strResourceName = "raltadex.Flash.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.ImageEvent) Then
            strResourceName = "raltadex.Image.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.TextEvent) Then
            strResourceName = "raltadex.TxtHTML.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.PdfEvent) Then
            strResourceName = "raltadex.PDF.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.TextIncrustationEvent) Then
            strResourceName = "raltadex.IncrustText.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.IncrustationEvent) Then
            strResourceName = "raltadex.IncrustImage.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.HideEvent) Then
            strResourceName = "raltadex.HideEvent.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.HilightTextEvent) Then
            strResourceName = "raltadex.HilightText.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.PointImageEvent) Then
            strResourceName = "raltadex.PointImage.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.JavascriptEvent) Then
            strResourceName = "raltadex.CallJavascript.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.URLEvent) Then
            strResourceName = "raltadex.LoadURL.16.nb.ico"
        ElseIf (TypeOf event1 Is raltadex.Events.BaseEvent) Then
            strResourceName = "raltadex.ShowEvent.16.nb.ico"
        End If

        Return (New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(strResourceName)))

    End Function
	''' <summary>
	''' Returns the row's position in the Icons image list through EVENT_ICONS; for example, a
	''' FlashEvent gives 2. The type tests run in the same order as in MyGetImageStreamForRow.
	''' </summary>
	Public Function MyGetImageIndexForRow(ByVal row As Integer) As Integer
		Dim event1 As raltadex.Events.BaseEvent

			event1 = CType(CType(Me.DataGrid1.DataSource, DataView).Item(row).Item(0), raltadex.Events.BaseEvent)


			If (TypeOf event1 Is raltadex.Events.FlashEvent) Then
				Return CInt(EVENT_ICONS.FLASH_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.ImageEvent) Then
				Return CInt(EVENT_ICONS.IMAGE_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.TextEvent) Then
				Return CInt(EVENT_ICONS.TXTHTML_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.PdfEvent) Then
				Return CInt(EVENT_ICONS.PDF_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.TextIncrustationEvent) Then
				Return CInt(EVENT_ICONS.INCRUSTTXT_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.IncrustationEvent) Then
				Return CInt(EVENT_ICONS.INCRUSTIMG_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.HideEvent) Then
				Return CInt(EVENT_ICONS.HIDE_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.HilightTextEvent) Then
				Return CInt(EVENT_ICONS.HIGHLIGHTEXT_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.PointImageEvent) Then
				Return CInt(EVENT_ICONS.POINTIMG_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.JavascriptEvent) Then
				Return CInt(EVENT_ICONS.JAVASCRIPT_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.URLEvent) Then
				Return CInt(EVENT_ICONS.URL_EVENT_ICO)
			ElseIf (TypeOf event1 Is raltadex.Events.BaseEvent) Then
				Return CInt(EVENT_ICONS.SHOW_EVENT_ICO)
			End If

	End Function

	''' <summary>
	''' Maps an EventList.Icon settings key to an embedded resource name; a key not listed leaves
	''' the result Nothing.
	''' </summary>
	Public Function GetEmbeddedIconFromKey(ByVal strKey As String) As String

		Dim Keys As New AppSettingsReader
	Dim strResourceName As String
		Select Case strKey
        Case "EventList.Icon.ShowEvent"
                strResourceName = "raltadex.ShowEvent.16.ico"
            Case "EventList.Icon.HideEvent"
                strResourceName = "raltadex.HideEvent.16.ico"
            Case "EventList.Icon.FlashEvent"
                strResourceName = "raltadex.Flash.16.nb.ico"
            Case "EventList.Icon.ImageEvent"
                strResourceName = "raltadex.Image.16.ico"
            Case "EventList.Icon.JavascriptEvent"
                strResourceName = "raltadex.CallJavascript.16.ico"
            Case "EventList.Icon.URLEvent"
                strResourceName = "raltadex.LoadURL.16.nb.ico"
            Case "EventList.Icon.TXTHTMLEvent"
                strResourceName = "raltadex.TxtHTML.16.ico"
            Case "EventList.Icon.PDFEvent"
                strResourceName = "raltadex.PDF.16.ico"
            Case "EventList.Icon.WordEvent"
                strResourceName = "raltadex.Word.16.ico"
            Case "EventList.Icon.IncrustImageEvent"
                strResourceName = "raltadex.IncrustImage.16.ico"
            Case "EventList.Icon.IncrustTextEvent"
                strResourceName = "raltadex.IncrustText.16.ico"
            Case "EventList.Icon.PointImageEvent"
                strResourceName = "raltadex.PointImage.16.ico"
            Case "EventList.Icon.HighLightTextEvent"
                strResourceName = "raltadex.HilightText.16.ico"

        End Select


        Return strResourceName

    End Function

    ''' <summary>
    ''' Takes a full manifest resource name, such as one returned by GetEmbeddedIconFromKey, and
    ''' builds a new Icon from that stream on each call.
    ''' </summary>
    Public Function GetEmbeddedIcon(ByVal strName As String) As Drawing.Icon
		Return (New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(strName)))

	End Function
End Class
End Namespace
