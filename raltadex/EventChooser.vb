' Shows a window of buttons, each of which picks one kind of event and hands it to the listener of
' EventDialogSelected, together with the form used to edit it. InitializeDialogBox fills three
' parallel arrays once at construction, pairing each event dialog with an edit form and a recreate
' flag. Click handlers read these arrays by fixed index and then look the edit form up again by
' the event's type name. After raising the event, HideMe closes the window unless a handler set
' CancelRaised meanwhile. UpdateItem, called as an application observer, enables buttons from
' settings, and the mouse handlers let the user drag the window by its form or tab pages.
Imports raltadex.Events


Public Class EventChooser
    Inherits System.Windows.Forms.Form
    Implements Application.Observer

    '' ''Used when user hit a button, thus raising event
    Public Event EventDialogSelected(ByVal e As FileDialog.BaseEventDialog, ByVal bd As BaseDialog)



    ''' <summary>
    ''' The three arrays stay the same length and are read by the same index. Each starts with one
    ''' slot so that the first addEvent call, made without resizing, fills index 0.
    ''' </summary>
    Public Dialog(0) As Windows.Forms.Form
    Public DialogEvent(0) As FileDialog.BaseEventDialog
    'Some Dialog box should be reloaded after submission...
    Public DialogRecreateIsNeeded(0) As Boolean


    ''' <summary>
    ''' The edit forms are built once here, so a stored form keeps its state across every later
    ''' showing of the chooser.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ''
        'This call is required by the Windows Form Designer.
        ''
        InitializeComponent()

        '
        'Add any initialization after the InitializeComponent() call
        '
        InitializeDialogBox()
        mCancelRaised = False
    End Sub

    'EventChooser must be noted off when an event is cancelled or after
    'the event has been chosen
    'the two sub mustn't be called in other places.
    Private mCancelRaised As Boolean
    ''' <summary>
    ''' The value is converted to Boolean when stored, so a value that cannot convert throws
    ''' InvalidCastException. A listener may set it to True during EventDialogSelected to keep the
    ''' chooser open.
    ''' </summary>
    Public Property CancelRaised As Object
        Get
            Return mCancelRaised
        End Get
        Set(ByVal Value As Object)
            mCancelRaised = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing for an event type that has no entry. The CType cast throws
    ''' InvalidCastException if the stored form does not derive from BaseDialog.
    ''' </summary>
    Public Function getCorrespondingDialogBox(ByVal e As Events.BaseEvent) As BaseDialog
        Dim Index As Integer
        Index = getCorrespondingIndex(e)
        If Index = (-1) Then Return Nothing
        ' Only entries added with recreate = True get a fresh instance, built through the type's
        ' parameterless constructor. All others return the one stored form, so its state carries
        ' over between uses.
        If DialogRecreateIsNeeded(Index) Then
            ' The new instance is not written back into Dialog, so the stored form only serves as
            ' the type to copy.
            Return CType(System.Activator.CreateInstance(Dialog(Index).GetType), BaseDialog)
        Else
            Return CType(Dialog(Index), BaseDialog)
        End If
    End Function


    ''' <summary>
    ''' Returns the stored BaseEventDialog itself, not a copy, so changes made by the caller stay
    ''' for later lookups.
    ''' </summary>
    Public Function getCorrespondingEventDialog(ByVal e As Events.BaseEvent) As FileDialog.BaseEventDialog
        Dim Index As Integer
        Index = getCorrespondingIndex(e)
        If Index = (-1) Then Return Nothing
        Return DialogEvent(Index)
    End Function

    'In : the event
    'Out : the index of the corresponding dialog event
    Private Function getCorrespondingIndex( _
    ByVal e As Events.BaseEvent) As Integer
        Dim S As String
        Dim i As Integer
        ' Matching uses the full type name, so an event of a derived type does not match an entry
        ' for its base type.
        S = e.GetType.ToString
        ' The first entry whose event instance has the same type wins. Dialog's length is used
        ' because addEvent grows all three arrays together.
        For i = 0 To Dialog.Length - 1
            If S = DialogEvent(i).getCorrespondingEventInstance.GetType.ToString Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Initalize an array of allowed dialog box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDialogBox()
        ' False reuses the slot that exists from the declaration; every later call grows the
        ' arrays by one, giving indices 0 through 9 in this order.
        Me.addEvent(New CallJavascriptDialog(), New FileDialog.JavascriptDialog, False)
        Me.addEvent(New LoadURLDialog(), New FileDialog.URLDialog)
        Me.addEvent(New IncrustImageDialog(), New FileDialog.IncrustationDialog)
        Me.addEvent(New LoadEmbedDialog(), New FileDialog.FlashDialog)
        ' Flash, image and PDF each get their own LoadEmbedDialog instance, so editing one does
        ' not change the others.
        Me.addEvent(New LoadEmbedDialog(), New FileDialog.ImageDialog)
        Me.addEvent(New LoadEmbedDialog(), New FileDialog.PdfDialog)
        Me.addEvent(New LoadTextDialog(), New FileDialog.TextDialog)
        Me.addEvent(New IncrustTextDialog(), New FileDialog.TextIncrustationDialog)
        Me.addEvent(New PointImageDialog(), New FileDialog.PointImgDialog)
        ' Only the highlight entry asks for a fresh form on every lookup.
        Me.addEvent(New TextHilightDialog(), New FileDialog.HilightTextDialog, True, True)
    End Sub

    'For a Given System.Windows.Form Dialog Event and Dialog Box, Create One 
    'Instance an store it into the coresponding container
    Private Sub addEvent(ByVal loadDialog As Windows.Forms.Form, _
    ByVal bedialog As FileDialog.BaseEventDialog, _
    Optional ByVal redimension As Boolean = True, _
    Optional ByVal recreate As Boolean = False)
        ' An upper bound equal to the old length adds one slot. For example, length 1 becomes
        ' upper bound 1, which is length 2, and the new entry goes to index 1.
        If redimension = True Then
            ReDim Preserve Dialog(Dialog.Length)
            ReDim Preserve DialogEvent(DialogEvent.Length)
            ReDim Preserve DialogRecreateIsNeeded(DialogRecreateIsNeeded.Length)
        End If
        ' Without resizing, this overwrites the current last entry.
        Dialog(Dialog.Length - 1) = loadDialog
        DialogEvent(Dialog.Length - 1) = bedialog
        DialogRecreateIsNeeded(DialogRecreateIsNeeded.Length - 1) = recreate
    End Sub

    ''' <summary>
    ''' The flag is cleared in both branches, so a cancel only keeps the window open for one
    ''' selection.
    ''' </summary>
    Private Sub HideMe()
        If Not mCancelRaised Then Me.Close()
        mCancelRaised = False
    End Sub

    ''' <summary>
    ''' Each click handler passes a fixed index from InitializeDialogBox, here 0, the JavaScript
    ''' entry. Reordering the addEvent calls changes which dialog a button opens.
    ''' </summary>
    Private Sub BasicEventButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicEventButton2.Click
        ' RaiseEvent runs the listeners before HideMe, which lets them set CancelRaised. The edit
        ' form is found by event type, so an earlier entry with the same event type would supply
        ' its form instead.
        RaiseEvent EventDialogSelected(DialogEvent(0), _
        Me.getCorrespondingDialogBox(DialogEvent(0).getCorrespondingEventInstance))
        HideMe()


    End Sub

    ''' <summary>
    ''' Index 1, the URL entry.
    ''' </summary>
    Private Sub BasicEventButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicEventButton1.Click
        RaiseEvent EventDialogSelected(DialogEvent(1), _
              Me.getCorrespondingDialogBox(DialogEvent(1).getCorrespondingEventInstance))
        HideMe()
    End Sub




    ''' <summary>
    ''' Index 2, the incrustation entry.
    ''' </summary>
    Private Sub IncrustationEventButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustationEventButton1.Click
        RaiseEvent EventDialogSelected(DialogEvent(2), _
            Me.getCorrespondingDialogBox(DialogEvent(2).getCorrespondingEventInstance))
        HideMe()
    End Sub

    ''' <summary>
    ''' Index 3, the Flash entry.
    ''' </summary>
    Private Sub MultimediaEventButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultimediaEventButton1.Click
        RaiseEvent EventDialogSelected(DialogEvent(3), _
            Me.getCorrespondingDialogBox(DialogEvent(3).getCorrespondingEventInstance))
        HideMe()
    End Sub

    ''' <summary>
    ''' Index 4, the image entry.
    ''' </summary>
    Private Sub MultimediaEventButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultimediaEventButton2.Click
        RaiseEvent EventDialogSelected(DialogEvent(4), _
            Me.getCorrespondingDialogBox(DialogEvent(4).getCorrespondingEventInstance))
        HideMe()
    End Sub

    ''' <summary>
    ''' Index 5, the PDF entry.
    ''' </summary>
    Private Sub TextEventButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEventButton2.Click
        RaiseEvent EventDialogSelected(DialogEvent(5), _
            Me.getCorrespondingDialogBox(DialogEvent(5).getCorrespondingEventInstance))
        HideMe()
    End Sub

    ''' <summary>
    ''' Index 6, the text entry.
    ''' </summary>
    Private Sub TextEventButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEventButton3.Click
        RaiseEvent EventDialogSelected(DialogEvent(6), _
            Me.getCorrespondingDialogBox(DialogEvent(6).getCorrespondingEventInstance))
        HideMe()
    End Sub

    ''' <summary>
    ''' Index 7, the text incrustation entry.
    ''' </summary>
    Private Sub IncrustationEventButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustationEventButton2.Click
        RaiseEvent EventDialogSelected(DialogEvent(7), _
            Me.getCorrespondingDialogBox(DialogEvent(7).getCorrespondingEventInstance))
        HideMe()
    End Sub

    ''' <summary>
    ''' Index 9, the highlight entry, whose form is created anew on each click.
    ''' </summary>
    Private Sub HilightTextEventButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilightTextEventButton.Click
        RaiseEvent EventDialogSelected(DialogEvent(9), _
            Me.getCorrespondingDialogBox(DialogEvent(9).getCorrespondingEventInstance))
        HideMe()

    End Sub

