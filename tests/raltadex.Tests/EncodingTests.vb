Imports System.Reflection
Imports System.Xml
Imports raltadex.Application
Imports raltadex.Layout

''' <summary>
''' Drives the main window through whole publishes and checks both the job handed to the producer
''' and the encoded file on disk, plus a few unit checks of the job's XML writers. PrepareProject
''' builds a small project; Publish clicks Publish and waits, with a one-minute cancel as a guard;
''' Job and AssertJob read the producer's last job XML; Probe asks ffprobe about the output. Window
''' work runs inside Program.OnUi, where each window is also closed, and the output file is probed
''' only after that call returns.
''' </summary>
Public Class EncodingTests

    Private Sub Validate(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        ' OnValidated is protected, so it is called by reflection to raise Validated as leaving
        ' the box would; setting Text alone raises no Validated event.
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A window with a 3 s video shown at 160x120 (step 2's size boxes), the modem connection speed
    ''' and the title "Talk" (step 4), a URL event at 1 s and an image overlay from 0.5 s to 1.5 s
    ''' at (8, 8), publishing to folder\show.
    ''' </summary>
    Private Function PrepareProject(ByVal folder As String) As MainWindow
        Dim w As MainWindow = Program.StartWindow()
        Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
        Program.ChooseVideo(w, Program.MakeMedia("encoding.avi", 3))
        w.VideoTextBox1.Text = "160"
        Validate(w.VideoTextBox2, "120")
        w.Audience_ComboBox.SelectedIndex = 0
        Validate(w.PublishTextBox1, "Talk")

        Dim link As New raltadex.fileutil.LocalFile
        ' With a URL and no path, LocalFile.exists() is true although nothing is on disk.
        link.URL = "http://localhost/"
        ' The event's name, Link, is what the events-file line checked at the end of the first
        ' test shows inside MM_showHideLayers.
        app.AddEvent(New raltadex.Events.URLEvent("Link", 1, link, LayoutCollection.getCollection(app.Layout).GetLayerByName("ContentTopRight"), 1))
        Dim image As New raltadex.fileutil.LocalFile
        image.Path = Path.Combine(folder, "logo.png")
        ' A LocalFile with a path counts as present only when the file is on disk, so a 40x40 red
        ' PNG is really written at image.Path.
        Using b As New Bitmap(40, 40)
            Graphics.FromImage(b).Clear(Color.Red)
            b.Save(image.Path, Imaging.ImageFormat.Png)
        End Using
        ' Starts at 0.5 with last argument 1; AssertJob expects the end time 1.5, that is 0.5 + 1.
        Dim overlay As New raltadex.Events.IncrustationEvent("Logo", 0.5, image, 1)
        overlay.ImagePosition = New Point(8, 8)
        app.AddEvent(overlay)

        ' With this folder and the name show, the encoded file lands at folder\show\video\show.rm,
        ' the path the tests probe.
        app.LocalFolderName = folder
        w.PublishDestinationFolderTextBox.Text = "show"
        Return w
    End Function

    ''' <summary>
    ''' Clicks Publish on step 4; after a minute the publish is cancelled as the progress bar's
    ''' Cancel does, so the wait loop ends. Returns the highest percent the progress bar showed.
    ''' </summary>
    Private Function Publish(ByVal w As MainWindow) As Integer
        Dim timedOut As Boolean = False, highest As Integer = 0
        ' A Forms timer ticks through the UI message loop, so the guard can only fire while the
        ' publish's wait loop lets messages through.
        Dim limit As New System.Windows.Forms.Timer
        limit.Interval = 60000
        AddHandler limit.Tick, Sub()
                                   limit.Stop()
                                   timedOut = True
                                   ApplicationProxy.GetInstance().Cancel()
                               End Sub
        ' The bar repaints each time the publisher moves it.
        Dim bar As ProgressBar = w.mProgressBar.ProgressBar1
        ' Integer percent of the bar, e.g. Value 1 of Maximum 3 gives 33; the largest value seen
        ' is kept, not the last.
        Dim watch As InvalidateEventHandler = Sub(s, e) highest = Math.Max(highest, bar.Value * 100 \ bar.Maximum)
        AddHandler bar.Invalidated, watch
        limit.Start()
        Program.Click(w.Publish_PersonalizedButton)
        ' The timer and handler are taken off before asserting, so a failed assert leaves no timer
        ' to cancel a later publish and no handler updating this call's highest.
        limit.Stop()
        RemoveHandler bar.Invalidated, watch
        Assert.False(timedOut, "the publish did not end within a minute")
        Return highest
    End Function

    ''' <summary>The texts of the nodes at path in the job the producer was last handed (namespace "j").</summary>
    Private Function Job(ByVal w As MainWindow, ByVal path As String) As String()
        Dim doc As New XmlDocument
        doc.LoadXml(w.AxHelixProducer1.JobXMLString)
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ' XPath 1.0 has no default namespace, so the root's namespace is bound to j; an unprefixed
        ' step would match only elements in no namespace.
        ns.AddNamespace("j", doc.DocumentElement.NamespaceURI)
        ' Gives the InnerText of each match in document order, or an empty array when none match.
        Return doc.SelectNodes(path, ns).Cast(Of XmlNode)().Select(Function(n) n.InnerText).ToArray()
    End Function

    ''' <summary>
    ''' csv=p=0 prints only the values, comma separated, e.g. 160,120 for width and height; the
    ''' default streams argument limits output to the first video stream, and an empty one lets
    ''' every stream report.
    ''' </summary>
    Private Function Probe(ByVal file As String, ByVal entries As String, Optional ByVal streams As String = "-select_streams v:0") As String
        Dim p As Process = Process.Start(New ProcessStartInfo("ffprobe", "-v error " & streams & " -show_entries " & entries & " -of csv=p=0 """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim s As String = p.StandardOutput.ReadToEnd().Trim()
        p.WaitForExit()
        Return s
    End Function

    ''' <summary>
    ''' The job of PrepareProject: the overlay then the resize to 160x120, the modem audiences and
    ''' the profile's references to them, the title.
    ''' </summary>
    Private Sub AssertJob(ByVal w As MainWindow, ByVal folder As String)
        Const prefilter As String = "/j:job/j:inputs/j:input/j:prefilters/j:prefilter"
        ' Order matters: the overlay must be the first prefilter and the resize the second, which
        ' is why later paths use [1] and [2] (XPath positions start at 1).
        Assert.Equal(New String() {"sl-prefilter-incrustation", "rn-prefilter-videoresize"}, Job(w, prefilter & "/j:pluginName"))
        Assert.Equal(New String() {"160"}, Job(w, prefilter & "[2]/j:videoResizeWidth"))
        Assert.Equal(New String() {"120"}, Job(w, prefilter & "[2]/j:videoResizeHeight"))
        Assert.Equal(New String() {Path.Combine(folder, "logo.png")}, Job(w, prefilter & "[1]/j:incrustationFilename"))
        Assert.Equal(New String() {"0.5"}, Job(w, prefilter & "[1]/j:incrustationStartTime"))
        Assert.Equal(New String() {"1.5"}, Job(w, prefilter & "[1]/j:incrustationEndTime"))
        Assert.Equal(New String() {"8"}, Job(w, prefilter & "[1]/j:incrustationImagePositionX"))
        Dim modem() As String = {"28k Dial-up", "56k Dial-up", "64k Single ISDN"}
        Assert.Equal(modem, Job(w, "/j:job/j:audiences/j:audience/j:name"))
        ' Each output's media profile must refer to the same three audiences, in the order they
        ' are declared.
        Assert.Equal(modem, Job(w, "/j:job/j:parOutputs/j:output/j:mediaProfile/j:audienceRefs/j:audienceRef"))
        Assert.Equal(New String() {"Talk"}, Job(w, "/j:job/j:clipInfo/j:entry[j:name='Title']/j:value"))
    End Sub

    <Fact>
    Public Sub PublishingEncodesTheVideoWithItsSizeEventsAndOverlay()
        Dim folder As String = Program.NewFolder("encoding")
        Program.OnUi(Sub()
                         Dim w As MainWindow = PrepareProject(folder)
                         Dim highest As Integer = Publish(w)
                         ' No message may have been recorded during setup and publish.
                         Assert.Empty(Program.Messages)
                         ' A publish that ran through moved the bar to at least 99%; a lower
                         ' highest means it stopped early.
                         Assert.True(highest >= 99, "the progress bar reached " & highest & "%")
                         AssertJob(w, folder)
                         Assert.Equal(New String() {"False"}, Job(w, "/j:job/j:enableTwoPass"))
                         w.Close()
                     End Sub)
        Dim rm As String = Path.Combine(folder, "show", "video", "show.rm")
        Assert.Equal("160,120", Probe(rm, "stream=width,height"))
        Assert.Equal("Talk", Probe(rm, "format_tags=title"))
        ' Assert.Contains on the array of lines needs one whole line equal to this tab-separated
        ' text.
        Assert.Contains("1" & vbTab & "1" & vbTab & "&&_top&&javascript:MM_showHideLayers('Link','','show')", IO.File.ReadAllLines(rm & ".events.txt"))
    End Sub

    <Fact>
    Public Sub TwoPassChosenOnStep4GoesIntoTheJobAndTheEncodeRunsToItsEnd()
        Dim folder As String = Program.NewFolder("encoding-twopass")
        Program.OnUi(Sub()
                         Dim w As MainWindow = PrepareProject(folder)
                         ' Checked after the project is prepared and before Publish, so the job
                         ' must carry True.
                         w.TwoPassCheckBox.Checked = True
                         Publish(w)
                         Assert.Empty(Program.Messages)
                         Assert.Equal(New String() {"True"}, Job(w, "/j:job/j:enableTwoPass"))
                         w.Close()
                     End Sub)
        Dim duration As Double = Double.Parse(Probe(Path.Combine(folder, "show", "video", "show.rm"), "format=duration"), Globalization.CultureInfo.InvariantCulture)
        ' The 3 s source must come out 2.9 to 3.2 s long, showing the two-pass encode was not cut
        ' short.
        Assert.InRange(duration, 2.9, 3.2)
    End Sub

    <Fact>
    Public Sub TheTwoPassBoxShowsTheProjectsValueAfterNewAndOpenAndThePublishUsesIt()
        Dim folder As String = Program.NewFolder("encoding-twopass-box")
        Dim file As String = Path.Combine(folder, "show.wtp")
        Program.OnUi(Sub()
                         Dim w As MainWindow = PrepareProject(folder)
                         ' Saved before the box is checked, so the file holds two-pass off.
                         ApplicationProxy.GetInstance().SaveProjectAs(file)
                         w.TwoPassCheckBox.Checked = True
                         ' New must reset the box to the new project's value, off, rather than
                         ' keep the checked state.
                         Program.Click(w.NewProject_Button)
                         Assert.False(w.TwoPassCheckBox.Checked)

                         ' Open's file dialog on the project, saved without two-pass.
                         w.TwoPassCheckBox.Checked = True
                         Program.ChooseFile(w.OpenFileDialog1, file)
                         Assert.False(w.TwoPassCheckBox.Checked)
                         Publish(w)
                         Assert.Equal(New String() {"False"}, Job(w, "/j:job/j:enableTwoPass"))
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AProjectSavedAndOpenedAgainPublishesTheSameJob()
        Dim folder As String = Program.NewFolder("encoding-reopen")
        Dim file As String = Path.Combine(folder, "show.wtp")
        Program.OnUi(Sub()
                         Dim w As MainWindow = PrepareProject(folder)
                         ' Saved after a publish, the job holds the overlay besides the resize.
                         Publish(w)
                         ApplicationProxy.GetInstance().SaveProjectAs(file)
                         w.Close()
                         ' The window is reopened on the saved file, so the second job is built
                         ' from what was saved.
                         w = Program.StartWindow(file)
                         ' Step 4's name box is not filled from the opened project.
                         w.PublishDestinationFolderTextBox.Text = "again"
                         Publish(w)
                         Assert.Empty(Program.Messages)
                         ' Same folder as before, since the overlay keeps the absolute path of the
                         ' first window's logo.png.
                         AssertJob(w, folder)
                         w.Close()
                     End Sub)
        Assert.Equal("160,120", Probe(Path.Combine(folder, "again", "video", "again.rm"), "stream=width,height"))
    End Sub

    <Fact>
    Public Sub CancelOnTheProgressBarEndsTheEncodeAndGivesTheWindowBack()
        Dim folder As String = Program.NewFolder("encoding-cancel")
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         ' A 60 s source keeps the encode running long enough for the cancel to
                         ' land midway.
                         Program.ChooseVideo(w, Program.MakeMedia("encoding-long.avi", 60))
                         ApplicationProxy.GetInstance().LocalFolderName = folder
                         w.PublishDestinationFolderTextBox.Text = "show"
                         ' Cancel is pressed once the encoding has reported progress.
                         Dim cancel As AxHelixProducerLib._IProducerCtrlEvents_OnProgressEventHandler = Nothing
                         cancel = Sub(s, e)
                                      ' The handler removes itself first, so only the first
                                      ' progress event clicks Cancel.
                                      RemoveHandler w.AxHelixProducer1.OnProgress, cancel
                                      ' BeginInvoke queues the click on the window's thread
                                      ' instead of clicking from inside the producer's event.
                                      w.BeginInvoke(New Action(Sub() Program.MouseClick(w.mProgressBar.PersonalizedButton1)))
                                  End Sub
                         AddHandler w.AxHelixProducer1.OnProgress, cancel
                         Publish(w)
                         Assert.Empty(Program.Messages)
                         ' After the cancel the producer must be stopped, the progress bar hidden
                         ' and step 1 usable again.
                         Assert.False(w.AxHelixProducer1.IsRunning)
                         Assert.False(w.mProgressBar.Visible)
                         Assert.True(w.Step1Button.Enabled)
                         w.Close()
                     End Sub)
        Dim rm As String = Path.Combine(folder, "show", "video", "show.rm")
        Dim size As Long = New FileInfo(rm).Length
        ' If the file size is the same a second later, nothing is still writing to it.
        Threading.Thread.Sleep(1000)
        Assert.Equal(size, New FileInfo(rm).Length)
    End Sub

    <Fact>
    Public Sub ASoundOnlyProjectIsEncodedToSound()
        Dim folder As String = Program.NewFolder("encoding-sound")
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, Program.MakeMedia("encoding.wav", 3, False))
                         ApplicationProxy.GetInstance().LocalFolderName = folder
                         w.PublishDestinationFolderTextBox.Text = "show"
                         Publish(w)
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
        ' An empty streams argument lists every stream, so the output equals audio only when the
        ' file has a single stream and it is sound.
        Assert.Equal("audio", Probe(Path.Combine(folder, "show", "video", "show.rm"), "stream=codec_type", ""))
    End Sub

    ''' <summary>Writes part of a job inside a root that declares the xsi prefix, as the job file does, and reads it back.</summary>
    Private Function Written(ByVal write As Action(Of XmlWriter)) As XmlDocument
        Dim text As New StringWriter
        Dim w As New XmlTextWriter(text)
        w.WriteStartElement("job")
        w.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        write(w)
        w.WriteEndElement()
        w.Close()
        Dim doc As New XmlDocument
        ' The elements are written without a namespace, so the paths below need no prefix, unlike
        ' those in Job.
        doc.LoadXml(text.ToString())
        Return doc
    End Function

    <Fact>
    Public Sub APrefilterOrVideoStreamSettingSetAgainTakesTheNewValue()
        Dim example As New raltadex.Job.ExamplePrefilter
        example.SetProperty(raltadex.Job.ExamplePrefilter.BoolPropertyType.Enabled, True)
        example.SetProperty(raltadex.Job.ExamplePrefilter.BoolPropertyType.Enabled, False)
        ' Set True then False: only the last value must be written.
        Assert.Equal("False", Written(AddressOf example.ToXML).SelectSingleNode("/job/prefilter/enabled").InnerText)

        Dim stream As New raltadex.Job.VideoStream
        stream.SetIntProperty(raltadex.Job.VideoStream.IntPropertyType.Quality, 30)
        ' Int and string settings set twice must likewise write only their last value.
        stream.SetIntProperty(raltadex.Job.VideoStream.IntPropertyType.Quality, 70)
        stream.SetStringProperty(raltadex.Job.VideoStream.StringPropertyType.EncodingType, "cbr")
        stream.SetStringProperty(raltadex.Job.VideoStream.StringPropertyType.EncodingType, "vbrQuality")
        Dim doc As XmlDocument = Written(AddressOf stream.ToXML)
        Assert.Equal("70", doc.SelectSingleNode("/job/quality").InnerText)
        Assert.Equal("vbrQuality", doc.SelectSingleNode("/job/encodingType").InnerText)
    End Sub

    <Fact>
    Public Sub AContentRatingThatIsNoNumberIsLeftOutOfTheJobAndTheRestStaysInPlace()
        Dim job As New raltadex.Job.EncodingJob
        job.Input = New raltadex.Job.AvFileInput("talk.avi")
        job.Output = New raltadex.Job.AvFileOutput
        job.Profile = New raltadex.Job.MediaProfile
        ' PG is no number, so the rating must be left out while Title stays.
        job.SetClipInfo(raltadex.Job.EncodingJob.ClipInfoType.ContentRating, "PG")
        job.SetClipInfo(raltadex.Job.EncodingJob.ClipInfoType.Title, "Talk")
        Dim text As New StringWriter
        Dim w As New XmlTextWriter(text)
        job.ToXML(w)
        w.Close()
        Dim doc As New XmlDocument
        doc.LoadXml(text.ToString())
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("j", doc.DocumentElement.NamespaceURI)
        ' Only the Title entry remains; the names array must hold exactly one item.
        Assert.Equal(New String() {"Title"}, doc.SelectNodes("/j:job/j:clipInfo/j:entry/j:name", ns).Cast(Of XmlNode)().Select(Function(n) n.InnerText).ToArray())
        Assert.Equal("Talk", doc.SelectSingleNode("/j:job/j:clipInfo/j:entry/j:value", ns).InnerText)
        ' The rest of the job, the input file name and the audiences element, must still be
        ' written.
        Assert.Equal("talk.avi", doc.SelectSingleNode("/j:job/j:inputs/j:input/j:filename", ns).InnerText)
        Assert.NotNull(doc.SelectSingleNode("/j:job/j:audiences", ns))
    End Sub

End Class
