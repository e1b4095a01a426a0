Imports System.Reflection
Imports raltadex.Application
Imports raltadex.Events
Imports raltadex.FileDialog
Imports raltadex.Layout

''' <summary>
''' Each test does its window work inside Program.OnUi, so every form shares the one STA thread and
''' message loop. Program.StartWindow resets the ApplicationProxy singleton, the captured message
''' texts and the answer No, so each window a test starts counts Program.Messages from zero. A test
''' that changes Program.Answer sets it back to No before closing, so any save question the close
''' raises is declined.
''' </summary>
Public Class ProjectTests

    ''' <summary>
    ''' Once ShowDialog shows the file dialog, types the file name and presses its Open/Save button
    ''' (or Cancel, with no file), as the user does while the dialog is modal.
    ''' </summary>
    Private Shared Function WhenShown(ByVal d As System.Windows.Forms.FileDialog, ByVal file As String) As Timer
        ' This timer ticks on the UI thread, and it keeps ticking while ShowDialog runs its modal
        ' loop, which is how a dialog can be answered while the caller is blocked inside
        ' ShowDialog.
        Dim t As New Timer With {.Interval = 100}
        ' GetField with NonPublic and Instance does not return private fields declared on base
        ' types, so the declaring type is named: CommonDialog for "form" and FileDialog for every
        ' other name.
        Dim f As Func(Of String, Object) = Function(n) If(n = "form", GetType(CommonDialog), GetType(System.Windows.Forms.FileDialog)).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
        AddHandler t.Tick, Sub()
                               ' The form is not visible until ShowDialog has opened it, so
                               ' earlier ticks do nothing and the check repeats every 100 ms.
                               If Not CType(f("form"), Form).Visible Then Return
                               ' Stopping before answering keeps a later tick from pressing a
                               ' button again, for example on the next dialog shown from the same
                               ' object.
                               t.Stop()
                               ' Typing into the name box stands for what the user types; pressing
                               ' openSaveButton then lets the dialog check and accept that name,
                               ' while a Nothing file presses Cancel instead.
                               If file IsNot Nothing Then CType(f("fileNameComboBox"), ComboBox).Text = file
                               CType(f(If(file Is Nothing, "cancelButton", "openSaveButton")), Button).PerformClick()
                           End Sub
        t.Start()
        ' Returned so that the caller can dispose it, as a Using block does, once the dialog it
        ' watches has been answered or will not be shown.
        Return t
    End Function

    ''' <summary>Adds what a dialog built at a time on the timeline, as the window's AddEmbedEvent does.</summary>
    Private Shared Sub AddAt(ByVal w As MainWindow, ByVal e As BaseEvent, ByVal time As Double)
        ' AddEmbedEvent receives only the event, so the place on the timeline is passed through
        ' the proxy's CurrentPosition, which is set first.
        ApplicationProxy.GetInstance().CurrentPosition = time
        ' The method is private, so it is invoked by reflection, and any exception it throws
        ' arrives wrapped in a TargetInvocationException.
        GetType(MainWindow).GetMethod("AddEmbedEvent", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w, New Object() {e})
    End Sub

    ''' <summary>
    ''' Checked is set first, so the Click handlers that Program.Click runs next find the button
    ''' already chosen, as after a real click.
    ''' </summary>
    Private Shared Sub Choose(ByVal r As RadioButton)
        r.Checked = True
        Program.Click(r)
    End Sub

    ''' <summary>
    ''' The lookup is by name in whichever layout is current, so a call made after a layout change
    ''' returns that layout's layer.
    ''' </summary>
    Private Shared Function Layer(ByVal name As String) As Layer
        Return ApplicationProxy.GetInstance().DefaultLayout.current.GetLayerByName(name)
    End Function

    <Fact>
    Public Sub NewProjectAsksToSaveAChangedProjectThenStartsFromTheDefaults()
        ' NewFolder deletes and recreates the folder, so no project file from an earlier run can
        ' exist in it.
        Dim file As String = Path.Combine(Program.NewFolder("project-new"), "a.wtp")
        ' MakeMedia reuses a clip that already exists under the same name, so the tests share this
        ' 14-second 320x240 clip with sound.
        Dim video As String = Program.MakeMedia("project.avi", 14)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         ' Without a video there is nothing to save: no question.
                         Program.Click(w.NewProject_Button)
                         Assert.Empty(Program.Messages)

                         ' Layout v2_1 and size 1024x768 differ from the defaults asserted after
                         ' the new project starts, so the reset can be seen.
                         Choose(w.Videoblog_LayoutRadioButton3)
                         Choose(w.x1024x768_LayoutRadioButton)
                         Program.ChooseVideo(w, video)
                         ' Saving through the dialog gives the project a file name; the written
                         ' file is then deleted so that the later Yes can prove a fresh save
                         ' happened.
                         ChooseFile(w.SaveFileDialog1, file)
                         IO.File.Delete(file)

                         ' With Cancel on the save question, the question is recorded, but the
                         ' project keeps its video and layout.
                         Program.Answer = DialogResult.Cancel
                         Program.Click(w.NewProject_Button)
                         Assert.Single(Program.Messages)
                         Assert.Equal(video, app.VideoFileName)
                         Assert.Equal(LayoutCollection.LayoutType._v2_1, app.Layout)

                         ' Yes saves to the project's file, then the new project starts.
                         Program.Answer = DialogResult.Yes
                         Program.Click(w.NewProject_Button)
                         ' A second question was asked, and the file exists again, so Yes saved to
                         ' the project's file before the new project replaced it.
                         Assert.Equal(2, Program.Messages.Count)
                         Assert.True(IO.File.Exists(file))
                         ' The new project has no file yet, so its Filename is Nothing.
                         Assert.Null(app.Filename)
                         Assert.True(String.IsNullOrEmpty(app.VideoFileName))
                         Assert.Equal(0, app.Events.Count)
                         Assert.Equal("MyPresentation", app.ProjectName)
                         ' The new project's defaults are layout 2_2, size 800x600, web browser
                         ' use, the ADSL1024 audience and local publication.
                         Assert.Equal(LayoutCollection.LayoutType._2_2, app.DefaultLayout.current.Type)
                         Assert.Equal(Project.PresentationType.WebBrowser, app.PresentationUse)
                         Assert.Equal(Project.PresentationSizeType._800x600, app.PresentationSize)
                         Assert.Equal(Job.EncodingJobProxy.AudienceType._ADSL1024, app.TargetAudience)
                         Assert.Equal(Project.PublicationType.Local, app.PublicationTarget)
                         ' The window's controls are brought back in line with the proxy: the
                         ' first layout and the 800x600 radio buttons are checked, step 1 is
                         ' shown, step 3 is disabled and the video box is empty.
                         Assert.True(w.Webtvportal_LayoutRadioButton1.Checked)
                         Assert.True(w.x800x600_LayoutRadioButton.Checked)
                         Assert.True(w.Step1Panel.Visible)
                         Assert.False(w.Step3Button.Enabled)
                         Assert.Equal("", w.VideoFileTextBox.Text)
                         ' Answer goes back to No, so any save question raised by the close is
                         ' declined instead of saving again.
                         Program.Answer = DialogResult.No
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub SaveThenOpenGivesBackTheSettingsVideoServersAndEvents()
        Dim dir As String = Program.NewFolder("project-save")
        Dim file As String = Path.Combine(dir, "a.wtp")
        Dim video As String = Program.MakeMedia("project.avi", 14)
        Dim image As String = Path.Combine(dir, "i.png")
        Dim html As String = Path.Combine(dir, "t.html")
        ' saved keeps the very instances added before saving, so they can be compared by name with
        ' the events the reopened project rebuilds.
        Dim saved As New Generic.List(Of BaseEvent)
        Program.OnUi(Sub()
                         ' Only the image's path is saved and compared, so an 8x8 PNG is enough.
                         Using bm As New Bitmap(8, 8)
                             bm.Save(image, Imaging.ImageFormat.Png)
                         End Using
                         IO.File.WriteAllText(html, "<html><body><p>Some text</p></body></html>")
                         ' These files only need to exist: events keep their paths, and on open an
                         ' event whose local file is missing is reported and dropped, as the
                         ' missing-file test shows.
                         IO.File.WriteAllText(Path.Combine(dir, "d.pdf"), "%PDF")
                         IO.File.WriteAllText(Path.Combine(dir, "f.swf"), "FWS")

                         Dim w As MainWindow = Program.StartWindow()
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         ' Layout h2_1 and size 1280x1024 differ from the defaults, so their
                         ' return after reopening shows that they were saved.
                         Choose(w.Webtvsite_LayoutRadioButton2)
                         Choose(w.x1280x1024_LayoutRadioButton)
                         ' The audience is chosen by index, which relies on the combo box items
                         ' being in AudienceType order; TargetAudience is compared with _LAN150
                         ' after reopening.
                         w.Audience_ComboBox.SelectedIndex = Job.EncodingJobProxy.AudienceType._LAN150
                         Program.ChooseVideo(w, video)
                         ' Output 160x120 from a 320x240 source, whose ratio 320/240 is 1.333;
                         ' OutputVideoWidth and OutputVideoHeight must come back as 160 and 120.
                         app.SetResizeMode(160, 120, True, 320 / 240, True)
                         ' The destination folder text is what comes back as the project's name,
                         ' "Clip".
                         w.PublishDestinationFolderTextBox.Text = "Clip"
                         app.LocalFolderName = dir
                         ' The second publish radio button is read back as the Online publication
                         ' target.
                         w.PublishRadioButton2.Checked = True
                         app.SetClipInfo("Title", "Author", "Copyright", "Keywords", "Description")
                         ' The six web server values are compared after reopening, in the same
                         ' order, with the host, port, login, password, directory and URL
                         ' properties.
                         app.SetWebServerSettings("web.example.org", 2121, "wl", "wp", "/pub", "http://web.example.org/pub")
                         app.SetBroadcastServerSettings("cast.example.org", 554, "bl", "bp", "/live", "rtsp://cast.example.org/live")
                         app.BroadcastEnabled = True

                         ' Each kind of event once, as its dialog builds it.
                         Dim url As URLEvent = New URLDialog().getCorrespondingEventInstance()
                         ' The URL event carries only a URL, and the other URL-type events carry
                         ' only a path; after reopening both fields are compared, so the unset one
                         ' must also come back unchanged.
                         url.Name = "url" : url.File.URL = "http://example.org/a.html" : url.Layer = Layer("ContentTopRight")
                         Dim img As URLEvent = New ImageDialog().getCorrespondingEventInstance()
                         img.Name = "image" : img.File.Path = image : img.Layer = Layer("ContentBottom")
                         Dim pdf As URLEvent = New PdfDialog().getCorrespondingEventInstance()
                         pdf.Name = "pdf" : pdf.File.Path = Path.Combine(dir, "d.pdf") : pdf.Layer = Layer("ContentTopRight")
                         Dim flash As URLEvent = New FlashDialog().getCorrespondingEventInstance()
                         flash.Name = "flash" : flash.File.Path = Path.Combine(dir, "f.swf") : flash.Layer = Layer("ContentBottom")
                         Dim text As TextEvent = New TextDialog().getCorrespondingEventInstance()
                         text.Name = "text" : text.HTMLData = New HTMLData(html) : text.Layer = Layer("ContentTopRight")
                         Dim js As JavascriptEvent = New JavascriptDialog().getCorrespondingEventInstance()
                         js.Name = "js" : js.JSCall = "go()" : js.Target = "ContentBottom"
                         Dim point As PointImageEvent = New PointImgDialog().getCorrespondingEventInstance()
                         point.Name = "point" : point.Point = New Point(3, 4)
                         ' Dependencies are mutual: the image and the point each list the other,
                         ' and the reopened events must list the same names in the same order.
                         img.AddDependency(point) : point.AddDependency(img)
                         Dim hilight As HilightTextEvent = New HilightTextDialog().getCorrespondingEventInstance()
                         hilight.Name = "hilight"
                         text.AddDependency(hilight) : hilight.AddDependency(text)
                         Dim incrust As IncrustationEvent = New IncrustationDialog().getCorrespondingEventInstance()
                         incrust.Name = "incrust" : incrust.File.Path = image : incrust.Length = 1 : incrust.ImagePosition = New Point(5, 6) : incrust.Alpha = 0.5
                         Dim incrustText As TextIncrustationEvent = New TextIncrustationDialog().getCorrespondingEventInstance()
                         incrustText.Name = "incrusttext" : incrustText.FontText = "Hello" : incrustText.TextFont = New Font("Arial", 12) : incrustText.Length = 1 : incrustText.Transparent = True
                         ' Ten events, one of each kind the dialogs build.
                         saved.AddRange(New BaseEvent() {url, img, pdf, flash, text, js, point, hilight, incrust, incrustText})
                         ' Event i is added at i+1 seconds, so url sits at 1 s and incrusttext at
                         ' 10 s, and no two events share a time.
                         For i As Integer = 0 To saved.Count - 1
                             AddAt(w, saved(i), i + 1)
                         Next
                         ' The hide button hides the current URL event at the cursor.
                         app.CurrentEvent = url
                         ' With url current and the cursor at 12 s in both the proxy and the video
                         ' control, the hide button adds an event named "Hide" followed by the
                         ' url's name, which brings the count to 11.
                         app.CurrentPosition = 12
                         w.BrowserVideo1.value = 12
                         Program.Click(w.HideEvent_Button)
                         ' The hide event is added to saved, so it is also compared after
                         ' reopening, and 11 events are expected then.
                         saved.Add(app.Events.GetEventByName("Hideurl"))
                         Assert.Equal(11, app.Events.Count)
                         ' pdf is made current before saving, so the reopened project can be
                         ' checked for the same current event.
                         app.CurrentEvent = pdf
                         ' The video layer's region is kept, so that it can be compared after
                         ' reopening with the same layout and size.
                         Dim videoRegion As Rectangle = Layer("Audio/Video").Region
                         ChooseFile(w.SaveFileDialog1, file)
                         w.Close()

                         ' StartWindow resets the proxy singleton, so the opened project lives in
                         ' a new proxy, and app is fetched again once the file is opened.
                         w = Program.StartWindow()
                         ChooseFile(w.OpenFileDialog1, file)
                         app = ApplicationProxy.GetInstance()
                         ' Every local file still exists, so opening reports nothing.
                         Assert.Empty(Program.Messages)
                         Assert.Equal(file, app.Filename)
                         Assert.Equal("Clip", app.ProjectName)
                         Assert.Equal(dir, app.LocalFolderName)
                         Assert.Equal(LayoutCollection.LayoutType._h2_1, app.DefaultLayout.current.Type)
                         Assert.Equal(Project.PresentationSizeType._1280x1024, app.PresentationSize)
                         ' The layout builder's size follows the presentation size, here
                         ' 1280x1024.
                         Assert.Equal(New Size(1280, 1024), app.LayoutBuilder.Size)
                         Assert.Equal(videoRegion, Layer("Audio/Video").Region)
                         Assert.Equal(Job.EncodingJobProxy.AudienceType._LAN150, app.TargetAudience)
                         Assert.Equal(Project.PublicationType.Online, app.PublicationTarget)
                         Assert.Equal("Keywords", app.GetClipInfo(Job.EncodingJob.ClipInfoType.Keywords))
                         ' 320 and 240 are read from the clip, while 160 and 120 are the output
                         ' size set before saving.
                         Assert.Equal(New Object() {video, 320, 240, 160, 120}, New Object() {app.VideoFileName, app.VideoFileWidth, app.VideoFileHeight, app.OutputVideoWidth, app.OutputVideoHeight})
                         ' The length is measured from the 14-second clip, so half a second either
                         ' way is allowed.
                         Assert.InRange(app.VideoFileLength, 13.5, 14.5)
                         Assert.Equal(New Object() {"web.example.org", 2121, "wl", "wp", "/pub", "http://web.example.org/pub"}, New Object() {app.WebServerHost, app.WebServerPort, app.WebServerLogin, app.WebServerPassword, app.WebServerRemoteDirectory, app.WebServerPresentationURL})
                         Assert.Equal(New Object() {True, "cast.example.org", 554, "bl", "bp", "/live", "rtsp://cast.example.org/live"}, New Object() {app.BroadcastEnabled, app.BroadcastHost, app.BroadcastPort, app.BroadcastLogin, app.BroadcastPassword, app.BroadcastRemoteDirectory, app.BroadcastURL})

                         Assert.Equal(saved.Count, app.Events.Count)
                         For Each e As BaseEvent In saved
                             ' Events are matched by name, so every name in saved must be unique,
                             ' or two events would be compared with the same loaded one.
                             Dim l As BaseEvent = app.Events.GetEventByName(e.Name)
                             Assert.IsType(e.GetType(), l)
                             Assert.Equal(New Object() {e.Begin, e.Length}, New Object() {l.Begin, l.Length})
                             ' The dependencies are read as strings and compared as ordered
                             ' sequences.
                             Assert.Equal(e.Dependencies.Cast(Of String)(), l.Dependencies.Cast(Of String)())
                             ' Only URL events carry a layer and a file, so these are compared
                             ' only for them.
                             If TypeOf e Is URLEvent Then
                                 Assert.Equal(CType(e, URLEvent).Layer.Name, CType(l, URLEvent).Layer.Name)
                                 Assert.Equal(CType(e, URLEvent).File.Path, CType(l, URLEvent).File.Path)
                                 Assert.Equal(CType(e, URLEvent).File.URL, CType(l, URLEvent).File.URL)
                             End If
                         Next
                         Dim shown As String = Path.Combine(dir, "shown.html")
                         ' The HTML taken from a file before saving is written out again, and its
                         ' text must equal the original.
                         CType(app.Events.GetEventByName("text"), TextEvent).HTMLData.SaveToFile(shown)
                         Assert.Equal(IO.File.ReadAllText(html), IO.File.ReadAllText(shown))
                         Assert.Equal("go()", CType(app.Events.GetEventByName("js"), JavascriptEvent).JSCall)
                         Assert.Equal(New Point(3, 4), CType(app.Events.GetEventByName("point"), PointImageEvent).Point)
                         Assert.Equal(New Object() {image, New Point(5, 6), 0.5}, New Object() {CType(app.Events.GetEventByName("incrust"), IncrustationEvent).File.Path, CType(app.Events.GetEventByName("incrust"), IncrustationEvent).ImagePosition, CType(app.Events.GetEventByName("incrust"), IncrustationEvent).Alpha})
                         Assert.Equal("Hello", CType(app.Events.GetEventByName("incrusttext"), TextIncrustationEvent).FontText)
                         ' The event made current before saving is current again after opening.
                         Assert.Equal("pdf", app.Events.CurrentEvent.Name)

                         ' The window shows the opened project.
                         Assert.True(w.Webtvsite_LayoutRadioButton2.Checked)
                         Assert.True(w.x1280x1024_LayoutRadioButton.Checked)
                         Assert.True(w.PublishRadioButton2.Checked)
                         Assert.Equal(video, w.VideoFileTextBox.Text)
                         ' After reopening, the timeline has a row for ContentBottom, a layer of
                         ' the h2_1 layout.
                         Assert.NotNull(w.BrowserVideo1.getTimeLine("ContentBottom"))
                         Assert.True(w.Step3Button.Enabled)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub NewAndOpenKeepTheProjectWhenItsSaveAsIsCancelled()
        ' A first window saves its still empty project here, so the open dialog has a valid
        ' project to choose.
        Dim other As String = Path.Combine(Program.NewFolder("project-keep"), "other.wtp")
        Dim video As String = Program.MakeMedia("project.avi", 14)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         ChooseFile(w.SaveFileDialog1, other)
                         w.Close()
                         ' The second window starts a new proxy whose project has no file, so Yes
                         ' to the save question leads to Save as.
                         w = Program.StartWindow()
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         Program.ChooseVideo(w, video)
                         Dim url As URLEvent = New URLDialog().getCorrespondingEventInstance()
                         url.Layer = Layer("ContentTopRight")
                         AddAt(w, url, 1)
                         Program.Answer = DialogResult.Yes
                         ' Yes, then Cancel in Save as: neither a new project nor the chosen one replaces it.
                         For Each b As Control In New Control() {w.NewProject_Button, w.LoadProject_Button}
                             ' s cancels Save as; o stands ready to choose other if the open
                             ' dialog appeared after that. Keeping the project shows the action
                             ' was abandoned, and Using disposes both timers, which stops o when
                             ' its dialog never showed.
                             Using s As Timer = WhenShown(w.SaveFileDialog1, Nothing), o As Timer = WhenShown(w.OpenFileDialog1, other)
                                 Program.Click(b)
                             End Using
                             ' After each button, the project still has its video and its one
                             ' event.
                             Assert.Equal(video, app.VideoFileName)
                             Assert.Equal(1, app.Events.Count)
                         Next
                         Program.Answer = DialogResult.No
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub OpenThroughTheDialogLeavesStep2ReadyForStep3()
        Dim file As String = Path.Combine(Program.NewFolder("project-open"), "a.wtp")
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         ' A project with a video is saved, so opening it can reach step 2 with a
                         ' video in place.
                         Program.ChooseVideo(w, Program.MakeMedia("project.avi", 14))
                         ChooseFile(w.SaveFileDialog1, file)
                         w.Close()
                         w = Program.StartWindow()
                         ' The timer stops itself once it has pressed Open, so it is not kept.
                         WhenShown(w.OpenFileDialog1, file)
                         ' The click stays inside ShowDialog until the timer types the file and
                         ' presses Open.
                         Program.Click(w.LoadProject_Button)
                         Assert.Equal(file, ApplicationProxy.GetInstance().Filename)
                         ' After opening, step 2 is shown, with its button pushed and Next
                         ' enabled.
                         Assert.True(w.Step2Panel.Visible)
                         Assert.True(w.Step2Button.Pushed)
                         Assert.True(w.Next_Step3Button.Enabled)
                         Program.Click(w.Next_Step3Button)
                         Assert.True(w.Step3Panel.Visible)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AFileOfANewerFormatIsNotOpenedNorTakenAsTheProjectFile()
        Dim file As String = Path.Combine(Program.NewFolder("project-newer"), "a.wtp")
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         ' A fresh project is saved to get a valid file to alter.
                         ChooseFile(w.SaveFileDialog1, file)
                         w.Close()
                         ' The text ">1.0<" in the saved XML becomes ">2.0<", which marks the file
                         ' as a later format for this test.
                         IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace(">1.0<", ">2.0<"))
                         ' Started with it or opened, the file is refused with the load error, and a save will not overwrite it.
                         w = Program.StartWindow(file)
                         Assert.Single(Program.Messages)
                         Assert.NotEqual(file, ApplicationProxy.GetInstance().Filename)
                         w.Close()
                         w = Program.StartWindow()
                         ' The same refusal happens when the file is chosen in the open dialog.
                         ChooseFile(w.OpenFileDialog1, file)
                         Assert.Single(Program.Messages)
                         Assert.NotEqual(file, ApplicationProxy.GetInstance().Filename)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub OpenReportsAndDropsAnEventWhoseLocalFileIsMissing()
        Dim dir As String = Program.NewFolder("project-missing")
        Dim file As String = Path.Combine(dir, "a.wtp")
        ' gone.html exists while the project is saved, so the event is accepted, and it is deleted
        ' only after saving.
        Dim gone As String = Path.Combine(dir, "gone.html")
        Program.OnUi(Sub()
                         IO.File.WriteAllText(gone, "<html></html>")
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, Program.MakeMedia("project.avi", 14))
                         Dim local As URLEvent = New URLDialog().getCorrespondingEventInstance()
                         local.Name = "local" : local.File.Path = gone : local.Layer = Layer("ContentTopRight")
                         AddAt(w, local, 1)
                         Dim online As URLEvent = New URLDialog().getCorrespondingEventInstance()
                         ' The online event carries a URL and no local file, so there is nothing
                         ' missing to drop it for.
                         online.Name = "online" : online.File.URL = "http://example.org/" : online.Layer = Layer("ContentBottomLeft")
                         AddAt(w, online, 3)
                         ChooseFile(w.SaveFileDialog1, file)
                         w.Close()
                         IO.File.Delete(gone)

                         w = Program.StartWindow()
                         ChooseFile(w.OpenFileDialog1, file)
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         ' One message names the missing file, and the project still opens with
                         ' the remaining event.
                         Assert.Single(Program.Messages)
                         Assert.StartsWith("Some files of the project are missing", Program.Messages(0))
                         Assert.Contains(gone, Program.Messages(0))
                         Assert.Equal(file, app.Filename)
                         ' The event whose file is missing is dropped, leaving only "online".
                         Assert.Equal(1, app.Events.Count)
                         Assert.NotNull(app.Events.GetEventByName("online"))
                         w.Close()

                         ' Started with the file, the program reports it the same way.
                         w = Program.StartWindow(file)
                         Assert.Single(Program.Messages)
                         Assert.Contains(gone, Program.Messages(0))
                         Assert.Equal(1, ApplicationProxy.GetInstance().Events.Count)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub LayoutAndSizeChangeTheLayersUsed()
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         ' These six names cover the layers of the three layouts; for each one, a
                         ' timeline row must exist exactly when the current layout has that layer.
                         Dim names() As String = {"Audio/Video", "ContentTopRight", "ContentBottomLeft", "ContentBottomRight", "ContentBottom", "ContentRight"}
                         Dim layouts As New Generic.Dictionary(Of RadioButton, LayoutCollection.LayoutType) From {
                             {w.Webtvsite_LayoutRadioButton2, LayoutCollection.LayoutType._h2_1},
                             {w.Videoblog_LayoutRadioButton3, LayoutCollection.LayoutType._v2_1},
                             {w.Webtvportal_LayoutRadioButton1, LayoutCollection.LayoutType._2_2}}
                         For Each choice As Generic.KeyValuePair(Of RadioButton, LayoutCollection.LayoutType) In layouts
                             Choose(choice.Key)
                             Assert.Equal(choice.Value, app.Layout)
                             Assert.Equal(Project.PresentationType.WebBrowser, app.PresentationUse)
                             ' The events' layers and the timeline rows are those of the chosen layout.
                             Dim layers As New Generic.List(Of String)
                             ' Layer collections are enumerated through the non-generic
                             ' IEnumerator, hence the While loops and casts.
                             Dim en As IEnumerator = app.DefaultLayout.current.GetEnumerator
                             While en.MoveNext
                                 layers.Add(CType(en.Current, Layer).Name)
                             End While
                             Dim expected As New Generic.List(Of String)
                             ' getCollection gives the layers of the chosen type, and the names
                             ' are compared in order.
                             en = LayoutCollection.getCollection(choice.Value).GetEnumerator
                             While en.MoveNext
                                 expected.Add(CType(en.Current, Layer).Name)
                             End While
                             Assert.Equal(expected, layers)
                             For Each n As String In names
                                 ' For each name, the presence of a timeline row must equal the
                                 ' presence of the layer in the layout.
                                 Assert.Equal(layers.Contains(n), w.BrowserVideo1.getTimeLine(n) IsNot Nothing)
                             Next
                         Next

                         Dim sizes As New Generic.Dictionary(Of RadioButton, Project.PresentationSizeType) From {
                             {w.x1280x1024_LayoutRadioButton, Project.PresentationSizeType._1280x1024},
                             {w.x1024x768_LayoutRadioButton, Project.PresentationSizeType._1024x768},
                             {w.x800x600_LayoutRadioButton, Project.PresentationSizeType._800x600}}
                         For Each choice As Generic.KeyValuePair(Of RadioButton, Project.PresentationSizeType) In sizes
                             Choose(choice.Key)
                             ' Project.Size turns the size choice into pixels.
                             Dim s As Size = Project.Size(choice.Value)
                             Assert.Equal(choice.Value, app.PresentationSize)
                             Assert.Equal(s, app.LayoutBuilder.Size)
                             ' A layer's place in the pages is its percent region of the chosen size.
                             Assert.Equal(New Rectangle(CInt(s.Width * 0.5), CInt(s.Height * 0.5), CInt(s.Width * 0.45), CInt(s.Height * 0.45)),
                                          Strategies.WebBrowserCompositor.ResizeLayer(Layer("ContentBottomRight")).Region)
                         Next
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub HelpHandsTheHelpIndexToTheHelpViewer()
        Dim dir As String = Program.NewFolder("project-help")
        ' viewer is a shell script that writes its first argument into shown; the test relies on
        ' the program starting the viewer this variable names, so the help launch is captured.
        Dim viewer As String = Path.Combine(dir, "viewer")
        Dim shown As String = Path.Combine(dir, "shown")
        IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" > " & shown & vbLf)
        ' The script must be executable before it can be started.
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        ' The previous value is kept and restored in Finally, so other tests find the environment
        ' unchanged.
        Dim before As String = Environment.GetEnvironmentVariable("MONO_HELP_VIEWER")
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Try
            Program.OnUi(Sub()
                             Dim w As MainWindow = Program.StartWindow()
                             Program.Click(w.HelpProject_Button)
                             w.Close()
                         End Sub)
            ' The viewer runs as a separate process, so its file can appear after the click
            ' returns; the loop polls every 100 ms for up to 5 s.
            Dim waited As Integer = 0
            While Not IO.File.Exists(shown) And waited < 5000
                Threading.Thread.Sleep(100)
                waited += 100
            End While
            ' Trim removes the newline that echo writes.
            Dim given As String = IO.File.ReadAllText(shown).Trim()
            Assert.Equal("./Help/help_index.html", given)
            ' The relative path is resolved against the current directory, where the help index
            ' must exist.
            Assert.True(IO.File.Exists(given))
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", before)
        End Try
    End Sub

    <Fact>
    Public Sub QuitAsksToSaveTheProject()
        Dim file As String = Path.Combine(Program.NewFolder("project-quit"), "a.wtp")
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         ' Saving gives the project a file name, and deleting the written file
                         ' lets the Yes case prove a new save.
                         ChooseFile(w.SaveFileDialog1, file)
                         IO.File.Delete(file)

                         ' With Cancel, the question is asked and the window stays open.
                         Program.Answer = DialogResult.Cancel
                         Program.Click(w.Quit_PButton)
                         Assert.Single(Program.Messages)
                         Assert.True(w.Visible)

                         ' With Yes, the project is saved to its file and the window is hidden.
                         Program.Answer = DialogResult.Yes
                         Program.Click(w.Quit_PButton)
                         Assert.Equal(2, Program.Messages.Count)
                         Assert.True(IO.File.Exists(file))
                         Assert.False(w.Visible)

                         ' The project saved before any video opens again.
                         w = Program.StartWindow(file)
                         Assert.Empty(Program.Messages)
                         Assert.Equal(file, ApplicationProxy.GetInstance().Filename)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub HideAndShowTheMenuBar()
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         ' The bar button removes the menu and the window's border.
                         Program.Click(w.ShowHideBar_PersonalizedButton)
                         Assert.Null(w.Menu)
                         Assert.Equal(FormBorderStyle.None, w.FormBorderStyle)
                         ' Publishing shows and hides its progress with the bar hidden.
                         app.ProgressRatio = 0.5
                         Assert.False(w.NewProject_Button.Enabled)
                         app.ProgressHide()
                         Assert.True(w.NewProject_Button.Enabled)

                         ' A second click restores MainMenu2, with the File menu enabled.
                         Program.Click(w.ShowHideBar_PersonalizedButton)
                         Assert.Same(w.MainMenu2, w.Menu)
                         Assert.True(w.FileMenuItem.Enabled)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AProjectFileWrittenInAnotherEncodingReadsBackInThatEncoding()
        Dim file As String = Path.Combine(Program.NewFolder("project-encoding"), "a.wtp")
        ' In ISO-8859-1 each accented letter is a single byte; the accented element name and value
        ' must survive being written and read with the same encoding.
        Dim latin As Text.Encoding = Text.Encoding.GetEncoding("iso-8859-1")
        Dim w As New raltadex.WebTvProducerFileIOManager.WebTvProducerXmlFileIOWriter(file, latin)
        w.WriteStart("Project_Café", "", "")
        w.Write("mProjectName", "Présentation d'été")
        w.WriteEnd()
        w.Close()
        Dim r As New raltadex.WebTvProducerFileIOManager.WebTvProducerXmlFileIOReader(file, latin)
        Assert.Equal("Présentation d'été", r.ReadProperty("mProjectName"))
    End Sub

    <Fact>
    Public Sub OnceAMenuButtonIsClickedMovingOverTheFileButtonShowsTheFileMenuOnly()
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         ' MainMenu1 is the window's PersonalizedMainMenu, whose File and Help
                         ' menus record each popup in shown.
                         Dim bar As raltadex.PersonalizedMainMenu = w.MainMenu1
                         Dim shown As New Generic.List(Of String)
                         AddHandler bar.FileMenu.Popup, Sub() shown.Add("File")
                         AddHandler bar.HelpMenu.Popup, Sub() shown.Add("Help")
                         ' A shown menu runs its own loop until it is hidden, which a call posted from another
                         ' thread does, as a click elsewhere would.
                         Dim hide As Action = Sub()
                                                  For Each m As Menu In New Menu() {bar.FileMenu, bar.HelpMenu}
                                                      ' The private Wnd field holds the popup control of a
                                                      ' shown menu, and hiding it ends that menu's loop,
                                                      ' so the click that showed it returns.
                                                      Dim popup As Control = CType(GetType(Menu).GetField("Wnd", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m), Control)
                                                      If popup IsNot Nothing AndAlso popup.Visible Then popup.Hide()
                                                  Next
                                              End Sub
                         ' The thread timer fires every 100 ms from a pool thread, and BeginInvoke
                         ' posts hide to the UI thread, where it runs inside the menu's loop.
                         Dim closer As New Threading.Timer(Sub(state) w.BeginInvoke(hide), Nothing, 100, 100)
                         Program.Click(bar.FileButton)
                         Assert.Equal(New String() {"File"}, shown)
                         shown.Clear()
                         ' After a click has opened a menu, entering the File button shows the
                         ' File menu once and the Help menu not at all.
                         GetType(Control).GetMethod("OnMouseEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar.FileButton, New Object() {EventArgs.Empty})
                         Assert.Equal(New String() {"File"}, shown)
                         shown.Clear()
                         ' A move within the File button at (3, 3) again shows only the File menu.
                         GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar.FileButton, New Object() {New MouseEventArgs(MouseButtons.None, 0, 3, 3, 0)})
                         Assert.Equal(New String() {"File"}, shown)
                         Dim stopped As New Threading.ManualResetEvent(False)
                         ' Dispose with a wait handle signals once the timer's callbacks have
                         ' finished, and DoEvents then runs any hide already posted before the
                         ' window closes.
                         closer.Dispose(stopped)
                         stopped.WaitOne()
                         System.Windows.Forms.Application.DoEvents()
                         w.Close()
                     End Sub)
    End Sub

End Class
