Imports System.IO

Partial Public Class TextHilightDialog
    Implements BaseDialog

    Public Event UpdateTypeEvent(ByVal oldE As Events.BaseEvent, ByVal newE As Events.BaseEvent) Implements BaseDialog.UpdateTypeEvent
    Public Event AddTypeEvent(ByVal relEvent As Events.BaseEvent) Implements BaseDialog.AddTypeEvent
    Public Event ShowEventChooser() Implements BaseDialog.ShowEventChooser
    Private curHilightEvent As Events.HilightTextEvent
    Private mEdit As Boolean
    Dim relTexteEvent As Events.TextEvent
    ' The file the browser shows; the highlight is pasted into it.
    Private mShownFile As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        AddHandler HilightTextWebBrowser.DocumentComplete, AddressOf DocumentComplete
        AddHandler HilightTextButton2.Click, AddressOf HilightTextButton2_Click
        ' Enabled by DocumentComplete once a text is shown.
        HilightTextButton2.Enabled = False
    End Sub

    Private Sub TextHilightDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub

    ''' <summary>
    ''' Init runs on every activation as well as on load. In add mode each activation rebuilds the
    ''' list and replaces curHilightEvent with a new, empty event. In edit mode it reloads the HTML.
    ''' </summary>
    Private Sub TextHilightDialog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Init()
    End Sub
    ''' <summary>
    ''' Only the first dependency name is used as the related text event. With no dependencies,
    ''' relTexteEvent keeps its previous value. Nothing here resets mEdit.
    ''' </summary>
    Public Sub EditEvent(ByVal e As Events.BaseEvent) Implements BaseDialog.EditEvent
        Me.curHilightEvent = e
        Dim [Enum] As IEnumerator = curHilightEvent.Dependencies.GetEnumerator
        If [Enum].MoveNext Then
            relTexteEvent = Application.ApplicationProxy.GetInstance.Events.GetEventByName(CStr([Enum].Current))
        End If
        mEdit = True
    End Sub
    Public Sub AddOneEvent() Implements BaseDialog.AddOneEvent
    End Sub

    Public Sub ShowTypedDialog(ByVal E As FileDialog.BaseEventDialog) Implements BaseDialog.ShowTypedDialog
        Me.ShowDialog()
    End Sub


    ''' <summary>
    ''' In edit mode the grid is hidden, because the text item comes from the edited event's
    ''' dependency.
    ''' </summary>
    Private Sub Init()
        If Not mEdit Then
            UpdateFields()
            curHilightEvent = New Events.HilightTextEvent
        Else
            DisplayHTML(relTexteEvent)
            HilightTextEventListGrid.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Acts only on a "Text" selection. Returns False, after showing the configured message, when
    ''' pasteHTML throws.
    ''' </summary>
    Private Function SetHilight(ByVal name As String) As Boolean
        If HilightTextWebBrowser.Document.selection.type = "Text" Then
            Dim Range As mshtml.IHTMLTxtRange = HilightTextWebBrowser.Document.selection.createRange
            Dim selectedHtml As String = Range.htmlText
            Try
                ' The selection's own markup is kept inside the span. The name goes into both the
                ' name and id attributes as given.
                Range.pasteHTML("<span name='" & name & "' id='" & name & "'>" & selectedHtml & "</span>")
            Catch e As Exception
                MsgBox(CStr(New System.Configuration.AppSettingsReader().GetValue("HilightSpecification.Text", GetType(System.String))), MsgBoxStyle.Information, CStr(New System.Configuration.AppSettingsReader().GetValue("HilightSpecificationTitle.Text", GetType(System.String))))
                Return False
            End Try
            Return True
        End If
    End Function

    Private Sub UpdateFields()
        Dim ap As Application.ApplicationProxy = Application.ApplicationProxy.GetInstance
        Dim Collection As Events.EventsCollection = ap.Events
        ' Lists only TextEvent items still open at the current position, copied into a new
        ' collection for the grid.
        Dim [Enum] As IEnumerator = Collection.GetEnumeratorWithPredicate(New CollectionUtil.UnclosedAtTimePredicate(New CollectionUtil.TypePredicate(New Events.TextEvent), ap.CurrentPosition))
        Dim col As New Events.EventsCollection
        While [Enum].MoveNext
            col.AddEvent(CType([Enum].Current, Events.BaseEvent))
        End While
        Me.HilightTextEventListGrid.updateKeys(col)
    End Sub
    Private Sub HilightTextEventListGrid_topChanged(ByRef e As Events.BaseEvent) Handles HilightTextEventListGrid.topChanged
        relTexteEvent = CType(e, Events.TextEvent)
        DisplayHTML(relTexteEvent)

    End Sub

    Private Sub DisplayHTML(ByVal e As Events.TextEvent)
        ' GetTempFileName creates a new file on each call, so the browser can load the HTML by
        ' path.
        Dim t As String = Path.GetTempFileName()
        e.HTMLData.SaveToFile(t)
        mShownFile = t

        Try
            ' Navigate returns before loading ends; the document is usable once DocumentComplete
            ' fires.
            HilightTextWebBrowser.Navigate(t)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' OK is allowed only once the text is shown.
    ''' </summary>
    Private Sub DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent)
        HilightTextButton2.Enabled = True
    End Sub

    ''' <summary>
    ''' Highlights the selection under a new name; without a text selection nothing happens. The
    ''' highlighted page becomes the text event's HTML, copied under the HTML's own file name (the
    ''' name it is published under). Adding links the text and the highlight to each other; an edit
    ''' renames the highlight to the new name, so the earlier span is no longer the one shown.
    ''' </summary>
    Private Sub HilightTextButton2_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim nameval As String = "Hilight" & relTexteEvent.Name & RandomInteger()
        If Not SetHilight(nameval) Then Exit Sub

        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(mShownFile))
        Directory.CreateDirectory(dir)
        Dim htmlFile As String = Path.Combine(dir, Path.GetFileName(relTexteEvent.HTMLData.FileName))
        File.Copy(mShownFile, htmlFile, True)
        relTexteEvent.HTMLData = New Events.HTMLData(htmlFile)

        If mEdit Then
            Dim newHilightEvent As New Events.HilightTextEvent
            newHilightEvent.Name = nameval
            newHilightEvent.Begin = curHilightEvent.Begin
            newHilightEvent.Length = curHilightEvent.Length
            RaiseEvent UpdateTypeEvent(curHilightEvent, newHilightEvent)
        Else
            curHilightEvent.Name = nameval
            relTexteEvent.AddDependency(curHilightEvent)
            curHilightEvent.AddDependency(relTexteEvent)
            RaiseEvent AddTypeEvent(curHilightEvent)
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Closing a dialog shown with ShowDialog only hides it, so the same instance can be shown
    ''' again. (Hide would end ShowDialog too, but under Mono it leaves the owner window disabled.)
    ''' </summary>
    Private Sub HilightTextButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilightTextButton1.Click
        Me.Close()
        RaiseEvent ShowEventChooser()

    End Sub
    ''' <summary>
    ''' Result is in the range 0 to 999.
    ''' </summary>
    Public Function RandomInteger() As Integer
        Dim r As New Random(Environment.TickCount)
        Return r.Next(0, 1000)
    End Function
End Class
