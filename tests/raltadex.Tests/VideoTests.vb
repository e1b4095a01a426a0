Imports System.Reflection
Imports raltadex.Application
Imports raltadex.BrowserVideo
Imports raltadex.Events

''' <summary>
''' Step 2's video and step 3's player, timeline, event keys, event list and layout preview,
''' driven through the main window's buttons and handlers.
''' </summary>
Public Class VideoTests

    ''' <summary>
    ''' Every test reads project state through this call at the moment of each assertion, so it
    ''' always sees the values the window's handlers have just written.
    ''' </summary>
    Private Shared Function Proxy() As ApplicationProxy
        Return ApplicationProxy.GetInstance()
    End Function

    ''' <summary>Runs the message loop for ms milliseconds, so the players' and cursor's timers tick.</summary>
    Private Shared Sub Pump(ByVal ms As Integer)
        ' The loop waits at least ms of wall-clock time and may overrun by one DoEvents pass plus
        ' up to 10 ms. DoEvents lets queued window messages run, including timer ticks, and the
        ' Sleep keeps the loop from spinning a core. For example, Pump(300) makes roughly 30
        ' passes.
        Dim clock As Stopwatch = Stopwatch.StartNew()
        While clock.ElapsedMilliseconds < ms
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Calls one of the main window's private handlers.</summary>
    Private Shared Sub Handler(ByVal w As MainWindow, ByVal name As String, ByVal ParamArray args() As Object)
        ' The lookup covers private instance methods only. A wrong name leaves GetMethod with
        ' Nothing, so Invoke throws. An exception inside the handler reaches the test wrapped in a
        ' TargetInvocationException. The ParamArray becomes the argument array, so Handler(w, "X",
        ' sender, e) passes two arguments and Seek's Double passes one.
        GetType(MainWindow).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w, args)
    End Sub

    ''' <summary>Runs a control's protected On... method, as the window system does.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        ' The method is looked up on Control but invoked on the instance. Reflection dispatches
        ' virtual methods, so an override on the control's own class is what runs, as it would for
        ' a real mouse message.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>Drags the timeline cursor by its grip, dx pixels to the right.</summary>
    Private Shared Sub DragCursor(ByVal w As MainWindow, ByVal dx As Integer)
        ' The press at (25, 85) in the cursor's own coordinates is taken as landing on the grip.
        ' The move keeps the left button held and shifts x by dx. The release ends the drag at the
        ' same point, so a large dx such as 2000 overshoots any timeline width and is used to
        ' reach the end.
        Dim c As GreatCursor = w.BrowserVideo1.Cursor1
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 25, 85, 0))
        Raise(c, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 25 + dx, 85, 0))
        Raise(c, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 25 + dx, 85, 0))
    End Sub

    ''' <summary>Seeks to time t as the timeline's valueChanged does while its cursor is dragged.</summary>
    Private Shared Sub Seek(ByVal w As MainWindow, ByVal t As Double)
        ' This calls the handler directly with an exact time, bypassing the cursor's mouse
        ' handling. The tests rely on it also moving the cursor, since they read Cursor1.Left
        ' right after seeking.
        Handler(w, "BrowserVideo1_valueChanged", t)
    End Sub

    ''' <summary>The main window with a video chosen in step 2, on step 3.</summary>
    Private Shared Function OnStep3(ByVal video As String) As MainWindow
        ' The order is required: step 3's button is only enabled once a file is loaded in step 2,
        ' as the first test checks.
        Dim w As MainWindow = Program.StartWindow()
        Program.ChooseVideo(w, video)
        Program.Click(w.Step3Button)
        Return w
    End Function

    ''' <summary>
    ''' A URL event built as LoadURLDialog builds it, on a layer of the current layout, handed to
    ''' the main window as the dialog's AddTypeEvent hands it: it is added at the current position.
    ''' </summary>
    Private Shared Function AddUrlEvent(ByVal w As MainWindow, ByVal name As String, ByVal layer As String) As URLEvent
        ' Each event gets a URL made unique by its name.
        Dim e As New URLEvent
        e.Name = name
        e.File.URL = "http://localhost/" & name & ".html"
        ' The layer is looked up by name in the current layout, so the name must exist there.
        e.Layer = Proxy().DefaultLayout.current.GetLayerByName(layer)
        ' The layer's text is set to the event's name. The layout preview draws that text, and
        ' EventTextPixels counts it.
        e.Layer.Text = e.Name
        ' The event is added at the current position, so callers seek first. The returned event
        ' lets a test read its Begin.
        Handler(w, "AddEmbedEvent", e)
        Return e
    End Function

    ''' <summary>
    ''' The light pixels the layout preview draws in a layer's box below the layer's name: the name
    ''' of the event the layer shows (the preview's background is black, layer names are gray).
    ''' </summary>
    Private Shared Function EventTextPixels(ByVal w As MainWindow, ByVal layer As String) As Integer
        ' Region is treated as percentages of the displayer's size.
        Dim d As raltadex.LayoutDisplayer = w.LayoutDisplayer3
        Dim r As Rectangle = Proxy().DefaultLayout.current.GetLayerByName(layer).Region
        Dim count As Integer = 0
        Using b As New Bitmap(d.Width, d.Height)
            d.DrawToBitmap(b, New Rectangle(0, 0, d.Width, d.Height))
            ' Percentages are mapped to pixels with r.X * Width / 100. For example, a
            ' 400-pixel-wide displayer and a region from 50 to 95 give x from 201 to 379. The +1
            ' and -1 skip the box's border columns.
            For x As Integer = CInt(r.X * d.Width / 100) + 1 To CInt(r.Right * d.Width / 100) - 1
                ' The scan starts 2 pixels plus one font height below the box's top, so the
                ' layer's own name line is skipped and only the event text below it is counted.
                For y As Integer = CInt(r.Y * d.Height / 100) + 2 + d.Font.Height To CInt(r.Bottom * d.Height / 100) - 1
                    ' A brightness threshold of 0.7 separates light text from the black background
                    ' and the gray layer names.
                    If b.GetPixel(x, y).GetBrightness() > 0.7 Then count += 1
                Next
            Next
        End Using
        ' A count of zero means the layer shows no event text at that moment.
        Return count
    End Function

    <Fact>
    Public Sub ChoosingAVideoLoadsAndPlaysItAndSetsTheProjectSizeAndDuration()
        ' The assertions below expect this file to load at 320x240 and about 3 seconds long.
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, video)
                         ' An empty Messages list means loading raised no message to the user.
                         Assert.Empty(Program.Messages)
                         Assert.Equal(video, Proxy().VideoFileName)
                         Assert.Equal(320, Proxy().VideoFileWidth)
                         Assert.Equal(240, Proxy().VideoFileHeight)
                         ' A tolerance of ±0.1 s allows for the length read back from the file not
                         ' being exact.
                         Assert.InRange(Proxy().VideoFileLength, 2.9, 3.1)
                         Assert.True(w.VideoVideoPlane.Video.Playing)
                         Assert.Equal("320", w.VideoTextBox1.Text)
                         Assert.Equal("240", w.VideoTextBox2.Text)
                         ' The size boxes are only enabled when the file has a picture; the audio
                         ' test below expects them off.
                         Assert.True(w.VideoTextBox1.Enabled)
                         Assert.True(w.Step3Button.Enabled)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AnAudioFileIsLoadedAsAudioAt320x240()
        ' Made with False as the third argument, this file loads with no Video and with Audio
        ' playing, as the assertions check. Its size still reads 320x240.
        Dim audio As String = Program.MakeMedia("audio2.wav", 2, False)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, audio)
                         Assert.Empty(Program.Messages)
                         Assert.Null(w.VideoVideoPlane.Video)
                         Assert.True(w.VideoVideoPlane.Audio.Playing)
                         Assert.Equal(audio, Proxy().VideoFileName)
                         Assert.Equal(320, Proxy().VideoFileWidth)
                         Assert.Equal(240, Proxy().VideoFileHeight)
                         Assert.InRange(Proxy().VideoFileLength, 1.9, 2.1)
                         ' No picture, so no picture size to set; the next step is open.
                         Assert.False(w.VideoTextBox1.Enabled)
                         Assert.True(w.Step3Button.Enabled)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AFileShorterThanTheLastEventIsRefusedAndAnUnreadableOneReported()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Dim shorter As String = Program.MakeMedia("video1.avi", 1)
        Dim unreadable As String = Path.Combine(Program.NewFolder("video-bad"), "bad.avi")
        File.WriteAllText(unreadable, "not a video")
        Program.OnUi(Sub()
                         Dim w As MainWindow = OnStep3(video)
                         ' The event lands at 2 s because it is added at the current position.
                         Seek(w, 2)
                         AddUrlEvent(w, "Late", "ContentTopRight")
                         ' Going back to step 2 is what allows another file to be chosen.
                         Program.Click(w.Step2Button)

                         ' The 1-second file would end before the 2 s event, so it is refused with
                         ' one message. The project and the plane keep the 3-second file.
                         Program.ChooseVideo(w, shorter)
                         Assert.Equal(1, Program.Messages.Count)
                         Assert.Equal(video, Proxy().VideoFileName)
                         Assert.InRange(Proxy().VideoFileLength, 2.9, 3.1)
                         Assert.Equal(video, w.VideoVideoPlane.fileName)

                         ' Messages accumulates, so a count of 2 means exactly one new report for
                         ' the unreadable file. The earlier file still stays loaded.
                         Program.ChooseVideo(w, unreadable)
                         Assert.Equal(2, Program.Messages.Count)
                         Assert.Equal(video, Proxy().VideoFileName)
                         Assert.Equal(video, w.VideoVideoPlane.fileName)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub Step2PlaysPausesAndStops()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, video)
                         Program.Click(w.VideoButton_Stop)
                         ' Stop both pauses playback and rewinds to 0.
                         Assert.False(w.VideoVideoPlane.Video.Playing)
                         Assert.Equal(0, w.VideoVideoPlane.currentPosition)

                         Program.Click(w.VideoButton_Play)
                         Pump(300)
                         Program.Click(w.VideoButton_Pause)
                         Dim paused As Double = w.VideoVideoPlane.currentPosition
                         ' After 300 ms of pumping, the range 0.2 to 1 allows for start-up lag and
                         ' timer granularity.
                         Assert.InRange(paused, 0.2, 1)
                         Pump(200)
                         ' Exact equality after 200 more ms shows that pause freezes the position.
                         Assert.Equal(paused, w.VideoVideoPlane.currentPosition)

                         Program.Click(w.VideoButton_Play)
                         Pump(100)
                         ' Play resumes from the paused point rather than from 0.
                         Assert.True(w.VideoVideoPlane.currentPosition > paused)
                         Program.Click(w.VideoButton_Stop)
                         Assert.Equal(0, w.VideoVideoPlane.currentPosition)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheOutputSizeKeepsTheAspectRatioOrNotAndStaysWithinTheVideoLayer()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, video)

                         ' With the ratio kept, width 160 on a 320x240 file gives height 160 * 240
                         ' / 320 = 120, and the second box is rewritten to match.
                         w.VideoCheckBox1.Checked = True
                         w.VideoTextBox1.Text = "160"
                         Handler(w, "VideoTextBox1_Validated", w.VideoTextBox1, EventArgs.Empty)
                         Assert.Equal(160, Proxy().OutputVideoWidth)
                         Assert.Equal(120, Proxy().OutputVideoHeight)
                         Assert.Equal("120", w.VideoTextBox2.Text)

                         ' With the ratio off, the height is taken as typed and the width set
                         ' earlier stays at 160.
                         w.VideoCheckBox1.Checked = False
                         w.VideoTextBox2.Text = "200"
                         Handler(w, "VideoTextBox2_Validated", w.VideoTextBox2, EventArgs.Empty)
                         Assert.Equal(160, Proxy().OutputVideoWidth)
                         Assert.Equal(200, Proxy().OutputVideoHeight)
                         Assert.False(Proxy().OutputVideoMaintainAspectRatio)

                         ' The default layout's video layer is 45% of 800x600.
                         w.VideoTextBox1.Text = "2000"
                         w.VideoTextBox2.Text = "2000"
                         Handler(w, "VideoTextBox2_Validated", w.VideoTextBox2, EventArgs.Empty)
                         Assert.InRange(Proxy().OutputVideoWidth, 1, 360)
                         Assert.InRange(Proxy().OutputVideoHeight, 1, 270)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AWideVideoLargerThanTheVideoLayerIsFittedIntoItWithItsRatioKept()
        Dim video As String = Program.MakeMedia("video640x360.avi", 1, True, "640x360")
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, video)
                         ' The default layout's video layer is 45% of 800x600: 360x270.
                         Assert.Equal(360, Proxy().OutputVideoWidth)
                         Assert.InRange(Proxy().OutputVideoHeight, 1, 270)
                         ' Precision 1 rounds both values to one decimal. 16/9, 360/202 and
                         ' 360/203 all round to 1.8.
                         Assert.Equal(16 / 9, Proxy().OutputVideoWidth / Proxy().OutputVideoHeight, 1)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub Step3PlaysTheFileOnATimelineThatSpansItWithTheCursorFollowing()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = OnStep3(video)
                         ' Step 3 reuses the file chosen in step 2, and its timeline spans 0 to
                         ' the file's length.
                         Assert.Equal(video, w.EventVideoPlane.fileName)
                         Assert.Equal(0, w.BrowserVideo1.beginTime)
                         Assert.Equal(Proxy().VideoFileLength, w.BrowserVideo1.endTime)
                         Assert.True(w.Play_Button.Enabled)

                         Program.Click(w.Play_Button)
                         Pump(1200)
                         ' After 1.2 s of pumping, the cursor value is allowed anywhere in 0.4 to
                         ' 1.3 to absorb start lag.
                         Assert.InRange(w.BrowserVideo1.value, 0.4, 1.3)
                         ' The layout preview's position follows the cursor within 0.1 s.
                         Assert.InRange(w.LayoutDisplayer3.mCurrentPosition, w.BrowserVideo1.value - 0.1, w.BrowserVideo1.value + 0.1)
                         Program.Click(w.Pause_Button)
                         Dim paused As Double = w.EventVideoPlane.currentPosition
                         Pump(600)
                         ' A paused player must not move while messages keep running.
                         Assert.Equal(paused, w.EventVideoPlane.currentPosition)
                         ' Events are added where playback left the cursor.
                         Assert.Equal(w.BrowserVideo1.value, Proxy().CurrentPosition)

                         ' Leaving step 3 stops its player where it is.
                         Program.Click(w.Play_Button)
                         ' Playing is checked first, so the following assertion shows that
                         ' clicking Step2Button is what stops it.
                         Assert.True(w.EventVideoPlane.Video.Playing)
                         Program.Click(w.Step2Button)
                         Assert.False(w.EventVideoPlane.Video.Playing)
                         ' Leaving step 3 stops the player without rewinding it, so the position
                         ' stays non-zero.
                         Assert.NotEqual(0, w.EventVideoPlane.currentPosition)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub DraggingTheCursorSeeksAndSetsWhereEventsAreAddedAndTheArrowsMoveIt()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = OnStep3(video)
                         ' A 200-pixel drag is expected to land between 0.5 and 2.5 s on a 3 s
                         ' timeline.
                         DragCursor(w, 200)
                         Dim t As Double = w.BrowserVideo1.value
                         Assert.InRange(t, 0.5, 2.5)
                         ' The player is compared to 3 decimals, while the project position must
                         ' match exactly.
                         Assert.Equal(t, w.EventVideoPlane.currentPosition, 3)
                         Assert.Equal(t, Proxy().CurrentPosition)
                         ' An event added now begins at the dragged time.
                         Assert.Equal(t, AddUrlEvent(w, "AtCursor", "ContentTopRight").Begin)

                         ' Each arrow key moves 0.05 s. From t, Right gives t + 0.05, and two
                         ' Lefts then give t - 0.05.
                         Program.PressKey(w, Keys.Right)
                         Assert.Equal(t + 0.05, w.BrowserVideo1.value, 3)
                         Assert.Equal(t + 0.05, w.EventVideoPlane.currentPosition, 3)
                         Assert.Equal(t + 0.05, Proxy().CurrentPosition, 3)
                         Program.PressKey(w, Keys.Left)
                         Program.PressKey(w, Keys.Left)
                         Assert.Equal(t - 0.05, w.BrowserVideo1.value, 3)
                         Assert.Equal(t - 0.05, Proxy().CurrentPosition, 3)

                         ' The cursor stops at the end of the video.
                         DragCursor(w, 2000)
                         Assert.Equal(w.BrowserVideo1.endTime, w.BrowserVideo1.value, 3)
                         Assert.Equal(w.BrowserVideo1.endTime, Proxy().CurrentPosition, 3)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub ZoomingInNarrowsTheTimelineAroundTheCursorAndZoomingOutReturnsTheRange()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = OnStep3(video)
                         Dim bv As raltadex.BrowserVideo.BrowserVideo = w.BrowserVideo1
                         Dim length As Double = bv.endTime

                         ' With the cursor at 0, each zoom-in keeps ZoomMin at 0 and shrinks the
                         ' span to two thirds. For 3 s that gives 2 s, then 4/3 s.
                         Program.Click(w.ZoomIn_Button)
                         Assert.Equal(0, bv.ZoomMin)
                         Assert.Equal(length * 2 / 3, bv.ZoomMax, 3)
                         Program.PressKey(w, Keys.Oemplus)
                         Assert.Equal(0, bv.ZoomMin)
                         Assert.Equal(length * 4 / 9, bv.ZoomMax, 3)
                         ' A single zoom-out after two zoom-ins restores the whole range, as
                         ' asserted.
                         Program.Click(w.ZoomOut_Button)
                         Assert.Equal(0, bv.ZoomMin)
                         Assert.Equal(length, bv.ZoomMax)

                         ' With the cursor mid-way, zooming in pulls both ends inward and keeps
                         ' the cursor in the visible window.
                         Seek(w, length / 2)
                         Program.PressKey(w, Keys.Oemplus)
                         Assert.True(bv.ZoomMin > 0 And bv.ZoomMax < length)
                         Assert.InRange(bv.value, bv.ZoomMin, bv.ZoomMax)
                         Program.PressKey(w, Keys.OemMinus)
                         Assert.Equal(0, bv.ZoomMin)
                         Assert.Equal(length, bv.ZoomMax)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub WhileZoomedTheTimelineScrollsWhenTheCursorReachesAnEdgeAndFollowsPlayback()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = OnStep3(video)
                         Dim bv As raltadex.BrowserVideo.BrowserVideo = w.BrowserVideo1
                         ' After one zoom the window is 0 to 2 s, so dragging to the 3 s end puts
                         ' the cursor past ZoomMax.
                         Program.Click(w.ZoomIn_Button)
                         Dim zoomMax As Double = bv.ZoomMax

                         DragCursor(w, 2000)
                         ' The pump gives the timers time to scroll the window right until the
                         ' cursor is back inside it.
                         Pump(300)
                         Assert.True(bv.ZoomMin > 0)
                         Assert.True(bv.ZoomMax > zoomMax)
                         Assert.InRange(bv.value, bv.ZoomMin, bv.ZoomMax)

                         Program.Click(w.ZoomIn_Button)
                         Seek(w, 0)
                         Program.Click(w.Play_Button)
                         ' After 2.6 s of playback from 0 under a tighter zoom, the window must
                         ' have followed.
                         Pump(2600)
                         Dim playing As Double = w.EventVideoPlane.currentPosition
                         ' The cursor may lag the player by up to 0.6 s but never lead it.
                         Assert.InRange(bv.value, playing - 0.6, playing)
                         Assert.InRange(bv.value, bv.ZoomMin, bv.ZoomMax)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheTimelineAndTheEventListShowEachEventOnItsLayersRow()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = OnStep3(video)
                         Dim bv As raltadex.BrowserVideo.BrowserVideo = w.BrowserVideo1
                         Dim cursorX As New Generic.Dictionary(Of String, Integer)

                         Seek(w, 0.5)
                         ' The cursor's centre x is recorded before each add; each key's Left is
                         ' later expected between 4 pixels left of it and 2 pixels right.
                         cursorX("Top") = bv.Cursor1.Left + bv.Cursor1.Width \ 2
                         AddUrlEvent(w, "Top", "ContentTopRight")
                         ' This key object is kept so the test can later check that the rebuild
                         ' disposed it.
                         Dim first As Key = bv.Controls.OfType(Of Key)().Single()
                         Seek(w, 2)
                         cursorX("Bottom") = bv.Cursor1.Left + bv.Cursor1.Width \ 2
                         AddUrlEvent(w, "Bottom", "ContentBottomLeft")
                         Seek(w, 1)
                         cursorX("Overlay") = bv.Cursor1.Left + bv.Cursor1.Width \ 2
                         ' The overlay gets no layer; its key is expected on Timeline5. Its length
                         ' of 0.999 s makes it a range key.
                         Dim overlay As New IncrustationEvent
                         overlay.Name = "Overlay"
                         overlay.File = New raltadex.fileutil.LocalFile
                         overlay.File.Path = video
                         overlay.Length = 0.999
                         Handler(w, "AddEmbedEvent", overlay)
                         ' Pending messages run before the keys are read.
                         Pump(100)

                         ' setLayoutState gives the layout's layers the rows in order: the video
                         ' row, then Timeline2, Timeline4, Timeline3.
                         Dim rows As New Generic.Dictionary(Of String, Control) From {{"Top", bv.Timeline2}, {"Bottom", bv.Timeline4}, {"Overlay", bv.Timeline5}}
                         Dim keys As Generic.List(Of Key) = bv.Controls.OfType(Of Key)().ToList()
                         Assert.Equal(3, keys.Count)
                         ' Each added event rebuilds the keys; the ones taken off are released.
                         Assert.True(first.IsDisposed)
                         For Each k As Key In keys
                             Dim name As String = k.BaseEvent.Name
                             Dim row As Control = rows(name)
                             ' Each key's vertical centre must fall inside its row's bounds.
                             Assert.InRange(k.Top + k.Height \ 2, row.Top, row.Bottom)
                             Assert.InRange(k.Left, cursorX(name) - 4, cursorX(name) + 2)
                             Assert.True(k.Visible)
                         Next
                         Dim range As Key = keys.First(Function(k) TypeOf k Is RangeKey)
                         ' The expected width is 534 \ 3 = 178 ± 4 pixels. With 534 pixels taken
                         ' as the whole 3 s span, a 0.999 s event takes about a third of it.
                         Assert.InRange(range.Width, 534 \ 3 - 4, 534 \ 3 + 4)

                         Dim list As System.Data.DataView = CType(w.EventListGrid1.DataGrid1.DataSource, System.Data.DataView)
                         ' Column 0 holds the event object, and the list is ordered by start time:
                         ' Top at 0.5 s, Overlay at 1 s, Bottom at 2 s.
                         Assert.Equal(New String() {"Top", "Overlay", "Bottom"}, list.Cast(Of System.Data.DataRowView)().Select(Function(r) CType(r(0), BaseEvent).Name).ToArray())
                         ' Each row has its type's icon; the overlay's 0.999 s is shown with 99 hundredths.
                         For i As Integer = 0 To 2
                             Assert.NotNull(w.EventListGrid1.MyGetImageStreamForRow(i))
                         Next
                         ' The format ends in hundredths and truncates rather than rounds, so
                         ' 0.999 s shows 99, not a full second.
                         Assert.Equal("00:00:00:99", list(1)("EventLength"))
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheLayoutPreviewShowsAnEventOnItsLayerOnlyWhileItIsShown()
        Dim video As String = Program.MakeMedia("video3.avi", 3)
        Program.OnUi(Sub()
                         Dim w As MainWindow = OnStep3(video)
                         ' The event starts at 1 s, and the hide button at 2 s ends its display
                         ' there. No message means the hide was accepted.
                         Seek(w, 1)
                         AddUrlEvent(w, "Shown", "ContentTopRight")
                         Seek(w, 2)
                         Program.Click(w.HideEvent_Button)
                         Assert.Empty(Program.Messages)

                         Seek(w, 0.5)
                         ' Before the event's start, its layer box holds no light text pixels.
                         Assert.Equal(0, EventTextPixels(w, "ContentTopRight"))
                         Seek(w, 1.5)
                         ' While the event is shown, text appears only in its own layer; the two
                         ' other content layers stay empty.
                         Assert.NotEqual(0, EventTextPixels(w, "ContentTopRight"))
                         Assert.Equal(0, EventTextPixels(w, "ContentBottomLeft"))
                         Assert.Equal(0, EventTextPixels(w, "ContentBottomRight"))
                         Seek(w, 2.5)
                         ' After the hide time the text is gone again.
                         Assert.Equal(0, EventTextPixels(w, "ContentTopRight"))
                         w.Close()
                     End Sub)
    End Sub

End Class