#Region "user settings update for each button"
    Public Sub UpdateItem(ByVal T As Application.ApplicationState.ItemType) Implements Application.Observer.UpdateItem
        Dim A As Application.ApplicationProxy = Application.ApplicationProxy.GetInstance

        ' Notifications for other item types are ignored, so button states change only on an
        ' EventChooser update.
        If T = Application.ApplicationState.ItemType.EventChooser Then
            Me.BasicEventButton1.Enabled = _
            A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "ShowEventsEnabled")
            Me.BasicEventButton2.Enabled = _
            A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "ShowEventsEnabled")
            Me.MultimediaEventButton1.Enabled = _
            A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "ShowEventsEnabled")
            Me.MultimediaEventButton2.Enabled = _
            A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "ShowEventsEnabled")
            Me.TextEventButton2.Enabled = _
            A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "ShowEventsEnabled")
            Me.TextEventButton3.Enabled = _
            A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "ShowEventsEnabled")

            ' The incrustation buttons follow their own setting only while video is enabled;
            ' otherwise they are forced off.
            If A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsVideoEnabled") = True Then
                Me.IncrustationEventButton1.Enabled = _
                A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "IncrustationEnabled")
                Me.IncrustationEventButton2.Enabled = _
                A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "IncrustationEnabled")
            Else
                Me.IncrustationEventButton1.Enabled = False
                Me.IncrustationEventButton2.Enabled = False
            End If


            Me.HilightTextEventButton.Enabled = _
            A.ApplicationState.GetProperty(Application.ApplicationState.ItemType.EventChooser, "HilightTextEnabled")

        End If


    End Sub

