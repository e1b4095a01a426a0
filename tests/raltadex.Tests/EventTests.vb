Imports System.Reflection
Imports raltadex.Application
Imports raltadex.Events

''' <summary>
''' Exercises the event editing of the main window on step 3, from the chooser through each event
''' dialog to the events held by the shared ApplicationProxy, with most tests running inside
''' Program.OnUi. Each UI test builds a window with a 10 s clip, moves the timeline cursor through
''' MoveCursor, and fills a dialog through Add or EditCurrent. These reach ShowTyped, which hooks
''' the dialog's add and update events to the window's own handlers, shows the dialog without a
''' modal loop, runs the fill code and then unhooks again. Non-public handlers, fields and
''' properties are reached by reflection with Flags. Results are read back by name through Named, by
''' position in App.Events, from Program.Messages, and from a saved and reopened project, and each
''' UI test closes its window at the end.
''' </summary>
Public Class EventTests

    ''' <summary>
    ''' Covers both public and non-public instance members, so Invoke and Member can reach private
    ''' handlers and fields; shared members are not found with these flags.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    ' Chooser entries (EventChooser.InitializeDialogBox).
    Private Const JS As Integer = 0, URL As Integer = 1, INCRUST As Integer = 2, FLASH As Integer = 3, IMAGE As Integer = 4, PDF As Integer = 5, TEXT As Integer = 6, INCRUSTTEXT As Integer = 7, POINT As Integer = 8, HILIGHT As Integer = 9