#End Region

    Private Sub Quit_PButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quit_PButton.Click
        ' Closing a form shown with ShowDialog only hides it, so the stored dialog instances survive
        ' for the next time the chooser is shown. (Hide would end ShowDialog too, but under Mono it
        ' leaves the main window disabled.)
        Me.Close()
    End Sub

    '   Drag Start handlers

    Dim moveWindow As Boolean
    ''' <summary>
    ''' oldPos holds the form position at mouse-down, and clickPoint holds the press point as the
    ''' event offset plus that position.
    ''' </summary>
    Dim oldPos As Point
    Dim clickPoint As Point


    ''' <summary>
    ''' The shift is e.X minus the press offset. For example, a press at e.X 10 with Left 100 gives
    ''' clickPoint.X 110; moving to e.X 15 sets Left to 100 + (15 + 100 - 110) = 105. The cursor is
    ''' then back at offset 10, so the next delta is zero.
    ''' </summary>
    Private Sub EventChooser_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, EventChooserTabPage1.MouseMove,
                                                EventChooserTabPage2.MouseMove, EventChooserTabPage3.MouseMove, EventChooserTabPage4.MouseMove

        If moveWindow = True Then
            Me.ResumeLayout(False)
            Me.Left = Me.Left + (e.X + oldPos.X - clickPoint.X)
            Me.Top = Me.Top + (e.Y + oldPos.Y - clickPoint.Y)
            Me.ResumeLayout(True)
        End If

    End Sub

    Private Sub EventChooser_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, EventChooserTabPage1.MouseDown,
                                                EventChooserTabPage2.MouseDown, EventChooserTabPage3.MouseDown, EventChooserTabPage4.MouseDown

        ' Only a left press starts a drag, and a second press during a drag does not reset the
        ' anchor.
        If moveWindow = False AndAlso e.Button = MouseButtons.Left Then
            clickPoint = New Point(e.X + Me.Left, e.Y + Me.Top)
            oldPos.X = Me.Left
            oldPos.Y = Me.Top
            moveWindow = True
        End If

    End Sub

    Private Sub EventChooser_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, EventChooserTabPage1.MouseUp,
                                                                    EventChooserTabPage2.MouseUp, EventChooserTabPage3.MouseUp, EventChooserTabPage4.MouseUp

        ' Clearing the points ends the drag, so later moves leave the window still until the next
        ' left press.
        If moveWindow = True Then
            moveWindow = False
            oldPos = New Point
            clickPoint = New Point
        End If

    End Sub


End Class