#Region "Helpers"

    ''' <summary>A new window with a 10 s clip chosen, on step 3.</summary>
    Private Function StartOnStep3(Optional ByVal withVideo As Boolean = True) As MainWindow
        ' withVideo False gives a sound-only clip of the same 10 s; OverlaysAreOfferedForVideoOnly
        ' relies on this to see the overlay buttons disabled.
        Dim media As String = Program.MakeMedia(If(withVideo, "events.avi", "events.wav"), 10, withVideo)
        Dim w As MainWindow = Program.StartWindow()
        ' The clip is chosen before step 3 is opened, so step 3 starts with the media and its 10 s
        ' length already known.
        Program.ChooseVideo(w, media)
        Program.Click(w.Step3Button)
        Return w
    End Function

    ''' <summary>
    ''' GetMethod finds the member by name alone, so an overloaded name would make it fail, and a
    ''' missing name gives Nothing and then a NullReferenceException; an exception inside the method
    ''' comes back wrapped in TargetInvocationException.
    ''' </summary>
    Private Function Invoke(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    ''' <summary>
    ''' A property is tried first and a field only when no property has the name; mEventChooser is
    ''' read as a property and mLayoutChooser through whichever of the two the dialog has.
    ''' </summary>
    Private Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    Private ReadOnly Property App() As ApplicationProxy
        Get
            ' Every read returns the same instance, so events, the cursor and the current event
            ' seen here are the ones the window works on.
            Return ApplicationProxy.GetInstance()
        End Get
    End Property

    ''' <summary>Moves the timeline cursor to t, as dragging it does.</summary>
    Private Sub MoveCursor(ByVal w As MainWindow, ByVal t As Double)
        ' t is passed boxed as Double, so the handler's parameter must take a Double; the window
        ' then updates the cursor as for a drag.
        Invoke(w, "BrowserVideo1_valueChanged", t)
    End Sub

    Private Sub HideInsteadOfClose(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Cancelling keeps the form and its controls alive after a dialog's own Close, so the fill
        ' code and later showings can still read them.
        e.Cancel = True
        ' Hiding stands in for the end of a modal showing.
        CType(sender, Form).Hide()
    End Sub

    ''' <summary>
    ''' Shows a program dialog without the modal loop: its Close hides it, as Close does to a form
    ''' shown with ShowDialog, and Load runs on each showing, as it does after ShowDialog.
    ''' </summary>
    Private Sub ShowAsDialog(ByVal f As Form)
        ' Removing first keeps exactly one handler when the same dialog object is shown again;
        ' removing a handler that was never added does nothing.
        RemoveHandler f.FormClosing, AddressOf HideInsteadOfClose
        AddHandler f.FormClosing, AddressOf HideInsteadOfClose
        f.Show()
        ' Lets the pending messages of the showing, Load among them, run before the fill code
        ' touches the controls.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub EndDialog(ByVal f As Form)
        ' Hidden first, so the dialog is off screen before its handle goes.
        f.Hide()
        ' DestroyHandle is protected, so it is called by reflection; without a handle the next
        ' ShowAsDialog creates one anew, as a dialog ends up after ShowDialog.
        Invoke(f, "DestroyHandle")
    End Sub

    ''' <summary>
    ''' MainWindow.ShowTypedDialog's steps: the window's AddEmbedEvent and EditEmbedEvent take the
    ''' dialog's events while fill runs (it presses OK); the dialog is shown by ShowAsDialog.
    ''' </summary>
    Private Sub ShowTyped(Of T)(ByVal w As MainWindow, ByVal e As FileDialog.BaseEventDialog, ByVal bd As BaseDialog, ByVal edit As Boolean, ByVal fill As Action(Of T))
        ' Binds the window's non-public AddEmbedEvent to this window as the delegate type of the
        ' dialog's AddTypeEvent; a signature that does not match would make CreateDelegate throw.
        Dim add As BaseDialog.AddTypeEventEventHandler = [Delegate].CreateDelegate(GetType(BaseDialog.AddTypeEventEventHandler), w, GetType(MainWindow).GetMethod("AddEmbedEvent", Flags))
        ' The same for EditEmbedEvent and UpdateTypeEvent, the path an edited event takes back to
        ' the window.
        Dim update As BaseDialog.UpdateTypeEventEventHandler = [Delegate].CreateDelegate(GetType(BaseDialog.UpdateTypeEventEventHandler), w, GetType(MainWindow).GetMethod("EditEmbedEvent", Flags))
        ' Hooked before the showing, so the OK pressed by fill reaches the window while the dialog
        ' is still open.
        AddHandler bd.AddTypeEvent, add
        AddHandler bd.UpdateTypeEvent, update
        ' Only an add calls AddOneEvent; an edit has loaded its event through EditEvent in
        ' EditCurrent.
        If Not edit Then bd.AddOneEvent()
        ' What each dialog's ShowTypedDialog does before its ShowDialog.
        Dim field As FieldInfo = bd.GetType().GetField("mDialog", Flags)
        ' Dialogs without an mDialog field are shown as they are.
        If field IsNot Nothing Then field.SetValue(bd, e)
        ' The dialog is shown without a modal loop, so control comes back at once and fill runs on
        ' the shown form.
        ShowAsDialog(CType(bd, Form))
        Try
            ' T has no constraint, so the dialog is cast through Object; a T that is not the
            ' dialog's type gives an InvalidCastException before fill runs.
            fill(DirectCast(CObj(bd), T))
        Finally
            ' Runs even when an assertion inside fill fails, so the dialog is hidden and its
            ' handlers to this window are removed before the next test reuses it.
            EndDialog(CType(bd, Form))
            RemoveHandler bd.AddTypeEvent, add
            RemoveHandler bd.UpdateTypeEvent, update
        End Try
    End Sub

    Private Function Chooser(ByVal w As MainWindow) As EventChooser
        ' The Object from Member is converted to EventChooser on return, so the window's chooser
        ' property must hold one.
        Return Member(w, "mEventChooser")
    End Function

    ''' <summary>The dialog of a chooser entry, taken as its button's click handler takes it.</summary>
    Private Sub Add(Of T)(ByVal w As MainWindow, ByVal index As Integer, ByVal fill As Action(Of T))
        ' DialogEvent maps the chooser entry index, JS to HILIGHT above, to its event dialog
        ' object.
        Dim e As FileDialog.BaseEventDialog = Chooser(w).DialogEvent(index)
        ' A new event instance from that event dialog decides which BaseDialog the chooser
        ' returns, and the event dialog itself goes to ShowTyped to be set into mDialog.
        ShowTyped(Of T)(w, e, Chooser(w).getCorrespondingDialogBox(e.getCorrespondingEventInstance), False, fill)
    End Sub

    ''' <summary>The Edit button's steps (MainWindow.EventButton5_Click) on the current event.</summary>
    Private Sub EditCurrent(Of T)(ByVal w As MainWindow, ByVal fill As Action(Of T))
        Dim event1 As BaseEvent = App.Events.CurrentEvent
        ' The edit position is set to the event's own begin before the dialog loads it.
        App.UpdateEditEventCurrentPosition(event1.Begin)
        Dim bd As BaseDialog = Chooser(w).getCorrespondingDialogBox(event1)
        ' EditEvent fills the dialog's fields from the event before it is shown, which is why
        ' ShowTyped is told edit is True and skips AddOneEvent.
        bd.EditEvent(event1)
        ShowTyped(Of T)(w, Chooser(w).getCorrespondingEventDialog(event1), bd, True, fill)
    End Sub

    ''' <summary>Picks a layer in the dialog's LayoutChooser, as its layer button and Ok do.</summary>
    Private Sub PickLayer(ByVal dialog As Object, ByVal index As Integer)
        ' The dialog's own LayoutChooser is used, so the layer it records is the one the dialog
        ' reads on OK.
        Dim lc As LayoutChooser = Member(dialog, "mLayoutChooser")
        ShowAsDialog(lc)
        ' The list index is the same index LayerName walks to, so the tests can compare a picked
        ' index with LayerName of it.
        lc.LayoutChooserListBox1.SelectedIndex = index
        ' LayoutChooserButton2 ends the choice as the chooser's OK does, before the handle is
        ' destroyed.
        Program.Click(lc.LayoutChooserButton2)
        EndDialog(lc)
    End Sub

    Private Function MakeFile(ByVal name As String, ByVal content As String) As String
        ' All test files share one folder under the temp path, and a name used twice is
        ' overwritten.
        Dim file As String = Path.Combine(Path.GetTempPath(), "raltadex-tests", name)
        ' CreateDirectory does nothing when the folder already exists.
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, content)
        Return file
    End Function

    Private Function MakeImage(ByVal name As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "raltadex-tests", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        ' A blank 40 by 30 bitmap is enough for the dialogs that take an image.
        Using b As New Bitmap(40, 30)
            ' Saved as BMP whatever extension the name carries.
            b.Save(file, Imaging.ImageFormat.Bmp)
        End Using
        Return file
    End Function

    Private Sub AddUrl(ByVal w As MainWindow, ByVal name As String, ByVal address As String, ByVal layer As Integer)
        Add(Of LoadURLDialog)(w, URL, Sub(d)
                        ' RadioButton1 selects an online address; the local file path uses
                        ' RadioButton2, as UrlEventIsAddedOnlineOrLocalOnTheLayerChosenAtTheCursor
                        ' shows.
                        d.LoadURLRadioButton1.Checked = True
                        ' TextBox1 holds the address and TextBox4 the event's name.
                        d.LoadURLTextBox1.Text = address
                        d.LoadURLTextBox4.Text = name
                        ' The layer is picked before OK, since OK takes the layer the dialog
                        ' holds.
                        PickLayer(d, layer)
                        Program.Click(d.LoadURLButton3)
                    End Sub)
    End Sub

    Private Sub AddJavascript(ByVal w As MainWindow, ByVal name As String)
        Add(Of CallJavascriptDialog)(w, JS, Sub(d)
                       ' TextBox1 holds the name, TextBox2 the call and TextBox3 the target, as
                       ' read back from JSCall and Target in JavascriptCallIsAddedAndOfferedAgain;
                       ' this dialog takes no layer.
                       d.CallJavascriptTextBox1.Text = name
                       d.CallJavascriptTextBox2.Text = "play()"
                       d.CallJavascriptTextBox3.Text = "top"
                       Program.Click(d.CallJavascriptButton2)
                   End Sub)
    End Sub

    Private Function HtmlFile() As String
        ' Each call writes this content again and returns the same path, so a call restores the
        ' file after a highlight has changed it, and paths can be compared with a later call.
        Return MakeFile("text.html", "<html><head><title>t</title></head><body><p>Hello <b>big</b> world</p></body></html>")
    End Function

    Private Sub AddText(ByVal w As MainWindow, ByVal name As String, ByVal layer As Integer)
        Add(Of LoadTextDialog)(w, TEXT, Sub(d)
                         ' The file is chosen before the layer and the name, in the order the
                         ' dialog is filled by hand.
                         ChooseFile(d.OpenFileDialog1, HtmlFile())
                         PickLayer(d, layer)
                         d.LoadTextTextBox4.Text = name
                         Program.Click(d.LoadTextButton4)
                     End Sub)
    End Sub

    Private Sub AddTextOverlay(ByVal w As MainWindow, ByVal name As String)
        Add(Of IncrustTextDialog)(w, INCRUSTTEXT, Sub(d)
                                ' Length 3 goes to NumericUpDown1, the position (10, 200) to
                                ' NumericUpDown2 and NumericUpDown3, and CheckBox1 sets the
                                ' banner, as ImageAndTextOverlaysAreAddedWithTheirSettings reads
                                ' them back.
                                d.IncrustTextTextBox4.Text = name
                                d.IncrustTextTextBox2.Text = "Breaking news"
                                d.IncrustTextNumericUpDown1.Value = 3
                                d.IncrustTextNumericUpDown2.Value = 10
                                d.IncrustTextNumericUpDown3.Value = 200
                                d.IncrustTextCheckBox1.Checked = True
                                Program.Click(d.IncrustTextButton3)
                            End Sub)
    End Sub

    ''' <summary>The name of the layout's layer listed at index i in the LayoutChooser.</summary>
    Private Function LayerName(ByVal i As Integer) As String
        ' The default layout's current layers are walked in their own order, the order the
        ' LayoutChooser list shows.
        Dim layers As IEnumerator = App.DefaultLayout.current.GetEnumerator
        ' MoveNext runs i + 1 times, so i = 0 stops on the first layer; i must be below the layer
        ' count.
        For n As Integer = 0 To i
            layers.MoveNext()
        Next
        ' The enumerator yields Object, so the layer is cast to read its Name.
        Return CType(layers.Current, Layout.Layer).Name
    End Function

    ''' <summary>A new window on step 3 with a URL event "page" at 1 s, its hide at 3 s and a JavaScript call "js1" at 5 s.</summary>
    Private Function StartWithAPageItsHideAndAJavascript() As MainWindow
        Dim w As MainWindow = StartOnStep3()
        MoveCursor(w, 1)
        ' page goes on layer 1 at 1 s.
        AddUrl(w, "page", "http://a.example/", 1)
        MoveCursor(w, 3)
        ' The hide takes page, selected since its add, and ends it at 3 s, so page lasts 2 s and
        ' the hide is named Hidepage.
        Program.Click(w.HideEvent_Button)
        MoveCursor(w, 5)
        ' js1 at 5 s gives a third event that is not tied to page.
        AddJavascript(w, "js1")
        Return w
    End Function

    Private Function Named(ByVal name As String) As BaseEvent
        ' Gives Nothing for an unknown name, which tests use to see that an event is gone.
        Return App.Events.GetEventByName(name)
    End Function

#End Region

    <Fact>
    Public Sub EachChooserButtonOpensItsDialog()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         Dim c As EventChooser = Chooser(w)
                         Dim opened As New Generic.List(Of String)
                         ' The window's own handler would show the dialog modally; a recorder takes its place.
                         GetType(MainWindow).GetProperty("mEventChooser", Flags).SetValue(w, Nothing)
                         ' mEventChooser is read back as a property, so setting it to Nothing
                         ' unhooks the window's handlers and leaves only this recorder on
                         ' EventDialogSelected.
                         AddHandler c.EventDialogSelected, Sub(e, bd) opened.Add(e.GetType().Name & " " & bd.GetType().Name)
                         For Each b As Control In New Control() {c.BasicEventButton1, c.BasicEventButton2, c.MultimediaEventButton1, c.MultimediaEventButton2, c.TextEventButton2, c.TextEventButton3, c.HilightTextEventButton, c.IncrustationEventButton1, c.IncrustationEventButton2}
                             c.CancelRaised = True
                             Program.Click(b)
                         Next
                         ' Each entry pairs the event dialog type with its entry dialog type, in
                         ' button order; Flash, image and PDF share LoadEmbedDialog.
                         Assert.Equal(New String() {"URLDialog LoadURLDialog", "JavascriptDialog CallJavascriptDialog", "FlashDialog LoadEmbedDialog", "ImageDialog LoadEmbedDialog", "PdfDialog LoadEmbedDialog", "TextDialog LoadTextDialog", "HilightTextDialog TextHilightDialog", "IncrustationDialog IncrustImageDialog", "TextIncrustationDialog IncrustTextDialog"}, opened.ToArray())
                         ' The chooser is put back, which hooks the window's handlers again before
                         ' Close.
                         GetType(MainWindow).GetProperty("mEventChooser", Flags).SetValue(w, c)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub OverlaysAreOfferedForVideoOnly()
        Program.OnUi(Sub()
                         ' Each media kind gets a new window, so the second run does not see the
                         ' first's state.
                         For Each withVideo As Boolean In New Boolean() {True, False}
                             Dim w As MainWindow = StartOnStep3(withVideo)
                             ' What the Add button does before it shows the chooser.
                             App.UpdateEventChooserState(App.CurrentPosition)
                             ' Both overlay buttons follow whether the clip has video, while the
                             ' URL button stays enabled for either kind.
                             Assert.Equal(withVideo, Chooser(w).IncrustationEventButton1.Enabled)
                             Assert.Equal(withVideo, Chooser(w).IncrustationEventButton2.Enabled)
                             Assert.True(Chooser(w).BasicEventButton1.Enabled)
                             w.Close()
                         Next
                     End Sub)
    End Sub

    <Fact>
    Public Sub UrlEventIsAddedOnlineOrLocalOnTheLayerChosenAtTheCursor()
        ' The local page is written before the UI thread runs, and its path is compared with the
        ' event's File.Path later.
        Dim local As String = MakeFile("page.html", "<html><body>page</body></html>")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 2)
                         ' Online address on layer 1 with the cursor at 2 s.
                         AddUrl(w, "online", "http://www.example.org/", 1)
                         MoveCursor(w, 4)
                         Add(Of LoadURLDialog)(w, URL, Sub(d)
                                         ' RadioButton2 switches to a local file, which leaves
                                         ' File.URL empty, as checked below.
                                         d.LoadURLRadioButton2.Checked = True
                                         ChooseFile(d.OpenFileDialog1, local)
                                         d.LoadURLTextBox4.Text = "local"
                                         PickLayer(d, 2)
                                         Program.Click(d.LoadURLButton3)
                                     End Sub)
                         Dim online As URLEvent = Named("online")
                         Assert.Equal("http://www.example.org/", online.File.URL)
                         Assert.Equal(LayerName(1), online.Layer.Name)
                         ' Begin is compared to two decimal places, so small float differences of
                         ' the cursor do not matter.
                         Assert.Equal(2.0, online.Begin, 2)
                         Dim loc As URLEvent = Named("local")
                         Assert.Equal(local, loc.File.Path)
                         Assert.Equal("", loc.File.URL)
                         Assert.Equal(LayerName(2), loc.Layer.Name)
                         Assert.Equal(4.0, loc.Begin, 2)
                         ' One grid row for each of the two events.
                         Assert.Equal(2, w.EventListGrid1.DataGrid1.VisibleRowCount)
                         ' Neither add produced a message.
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub JavascriptCallIsAddedAndOfferedAgain()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         AddJavascript(w, "js1")
                         Dim call1 As JavascriptEvent = Named("js1")
                         Assert.Equal("play()", call1.JSCall)
                         Assert.Equal("top", call1.Target)
                         ' The event takes the cursor time, 1 s here.
                         Assert.Equal(1.0, call1.Begin, 2)
                         ' The calls already used are listed for the next one.
                         MoveCursor(w, 3)
                         Add(Of CallJavascriptDialog)(w, JS, Sub(d)
                                        ' The combo box is enabled only once a call has been used;
                                        ' its first item is js1's play().
                                        Assert.True(d.CallJavascriptComboBox1.Enabled)
                                        ' Picking the item fills the call; only the target is
                                        ' changed here.
                                        d.CallJavascriptComboBox1.SelectedIndex = 0
                                        d.CallJavascriptTextBox3.Text = "main"
                                        Program.Click(d.CallJavascriptButton2)
                                    End Sub)
                         Assert.Equal(2, App.Events.Count)
                         ' Events(1) is the second event, the one added at 3 s with the call taken
                         ' from the list.
                         Assert.Equal("play()", CType(App.Events(1), JavascriptEvent).JSCall)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub FlashImageAndPdfAreAddedAndAPdfOverTheSizeLimitIsRefused()
        ' The Flash and PDF files hold only a few characters of text, and the picture is a real
        ' BMP from MakeImage.
        Dim files() As String = {MakeFile("clip.swf", "FWS"), MakeImage("picture.bmp"), MakeFile("doc.pdf", "%PDF-1.4")}
        ' 200 × 1024 = 204,800 bytes, above the 100 KB named in the message checked below.
        Dim big As String = MakeFile("big.pdf", New String("x"c, 200 * 1024))
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         ' kinds, types and files are matched by index i, with Flash first and PDF
                         ' last.
                         Dim kinds() As Integer = {FLASH, IMAGE, PDF}
                         Dim types() As Type = {GetType(FlashEvent), GetType(ImageEvent), GetType(PdfEvent)}
                         For i As Integer = 0 To 2
                             ' The events begin at 1, 2 and 3 s.
                             MoveCursor(w, i + 1)
                             Add(Of LoadEmbedDialog)(w, kinds(i), Sub(d)
                                                  If kinds(i) = PDF Then
                                                      ' ChooseFile gives True for the oversized PDF, and
                                                      ' the path box stays empty after it.
                                                      Assert.True(ChooseFile(d.OpenFileDialog1, big))
                                                      Assert.Equal("", d.LoadEmbedTextBox2.Text)
                                                  End If
                                                  ' Each accepted file gives False and its path is
                                                  ' kept.
                                                  Assert.False(ChooseFile(d.OpenFileDialog1, files(i)))
                                                  PickLayer(d, 1)
                                                  d.LoadEmbedTextBox4.Text = "embed" & i
                                                  Program.Click(d.LoadEmbedButton3)
                                              End Sub)
                             ' Flash, image and PDF events are read as URLEvent, so each shares
                             ' the URL event's File and Layer.
                             Dim e As URLEvent = Named("embed" & i)
                             Assert.IsType(types(i), e)
                             Assert.Equal(files(i), e.File.Path)
                             Assert.Equal(LayerName(1), e.Layer.Name)
                             Assert.Equal(i + 1.0, e.Begin, 2)
                         Next
                         ' Only the oversized PDF produced a message.
                         Assert.Equal(1, Program.Messages.Count)
                         Assert.Contains("100 KB", Program.Messages(0))
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub HtmlTextIsCheckedShownAndAddedOnItsLayer()
        ' A page built on a frameset is the one the text dialog refuses.
        Dim frames As String = MakeFile("frames.html", "<html><frameset><frame src='a.html'></frameset></html>")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         Add(Of LoadTextDialog)(w, TEXT, Sub(d)
                                                           ChooseFile(d.OpenFileDialog1, frames)
                                          ' After the frameset page the OK button is disabled; the
                                          ' single message counted below comes from it.
                                          Assert.False(d.LoadTextButton4.Enabled)
                                          ChooseFile(d.OpenFileDialog1, HtmlFile())
                                          ' The preview shows the page's text.
                                          Assert.Equal("Hello big world", d.LoadTextWebBrowser.Controls(0).Text.Trim())
                                          Assert.True(d.LoadTextButton4.Enabled)
                                          PickLayer(d, 1)
                                          d.LoadTextTextBox4.Text = "text1"
                                          Program.Click(d.LoadTextButton4)
                                      End Sub)
                         Assert.Equal(1, Program.Messages.Count)
                         Dim t As TextEvent = Named("text1")
                         ' The source file itself keeps its markup; only the preview shows plain
                         ' text.
                         Assert.Contains("<b>big</b>", IO.File.ReadAllText(HtmlFile()))
                         ' The event keeps the chosen file's path, not a copy.
                         Assert.Equal(HtmlFile(), t.HTMLData.FileName)
                         Assert.Equal(LayerName(1), t.Layer.Name)
                         Assert.Equal(1.0, t.Begin, 2)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub HighlightMarksTheSelectionOfAShownText()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         ' The chooser offers a highlight only where a text is shown.
                         App.UpdateEventChooserState(App.CurrentPosition)
                         ' With no text on the timeline the highlight entry is disabled.
                         Assert.False(Chooser(w).HilightTextEventButton.Enabled)
                         MoveCursor(w, 1)
                         AddText(w, "text1", 1)
                         MoveCursor(w, 2)
                         App.UpdateEventChooserState(App.CurrentPosition)
                         ' text1, shown from 1 s, is on screen at 2 s, so the entry becomes
                         ' enabled.
                         Assert.True(Chooser(w).HilightTextEventButton.Enabled)
                         Add(Of TextHilightDialog)(w, HILIGHT, Sub(d)
                                             ' The texts shown at the cursor are listed; a click on one, the only and current one here, shows it.
                                             Dim grid As DataGrid = d.HilightTextEventListGrid.DataGrid1
                                             ' Column 3 of row 0; the press lands 2 pixels inside
                                             ' the cell.
                                             Dim cell As Rectangle = grid.GetCellBounds(0, 3)
                                             ' OnMouseDown is protected, so the grid's click is
                                             ' made by reflection.
                                             Invoke(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0))
                                             Assert.True(d.HilightTextButton2.Enabled)
                                             Dim view As TextBox = d.HilightTextWebBrowser.Controls(0)
                                             ' The selection covers exactly "big", 3 characters
                                             ' from its first place in the shown text.
                                             view.SelectionStart = view.Text.IndexOf("big")
                                             view.SelectionLength = 3
                                             Program.Click(d.HilightTextButton2)
                                         End Sub)
                         Dim t As TextEvent = Named("text1")
                         ' The highlight is the second event, at 2 s, after the text at 1 s.
                         Dim h As HilightTextEvent = App.Events(1)
                         ' The name starts with Hilight followed by the text's name; the rest is
                         ' not fixed here.
                         Assert.StartsWith("Hilighttext1", h.Name)
                         Assert.Equal(2.0, h.Begin, 2)
                         ' The text and its highlight each list the other among their
                         ' dependencies.
                         Assert.True(h.Dependencies.Contains("text1"))
                         Assert.True(t.Dependencies.Contains(h.Name))
                         Dim html As String = IO.File.ReadAllText(t.HTMLData.FileName)
                         ' The selected word is wrapped in a span whose name and id are both the
                         ' highlight's name, inside the existing b tag, with the rest of the file
                         ' unchanged.
                         Assert.Equal("<html><head><title>t</title></head><body><p>Hello <b><span name='" & h.Name & "' id='" & h.Name & "'>big</span></b> world</p></body></html>", html)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub EventDialogsCopyAnEventAsItsOwnType()
        ' Each dialog, given an event of its own kind, returns an event of exactly that type.
        Assert.IsType(Of HilightTextEvent)(New FileDialog.HilightTextDialog().getCorrespondingEventInstance(New HilightTextEvent))
        Assert.IsType(Of HideUrlEvent)(New HideUrlEventDialog().getCorrespondingEventInstance(New HideUrlEvent))
        Assert.IsType(Of HideTextEvent)(New HideTextEventDialog().getCorrespondingEventInstance(New HideTextEvent))
    End Sub

    <Fact>
    Public Sub ImageAndTextOverlaysAreAddedWithTheirSettings()
        Dim picture As String = MakeImage("logo.bmp")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         Add(Of IncrustImageDialog)(w, INCRUST, Sub(d)
                                             ' The settings group stays disabled until an image is
                                             ' chosen.
                                             Assert.False(d.IncrustImageGroupBox1.Enabled)
                                             ChooseFile(d.OpenFileDialog1, picture)
                                             Assert.True(d.IncrustImageGroupBox1.Enabled)
                                             d.IncrustImageTextBox4.Text = "logo"
                                             ' NumericUpDown1 gives the length of 4 s,
                                             ' NumericUpDown2 and NumericUpDown3 the position (20,
                                             ' 30), and CheckBox2 transparency.
                                             d.IncrustImageNumericUpDown1.Value = 4
                                             d.IncrustImageNumericUpDown2.Value = 20
                                             d.IncrustImageNumericUpDown3.Value = 30
                                             d.IncrustImageCheckBox2.Checked = True
                                             Program.Click(d.IncrustImageButton3)
                                         End Sub)
                         MoveCursor(w, 5)
                         AddTextOverlay(w, "news")
                         Dim logo As IncrustationEvent = Named("logo")
                         Assert.Equal(picture, logo.File.Path)
                         ' Length is compared exactly, since it comes from a whole number in the
                         ' dialog.
                         Assert.Equal(4.0, logo.Length)
                         Assert.Equal(New Point(20, 30), logo.ImagePosition)
                         Assert.True(logo.Transparent)
                         Assert.Equal(1.0, logo.Begin, 2)
                         Dim news As TextIncrustationEvent = Named("news")
                         Assert.Equal("Breaking news", news.FontText)
                         Assert.Equal(3.0, news.Length)
                         Assert.Equal(New Point(10, 200), news.FontPosition)
                         Assert.True(news.BannerEnabled)
                         Assert.Equal(5.0, news.Begin, 2)
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AddButtonTakesTheCursorMovedByTheKeysOrLeftByAnEdit()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         AddJavascript(w, "js1")
                         MoveCursor(w, 3)
                         ' Right, pressed where the focus is, moves the cursor by 0.05 s.
                         For i As Integer = 1 To 20
                             ' 20 presses of 0.05 s move the cursor from 3 s to 3 + 20 × 0.05 = 4
                             ' s.
                             Program.PressKey(Program.FocusedControl(w), Keys.Right)
                         Next
                         ' The edit sets the edit position to js1's 1 s before its dialog is
                         ' closed with Button1.
                         EditCurrent(Of CallJavascriptDialog)(w, Sub(d) Program.Click(d.CallJavascriptButton1))
                         ' The Add button's steps up to its chooser, which is shown already, so its ShowDialog refuses.
                         Chooser(w).Show()
                         ' ShowDialog on a chooser that is already visible throws, and the click
                         ' reports it wrapped in TargetInvocationException; the steps before it
                         ' have already run.
                         Assert.Throws(Of TargetInvocationException)(Sub() Program.Click(w.AddEvent_Button))
                         Chooser(w).Hide()
                         ' With the chooser hidden again, an add can run normally.
                         AddJavascript(w, "js2")
                         ' js2 begins at 4 s, where the keys left the cursor, not at js1's 1 s
                         ' used by the edit.
                         Assert.Equal(4.0, Named("js2").Begin, 2)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub EditOpensTheEventInItsDialogAndOkReplacesItInPlace()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         AddUrl(w, "page", "http://a.example/", 1)
                         MoveCursor(w, 3)
                         AddJavascript(w, "js1")
                         ' page is made current explicitly, since js1 was added after it.
                         App.CurrentEvent = Named("page")
                         EditCurrent(Of LoadURLDialog)(w, Sub(d)
                                            Assert.Equal("page", d.LoadURLTextBox4.Text)
                                            Assert.Equal("http://a.example/", d.LoadURLTextBox1.Text)
                                            Assert.True(d.LoadURLRadioButton1.Checked)
                                            d.LoadURLTextBox4.Text = "page2"
                                            d.LoadURLTextBox1.Text = "http://b.example/"
                                            Program.Click(d.LoadURLButton3)
                                        End Sub)
                         ' The edit replaced the event rather than adding one, so there are still
                         ' 2 events.
                         Assert.Equal(2, App.Events.Count)
                         Assert.Null(Named("page"))
                         ' The edited event keeps the first position in the list and keeps its
                         ' begin of 1 s.
                         Dim e As URLEvent = App.Events(0)
                         Assert.Same(e, Named("page2"))
                         Assert.Equal("http://b.example/", e.File.URL)
                         Assert.Equal(1.0, e.Begin, 2)
                         ' The replacement also becomes the current event.
                         Assert.Same(e, App.Events.CurrentEvent)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub EditOfAnHtmlTextReplacesItInPlace()
        Dim other As String = MakeFile("other.html", "<html><body>Other text</body></html>")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         AddText(w, "text1", 1)
                         EditCurrent(Of LoadTextDialog)(w, Sub(d)
                                            Assert.Equal("text1", d.LoadTextTextBox4.Text)
                                            ' TextBox2 shows the path of the text's current file.
                                            Assert.Equal(HtmlFile(), d.LoadTextTextBox2.Text)
                                            ChooseFile(d.OpenFileDialog1, other)
                                            PickLayer(d, 2)
                                            d.LoadTextTextBox4.Text = "text2"
                                            Program.Click(d.LoadTextButton4)
                                        End Sub)
                         ' One event before and after, so the text was replaced in place.
                         Assert.Equal(1, App.Events.Count)
                         Dim t As TextEvent = App.Events(0)
                         Assert.Equal("text2", t.Name)
                         Assert.Equal(other, t.HTMLData.FileName)
                         Assert.Equal(LayerName(2), t.Layer.Name)
                         Assert.Equal(1.0, t.Begin, 2)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub CancelledEditLeavesTheEventAsItWas()
        Dim local As String = MakeFile("page.html", "<html><body>page</body></html>")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         AddUrl(w, "page", "http://a.example/", 1)
                         EditCurrent(Of LoadURLDialog)(w, Sub(d)
                                            d.LoadURLRadioButton2.Checked = True
                                            ChooseFile(d.OpenFileDialog1, local)
                                            ' LoadURLButton2 leaves without applying, unlike
                                            ' LoadURLButton3, so the local file chosen here is
                                            ' dropped.
                                            Program.Click(d.LoadURLButton2)
                                        End Sub)
                         Dim e As URLEvent = Named("page")
                         Assert.Equal("http://a.example/", e.File.URL)
                         ' The event keeps its online address and no local path.
                         Assert.Equal("", e.File.Path)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedEventWithItsDependents()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartWithAPageItsHideAndAJavascript()
                         Assert.Equal(3, App.Events.Count)
                         App.CurrentEvent = Named("page")
                         ' Deleting page also removes Hidepage, which depends on it: 3 events
                         ' become 1.
                         Program.Click(w.DeleteEvent_Button)
                         Assert.Equal(1, App.Events.Count)
                         Assert.Same(Named("js1"), App.Events(0))
                         ' The Delete key does the same.
                         Invoke(w, "keyPressed", w, New KeyEventArgs(Keys.Delete))
                         Assert.Equal(0, App.Events.Count)
                         ' Neither delete produced a message.
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub HideEndsTheSelectedUrlEventAtTheCursorOnce()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 2)
                         AddUrl(w, "page", "http://a.example/", 1)
                         ' Not before the event's start.
                         MoveCursor(w, 1)
                         ' At 1 s the cursor is before page's start at 2 s, so no hide is added.
                         Program.Click(w.HideEvent_Button)
                         Assert.Equal(1, App.Events.Count)
                         MoveCursor(w, 5)
                         Program.Click(w.HideEvent_Button)
                         Dim hide As HideEvent = Named("Hidepage")
                         ' The hide at 5 s ends page after 5 − 2 = 3 s.
                         Assert.Equal(5.0, hide.Begin, 2)
                         Assert.Equal("page", hide.getHiddenEventName())
                         Assert.Equal(3.0, Named("page").Length, 2)
                         ' A second hide is not added.
                         App.CurrentEvent = Named("page")
                         MoveCursor(w, 7)
                         ' page already has a hide, so a second one at 7 s is refused.
                         Program.Click(w.HideEvent_Button)
                         Assert.Equal(2, App.Events.Count)
                         ' Only URL events are hidden.
                         AddJavascript(w, "js1")
                         Program.Click(w.HideEvent_Button)
                         ' The count of 3 is page, Hidepage and js1; the three refused hides
                         ' together left one message.
                         Assert.Equal(3, App.Events.Count)
                         Assert.Equal(1, Program.Messages.Count)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub EventIsSelectedOnTheTimelineOrInTheListAndStepwiseWithTheKeys()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         ' js1, js2 and js3 begin at 1, 2 and 3 s.
                         For i As Integer = 1 To 3
                             MoveCursor(w, i)
                             AddJavascript(w, "js" & i)
                         Next
                         ' A click on a key of the timeline.
                         Dim key As BrowserVideo.Key = Nothing
                         For Each c As Control In w.BrowserVideo1.Controls
                             ' The timeline key is matched by identity with the js1 event object.
                             If TypeOf c Is BrowserVideo.Key AndAlso CType(c, BrowserVideo.Key).BaseEvent Is Named("js1") Then key = c
                         Next
                         ' Key_MouseDown then Key_MouseUp, the pair a click on a timeline key
                         ' sends.
                         Invoke(key, "Key_MouseDown", key, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                         Invoke(key, "Key_MouseUp", key, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                         Assert.Same(Named("js1"), App.Events.CurrentEvent)
                         ' A click on a row of the list; in the list, Right keeps that row, Down and Up step from it.
                         Dim grid As DataGrid = w.EventListGrid1.DataGrid1
                         ' Row 1 is js2, the second event in time.
                         Dim cell As Rectangle = grid.GetCellBounds(1, 3)
                         Invoke(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0))
                         Assert.Same(Named("js2"), App.Events.CurrentEvent)
                         ' Right, inside the list, keeps the selected row and does not move the
                         ' selection.
                         Program.PressKey(grid, Keys.Right)
                         Assert.Same(Named("js2"), App.Events.CurrentEvent)
                         Program.PressKey(grid, Keys.Down)
                         Assert.Same(Named("js3"), App.Events.CurrentEvent)
                         Program.PressKey(grid, Keys.Up)
                         Assert.Same(Named("js2"), App.Events.CurrentEvent)
                         Program.PressKey(grid, Keys.Down)
                         ' Lets the grid finish updating its selection before IsSelected is read.
                         System.Windows.Forms.Application.DoEvents()
                         ' Row 2, js3, is the row selected by the last Down.
                         Assert.True(grid.IsSelected(2))
                         ' Elsewhere, Up goes to the previous event, Down to the next.
                         Program.PressKey(w, Keys.Up)
                         Assert.Same(Named("js2"), App.Events.CurrentEvent)
                         Program.PressKey(w, Keys.Up)
                         ' Up then Down from js2 returns to js2.
                         Program.PressKey(w, Keys.Down)
                         Assert.Same(Named("js2"), App.Events.CurrentEvent)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub DraggedKeyMovesTheEventWithinTheRules()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         ' page starts at 2 s on layer 1, its hide at 5 s, and the 3 s overlay
                         ' news at 1 s.
                         MoveCursor(w, 2)
                         AddUrl(w, "page", "http://a.example/", 1)
                         MoveCursor(w, 5)
                         Program.Click(w.HideEvent_Button)
                         MoveCursor(w, 1)
                         AddTextOverlay(w, "news")
                         Dim page As BaseEvent = Named("page"), hide As BaseEvent = Named("Hidepage"), news As BaseEvent = Named("news")
                         ' The moves the timeline reports while a key is dragged, then its release.
                         Dim drag = Sub(e As BaseEvent, t As Double)
                                        ' eventMoving reports the target time and eventMoved the
                                        ' release, both by reflection.
                                        Invoke(w, "BrowserVideo1_eventMoving", e, t)
                                        Invoke(w, "BrowserVideo1_eventMoved", e)
                                    End Sub
                         ' A move to 3 s stays before the hide at 5 s, so it is kept.
                         drag(page, 3)
                         Assert.Equal(3.0, page.Begin, 2)
                         ' A URL event does not pass its hide event, nor the hide event its URL event.
                         drag(page, 6)
                         ' 6 s would pass the hide at 5 s, so page stays at 3 s.
                         Assert.Equal(3.0, page.Begin, 2)
                         drag(hide, 2)
                         ' 2 s would put the hide before page's start at 3 s, so it stays at 5 s.
                         Assert.Equal(5.0, hide.Begin, 2)
                         drag(hide, 8)
                         Assert.Equal(8.0, hide.Begin, 2)
                         ' With the hide at 8 s, page lasts 8 − 3 = 5 s.
                         Assert.Equal(5.0, page.Length, 2)
                         ' An overlay stays inside the video.
                         drag(news, 8)
                         ' At 8 s the 3 s overlay would end at 11 s, beyond the 10 s clip, so it
                         ' stays at 1 s.
                         Assert.Equal(1.0, news.Begin, 2)
                         drag(news, 4)
                         ' At 4 s it ends at 7 s, inside the clip, so the move is kept.
                         Assert.Equal(4.0, news.Begin, 2)
                         ' The dragged event becomes the current one.
                         Assert.Same(news, App.Events.CurrentEvent)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub DialogsAndRulesRefuseAnEmptyFieldABadOrDuplicateNameAndTwoUrlEventsOnALayerAtOnce()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         ' Reads the program's configured message texts, so the assertions do not
                         ' hold copies of them.
                         Dim config As New System.Configuration.AppSettingsReader
                         MoveCursor(w, 1)
                         AddUrl(w, "page", "http://a.example/", 1)
                         ' Same layer, same time.
                         AddUrl(w, "page2", "http://b.example/", 1)
                         ' Same name.
                         MoveCursor(w, 3)
                         ' A different layer and time, but the name page is taken, so this add is
                         ' refused too.
                         AddUrl(w, "page", "http://b.example/", 2)
                         Assert.Equal(1, App.Events.Count)
                         ' Two messages, the second the duplicate name text from the
                         ' configuration.
                         Assert.Equal(2, Program.Messages.Count)
                         Assert.Contains(config.GetValue("addEventNameAlreadyExistError.Text", GetType(String)), Program.Messages(1))
                         Program.Messages.Clear()
                         ' Each dialog refuses a missing field or a name with accents, and stays open.
                         AddUrl(w, "page3", "", 2)
                         ' A name with an accented letter brings the name error.
                         AddUrl(w, "pagé", "http://b.example/", 2)
                         Add(Of CallJavascriptDialog)(w, JS, Sub(d)
                                        d.CallJavascriptTextBox1.Text = "js1"
                                        Program.Click(d.CallJavascriptButton2)
                                        ' After a refusal the dialog stays visible rather than
                                        ' closing.
                                        Assert.True(d.Visible)
                                    End Sub)
                         Add(Of LoadEmbedDialog)(w, FLASH, Sub(d)
                                           PickLayer(d, 1)
                                           ' A Flash entry with a layer but no file is refused.
                                           Program.Click(d.LoadEmbedButton3)
                                       End Sub)
                         ' An image overlay with nothing filled in is refused.
                         Add(Of IncrustImageDialog)(w, INCRUST, Sub(d) Program.Click(d.IncrustImageButton3))
                         Add(Of IncrustTextDialog)(w, INCRUSTTEXT, Sub(d)
                                                 ' A text overlay with a length but no text is
                                                 ' refused.
                                                 d.IncrustTextNumericUpDown1.Value = 2
                                                 Program.Click(d.IncrustTextButton3)
                                             End Sub)
                         Add(Of LoadTextDialog)(w, TEXT, Sub(d)
                                          d.LoadTextTextBox4.Text = "text1"
                                          ' A text with a name but no file is refused, with the
                                          ' text dialog's own wording.
                                          Program.Click(d.LoadTextButton4)
                                      End Sub)
                         ' None of the refused dialogs added an event, so only page remains.
                         Assert.Equal(1, App.Events.Count)
                         Dim missing As String = config.GetValue("addEventFieldMissingError.Text", GetType(String))
                         ' One message for each refused dialog in call order, the last written out
                         ' in full.
                         Assert.Equal(New String() {missing, config.GetValue("EventNameError.Text", GetType(String)), missing, missing, missing, missing, "One or more required fields are missing."}, Program.Messages.ToArray())
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub SavedProjectHoldsTheEvents()
        ' The project goes into a new folder so the save starts from an empty place.
        Dim file As String = Path.Combine(Program.NewFolder("events-save"), "a.wtp")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         AddUrl(w, "page", "http://a.example/", 1)
                         MoveCursor(w, 2)
                         AddJavascript(w, "js1")
                         MoveCursor(w, 3)
                         ' text1 uses layer 2, so a layer other than page's is saved.
                         AddText(w, "text1", 2)
                         MoveCursor(w, 4)
                         AddTextOverlay(w, "news")
                         MoveCursor(w, 6)
                         ' page is made current so the hide at 6 s targets it and not news, the
                         ' last one added.
                         App.CurrentEvent = Named("page")
                         Program.Click(w.HideEvent_Button)
                         ' Saved before Close, so the events are still held.
                         App.SaveProjectAs(file)
                         w.Close()

                         ' The window is started again from the saved file and the events read
                         ' from it replace the old ones.
                         w = Program.StartWindow(file)
                         ' The order of the reopened events is also their order in time: 1, 2, 3,
                         ' 4 and 6 s.
                         Assert.Equal(New String() {"page", "js1", "text1", "news", "Hidepage"}, App.Events.ToArray().Select(Function(e) CType(e, BaseEvent).Name).ToArray())
                         Assert.Equal("http://a.example/", CType(Named("page"), URLEvent).File.URL)
                         Assert.Equal(LayerName(1), CType(Named("page"), URLEvent).Layer.Name)
                         Assert.Equal("play()", CType(Named("js1"), JavascriptEvent).JSCall)
                         Assert.Equal(LayerName(2), CType(Named("text1"), TextEvent).Layer.Name)
                         Assert.Equal("Breaking news", CType(Named("news"), TextIncrustationEvent).FontText)
                         Assert.Equal("page", CType(Named("Hidepage"), HideEvent).getHiddenEventName())
                         ' The hide keeps its begin of 6 s and its tie to page.
                         Assert.Equal(6.0, Named("Hidepage").Begin, 2)
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub PointDialogShowsAnImageFittedToItsLayerKeepingItsShape()
        ' A wide image on a tall layer and a tall one on a narrow layer (layers in percent of the page).
        Dim images() As Size = {New Size(400, 200), New Size(100, 400)}
        ' Layer regions in percent of the page: 10 by 50 for the 400 by 200 image and 5 by 50 for
        ' the 100 by 400 one.
        Dim regions() As Rectangle = {New Rectangle(0, 0, 10, 50), New Rectangle(20, 0, 5, 50)}
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         For i As Integer = 0 To 1
                             ' A new image event from the image dialog, filled in directly instead
                             ' of through the dialog.
                             Dim img As ImageEvent = New FileDialog.ImageDialog().getCorrespondingEventInstance()
                             img.Name = "image" & i
                             ' The images are written as PNG at the sizes from images.
                             img.File.Path = Path.Combine(Path.GetTempPath(), "raltadex-tests", "wide-or-tall" & i & ".png")
                             Using b As New Bitmap(images(i).Width, images(i).Height)
                                 b.Save(img.File.Path, Imaging.ImageFormat.Png)
                             End Using
                             ' The layout's own layer 1 is used while adding, so the add finds a
                             ' layer of the layout.
                             img.Layer = App.DefaultLayout.current.GetLayerByName(LayerName(1))
                             ' image0 begins at 1 s and image1 at 2 s, both before the cursor at 3
                             ' s.
                             img.Begin = 1 + i
                             App.AddEvent(img)
                             ' Given its shape once added, as the timeline knows the layout's layers only.
                             img.Layer = New Layout.Layer(img.Layer.Name, regions(i), 0, "")
                         Next
                         MoveCursor(w, 3)
                         Add(Of PointImageDialog)(w, POINT, Sub(d)
                                                  Dim grid As DataGrid = d.PointImageEventListGrid.DataGrid1
                                                  For i As Integer = 0 To 1
                                                      ' Row i is image i, in begin order.
                                                      Dim cell As Rectangle = grid.GetCellBounds(i, 3)
                                                      Invoke(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0))
                                                      ' The layer region is resized as the compositor
                                                      ' does, giving the area the preview must fit.
                                                      Dim r As Rectangle = Strategies.WebBrowserCompositor.ResizeLayer(CType(Named("image" & i), ImageEvent).Layer).Region
                                                      ' The shown image must fit that area keeping the
                                                      ' shape of the original size.
                                                      Program.AssertFitted(images(i), r, d.PointImagePictureBox1.Image.Size, "")
                                                  Next
                                              End Sub)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub LayerFilterKeepsTheFilterItWraps()
        Dim layer As New Layout.Layer("top", New Rectangle(0, 0, 50, 50), 1, "")
        ' The layer filter wraps a begins-after-3-s filter around the base predicate.
        Dim p As New CollectionUtil.BelongToLayerPredicate(New CollectionUtil.BeginsAfterTimePredicate(New CollectionUtil.Predicate, 3), layer)
        ' Both events are on the same layer, so only the wrapped time filter tells them apart: 1 s
        ' is refused.
        Assert.False(p.Predicate(New URLEvent("early", 1, Nothing, layer)))
        ' 5 s is after 3 s and passes both filters.
        Assert.True(p.Predicate(New URLEvent("late", 5, Nothing, layer)))
    End Sub

    <Fact>
    Public Sub GroupAverageStaysOnTheKeyThatGivesUpItsRole()
        Dim key As New ComposedEvent("key", 10.0), a As New ComposedEvent("a", 10.6), b As New ComposedEvent("b", 10.9)
        ' key becomes the key of a group, to which a and b are added.
        key.KeyCreate()
        key.AddEvent(a)
        key.AddEvent(b)
        ' The average, 10.5, is nearer a than the key.
        key.Refresh()
        Assert.Same(a, key.Key)
        ' The group begin is the average, checked to six decimal places.
        Assert.Equal(10.5, key.KeyBegin, 6)
    End Sub

    <Fact>
    Public Sub RenameToAUsedNameLeavesTheEventAndItsHide()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartWithAPageItsHideAndAJavascript()
                         Dim page As BaseEvent = Named("page")
                         App.CurrentEvent = page
                         EditCurrent(Of LoadURLDialog)(w, Sub(d)
                                            ' js1 is already used, so renaming page to it is
                                            ' refused.
                                            d.LoadURLTextBox4.Text = "js1"
                                            Program.Click(d.LoadURLButton3)
                                        End Sub)
                         Assert.Equal(1, Program.Messages.Count)
                         ' page is the same object under its old name, and its hide still names
                         ' it.
                         Assert.Same(page, Named("page"))
                         Assert.Equal("page", CType(Named("Hidepage"), HideEvent).getHiddenEventName())
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub MovedEventLeavesItsGroupAndTheOthersAreRegrouped()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         ' Times are matched by index: n 4.9, k 5.0, p 4.7, a 5.6, m 5.9, d 6.3
                         ' and e 6.6 s.
                         Dim names() As String = {"n", "k", "p", "a", "m", "d", "e"}
                         Dim times() As Double = {4.9, 5.0, 4.7, 5.6, 5.9, 6.3, 6.6}
                         For i As Integer = 0 To 6
                             ' Added straight to the application, with no dialog.
                             App.AddEvent(New JavascriptEvent(names(i), times(i), "f()", "top"))
                         Next
                         ' n, k, p, a and m form one group, d and e another.
                         Assert.Same(Named("k"), CType(Named("m"), ComposedEvent).Key)
                         ' a is moved to 1 s, far from both groups.
                         App.MoveEvent(Named("a"), 1)
                         ' Without a, the last of the group, m, is placed again and joins d and e, whose time is the nearer.
                         Assert.Null(CType(Named("a"), ComposedEvent).Key)
                         ' k and p keep a shared key after the regrouping.
                         Assert.Same(CType(Named("k"), ComposedEvent).Key, CType(Named("p"), ComposedEvent).Key)
                         ' m now shares d's key.
                         Assert.Same(CType(Named("d"), ComposedEvent).Key, CType(Named("m"), ComposedEvent).Key)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub EditedEventsStayGroupedWithTheEventsInTheList()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartOnStep3()
                         MoveCursor(w, 1)
                         AddJavascript(w, "js1")
                         ' js2 at 1.5 s falls into one group with js1 at 1 s.
                         MoveCursor(w, 1.5)
                         AddJavascript(w, "js2")
                         ' js2 is the key of the group and js1 its member; each is edited in turn.
                         For Each name As String In New String() {"js2", "js1"}
                             ' Each name is edited in turn, key first and then member.
                             App.CurrentEvent = Named(name)
                             EditCurrent(Of CallJavascriptDialog)(w, Sub(d)
                                                d.CallJavascriptTextBox2.Text = "stop()"
                                                Program.Click(d.CallJavascriptButton2)
                                            End Sub)
                             ' The key is found through js1 after each edit, when one of the two
                             ' may have been replaced.
                             Dim key As ComposedEvent = CType(Named("js1"), ComposedEvent).Key
                             ' The key is the same object the list holds under its name, so the
                             ' group does not point at a replaced event.
                             Assert.Same(Named(key.Name), key)
                             Assert.Same(key, CType(Named("js2"), ComposedEvent).Key)
                             Dim other As BaseEvent = key.EventList(0)
                             ' The group's first member is also the list's own object.
                             Assert.Same(Named(other.Name), other)
                         Next
                         w.Close()
                     End Sub)
    End Sub

End Class
