Imports System.Reflection
Imports raltadex.Application
Imports raltadex.Events
Imports raltadex.FileDialog

''' <summary>
''' Tests of publishing. Each Fact builds a project through the main window and its dialogs, runs a
''' publish, a preview or a single FTP operation, and then checks the written files, the FTP
''' server's contents and the messages collected in Program.Messages. Most of them run their UI work
''' through Program.OnUi. The online tests expect an FTP server on the loopback address at port 2121
''' that accepts anonymous logins and writes under pub.
''' </summary>
Public Class PublishTests

    ''' <summary>
    ''' A project as the steps make it: a layout (step 1: the WebTV site, or the RealOne slide
    ''' show), a video of the given length, and on the layout's content layers a URL, an image, an
    ''' HTML text and a JavaScript event (1.2 s apart, so none is grouped), built as their dialogs
    ''' build them.
    ''' </summary>
    Private Function StartProject(Optional ByVal realOne As Boolean = False, Optional ByVal seconds As Integer = 5) As MainWindow
        ' Program.StartWindow gives a fresh main window. The radio button is checked before it is
        ' clicked, so the click's handler already finds the chosen layout selected.
        Dim w As MainWindow = Program.StartWindow()
        Dim layout As RadioButton = If(realOne, w.Slideshow_LayoutRadioButton1, w.Webtvsite_LayoutRadioButton2)
        layout.Checked = True
        Program.Click(layout)
        ' The video file's name carries its length, so projects of different lengths use different
        ' files: "publish5.avi" for the default 5 seconds, "publish300.avi" for the long tests.
        Program.ChooseVideo(w, Program.MakeMedia("publish" & seconds & ".avi", seconds))

        Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
        ' A new folder holds the content files: a 40x30 PNG and a small page whose span holds
        ' "Hello", which the tests later look for in the published contents/words.html.
        Dim dir As String = Program.NewFolder("publish-contents")
        Dim image As String = Path.Combine(dir, "picture.png")
        Using b As New Bitmap(40, 30)
            b.Save(image, Imaging.ImageFormat.Png)
        End Using
        Dim html As String = Path.Combine(dir, "words.html")
        IO.File.WriteAllText(html, "<html><body><span id=""s1"">Hello</span></body></html>")
        ' The content layers are the layout's current layers in their own order, minus the one
        ' named "Audio/Video". The URL and the text go on the first of them, the image on the
        ' last.
        Dim layers As New Generic.List(Of Layout.Layer)
        For Each l As Layout.Layer In app.DefaultLayout.current
            If l.Name <> "Audio/Video" Then layers.Add(l)
        Next

        ' Each event comes from its dialog's getCorrespondingEventInstance and is cast to its
        ' concrete type, so it starts with whatever the dialog gives a new event.
        Dim url As URLEvent = CType(New URLDialog().getCorrespondingEventInstance(), URLEvent)
        url.File.URL = "http://127.0.0.1/page.html"
        ' The begins are 0.5, 1.7, 2.9 and 4.1 s. The last event, at 4.1 s, is still inside the
        ' default 5-second clip.
        AddEvent(url, "link", 0.5, layers(0))
        Dim img As ImageEvent = CType(New ImageDialog().getCorrespondingEventInstance(), ImageEvent)
        img.File = New fileutil.LocalFile
        img.File.Path = image
        AddEvent(img, "picture", 1.7, layers(layers.Count - 1))
        Dim text As TextEvent = CType(New TextDialog().getCorrespondingEventInstance(), TextEvent)
        text.HTMLData = New HTMLData(html)
        AddEvent(text, "words", 2.9, layers(0))
        Dim js As JavascriptEvent = CType(New JavascriptDialog().getCorrespondingEventInstance(), JavascriptEvent)
        js.JSCall = "MM_showHideLayers('picture','','hide')"
        ' The JavaScript event gets no layer. AddEvent uses the layer only for URL events, so
        ' Nothing is never touched here.
        AddEvent(js, "script", 4.1, Nothing)
        Return w
    End Function

    ''' <summary>
    ''' Names the event, sets its start in seconds and hands it to the ApplicationProxy singleton.
    ''' Only a URL event is tied to the layer, and the layer is then labelled with the event's name,
    ''' so a URL event needs a layer that is not Nothing. Other events keep whatever layer they had,
    ''' and callers may set one afterwards, as the image-fitting test does.
    ''' </summary>
    Private Sub AddEvent(ByVal e As BaseEvent, ByVal name As String, ByVal begin As Double, ByVal layer As Layout.Layer)
        e.Name = name
        If TypeOf e Is URLEvent Then
            CType(e, URLEvent).Layer = layer
            layer.Text = name
        End If
        e.Begin = begin
        ApplicationProxy.GetInstance().AddEvent(e)
    End Sub

    ''' <summary>
    ''' Step 4 as the user fills it: target, presentation name and clip title, each box left (so
    ''' validated) after typing.
    ''' </summary>
    Private Sub FillStep4(ByVal w As MainWindow, ByVal online As Boolean, ByVal name As String)
        ' Online publishing is PublishRadioButton2 and local publishing is PublishRadioButton1.
        ' The choice is made before the boxes are validated.
        If online Then w.PublishRadioButton2.Checked = True Else w.PublishRadioButton1.Checked = True
        ' The destination box holds the presentation name. Locally the site goes into a folder of
        ' that name under LocalFolderName; online it goes to pub/<name>. The tests below check
        ' both.
        w.PublishDestinationFolderTextBox.Text = name
        w.PublishTextBox1.Text = "Title " & name
        For Each box As TextBox In New TextBox() {w.PublishDestinationFolderTextBox, w.PublishTextBox1}
            ' Control.OnValidated is protected, so it is reached by reflection and invoked on each
            ' box in turn, name box first. This raises Validated as leaving the box would, without
            ' moving focus.
            GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {EventArgs.Empty})
        Next
    End Sub

    ''' <summary>
    ''' The Destination dialog's OK with its boxes filled: the web server is the local vsftpd's pub
    ''' folder; with a broadcast folder, the video goes there (a click checks the box).
    ''' </summary>
    Private Sub SetDestination(ByVal w As MainWindow, ByVal login As String, ByVal password As String, Optional ByVal port As Integer = 2121, Optional ByVal broadcastFolder As String = "")
        ' mDestinationDialog is a private field of MainWindow. Filling that very instance means
        ' the values reach the publish step once its OK handler runs.
        Dim d As DestinationDialog = CType(GetType(MainWindow).GetField("mDestinationDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w), DestinationDialog)
        d.DestinationWebTextBox1.Text = "ftp://127.0.0.1/"
        ' The port defaults to 2121. The port test passes 2122 to get a connection failure instead
        ' of a login failure.
        d.DestinationWebTextBox2.Text = CStr(port)
        d.DestinationWebTextBox3.Text = login
        d.DestinationWebTextBox4.Text = password
        d.DestinationWebTextBox5.Text = "/pub"
        ' The HTTP base is the address under which the online .ram file points at the uploaded
        ' video, as the online test checks.
        d.DestinationWebTextBox6.Text = "http://127.0.0.1/pub/"
        ' An empty broadcastFolder, the default, leaves the broadcast section as it is. Otherwise
        ' the checkbox is clicked, not just set, so its handler runs, and the broadcast boxes get
        ' the same FTP server with an anonymous login, the given folder and an RTSP base.
        If broadcastFolder <> "" Then
            Program.Click(d.DestinationCheckBox1)
            d.DestinationBroadcastTextBox1.Text = "127.0.0.1"
            d.DestinationBroadcastTextBox2.Text = "2121"
            d.DestinationBroadcastTextBox3.Text = "anonymous"
            d.DestinationBroadcastTextBox4.Text = "me@example.com"
            d.DestinationBroadcastTextBox5.Text = broadcastFolder
            d.DestinationBroadcastTextBox6.Text = "rtsp://127.0.0.1/live"
        End If
        ' DestinationButton2_Click is the dialog's private OK handler. It is invoked by reflection
        ' with the button as sender, only after every box has been filled.
        GetType(DestinationDialog).GetMethod("DestinationButton2_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, New Object() {d.DestinationButton2, EventArgs.Empty})
    End Sub

    ''' <summary>A file on the test FTP server, read by FTP.</summary>
    Private Function Download(ByVal remote As String) As Byte()
        ' A WebClient given an ftp address logs in anonymously. A file the server lacks raises a
        ' WebException, which the cancel test relies on.
        Using c As New Net.WebClient
            Return c.DownloadData("ftp://127.0.0.1:2121/" & remote)
        End Using
    End Function

    Private Function Read(ByVal file As String) As String
        Return IO.File.ReadAllText(file)
    End Function

    ''' <summary>The length of a media file in seconds, by ffprobe.</summary>
    Private Function Duration(ByVal file As String) As Double
        ' ffprobe is started directly, without the shell, with its output redirected. The
        ' arguments ask for the format's duration alone, printed as a bare number, and the path is
        ' quoted so that spaces pass.
        Dim p As Process = Process.Start(New ProcessStartInfo("ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The output is read to the end before WaitForExit, so the process cannot block on a full
        ' output pipe.
        Dim s As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        ' The invariant culture parses the period as the decimal separator whatever the machine's
        ' culture. Empty output makes Double.Parse throw, which fails the test.
        Return Double.Parse(s.Trim(), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A name not yet used on the FTP server (it keeps what earlier runs sent).</summary>
    Private Function NewName(ByVal prefix As String) As String
        ' Takes the first 8 hex digits of a GUID in "N" form, so NewName("web") gives names such
        ' as "web3f2a9c01".
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>
    ''' A one-session FTP server on a free port that answers one download (TYPE, PASV, RETR): it
    ''' sends the parts 0.5 s apart, ends the data connection and replies 226. Returns its port.
    ''' </summary>
    Private Function ServeSlowly(ByVal ParamArray parts() As String) As Integer
        ' Both listeners bind port 0 on loopback, so the system picks two free ports. The control
        ' listener takes the commands and the data listener the passive transfer.
        Dim control As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0), data As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        control.Start()
        data.Start()
        ' The data port goes into the 227 reply as two bytes, port \ 256 and port Mod 256. For
        ' example, port 50001 gives "195,81", since 195 * 256 + 81 = 50001.
        Dim port As Integer = CType(data.LocalEndpoint, Net.IPEndPoint).Port
        ' The session runs on a task, so the caller gets the control port at once and can connect
        ' while the task waits in AcceptTcpClient.
        Threading.Tasks.Task.Run(Sub()
                                     Using c As Net.Sockets.TcpClient = control.AcceptTcpClient()
                                         Dim r As New StreamReader(c.GetStream()), w As New StreamWriter(c.GetStream()) With {.AutoFlush = True}
                                         ' The 220 greeting is sent unasked. Each later reply
                                         ' first reads and discards one command line, so the
                                         ' client's next three commands get 200, 227 and 150 in
                                         ' that order. The commands' text is never checked.
                                         For Each reply As String In New String() {"220 Ready", "200 Binary", "227 Passive (127,0,0,1," & port \ 256 & "," & port Mod 256 & ")", "150 Sending"}
                                             If reply <> "220 Ready" Then r.ReadLine()
                                             w.Write(reply & vbCrLf)
                                         Next
                                         ' The data connection is accepted only after 150 has been
                                         ' sent. Each part is written and then followed by a 0.5 s
                                         ' pause, so the client receives the data in pieces. Using
                                         ' part.Length as the byte count holds because ASCII gives
                                         ' one byte per character.
                                         Using d As Net.Sockets.TcpClient = data.AcceptTcpClient()
                                             For Each part As String In parts
                                                 d.GetStream().Write(Text.Encoding.ASCII.GetBytes(part), 0, part.Length)
                                                 Threading.Thread.Sleep(500)
                                             Next
                                         End Using
                                         ' The data connection is closed before 226 is sent, so
                                         ' the end of the data shows as that close.
                                         w.Write("226 Done" & vbCrLf)
                                     End Using
                                     ' Both listeners stop after the one session, so each call
                                     ' serves exactly one download.
                                     control.Stop()
                                     data.Stop()
                                 End Sub)
        ' Returns the control port, the one the FTP constructor connects to. The data port travels
        ' only inside the 227 reply.
        Return CType(control.LocalEndpoint, Net.IPEndPoint).Port
    End Function

    <Fact>
    Public Sub ADownloadReadsAllTheDataTheServerSends()
        ' Without a size, and with a size larger than what the server sends.
        For Each size As Long In New Long() {0, 100}
            Dim ftp As New raltadex.FTPConnection.FTP("127.0.0.1", ServeSlowly("first ", "second"))
            ' The download runs on a task, so a hang shows up as Wait returning False after 10 s
            ' instead of blocking the test run.
            Dim got As Threading.Tasks.Task(Of Byte()) = Threading.Tasks.Task.Run(Function() ftp.FtpGetFile("talk.rm", "", size).ToArray())
            Assert.True(got.Wait(10000), "the download with size " & size & " did not end")
            Assert.Equal("first second", Text.Encoding.ASCII.GetString(got.Result))
        Next
    End Sub

    <Fact>
    Public Sub ARefusedDownloadOrUploadFailsWithoutWaiting()
        Dim file As String = Path.Combine(Program.NewFolder("refused"), "notes.txt")
        IO.File.WriteAllText(file, "notes")
        ' A file the server does not have; a folder (the server's root) it does not let us write to.
        For Each transfer As Func(Of raltadex.FTPConnection.FTP, MemoryStream) In New Func(Of raltadex.FTPConnection.FTP, MemoryStream)() {
                Function(f) f.FtpGetFile("pub/none.rm", "", 0), Function(f) f.FtpPutFile(file, "notes.txt", 5)}
            ' Each transfer gets a new session. The login happens on the UI thread through
            ' Program.OnUi, while the transfer itself runs on a task.
            Dim ftp As New raltadex.FTPConnection.FTP("127.0.0.1", 2121)
            Program.OnUi(Sub() ftp.IdVerify("anonymous", "me@example.com"))
            ' Wait wraps the transfer's exception in an AggregateException. If the transfer were
            ' still running after 10 s, Wait would return False without throwing and Assert.Throws
            ' would fail, so the refusal must come quickly.
            Dim e As AggregateException = Assert.Throws(Of AggregateException)(Function() Threading.Tasks.Task.Run(Function() transfer(ftp)).Wait(10000))
            Assert.IsType(Of raltadex.Exceptions.FTPError)(e.InnerException)
        Next
    End Sub

    <Fact>
    Public Sub AFolderIsRemovedByNameAndASessionClosesOnce()
        ' A fresh name on each run, since the server keeps what earlier runs made.
        Dim name As String = NewName("gone")
        Program.OnUi(Sub()
                         Dim ftp As New raltadex.FTPConnection.FTP("127.0.0.1", 2121)
                         ftp.IdVerify("anonymous", "me@example.com")
                         ftp.MoveTo("pub")
                         ' FolderOp(name, True) is called on the new name under pub. RemoveFolder
                         ' then removes it by name, and FolderExists must no longer find it.
                         ftp.FolderOp(name, True)
                         ftp.RemoveFolder(name)
                         Assert.False(ftp.FolderExists(name))
                         ftp.Close()
                         Assert.False(ftp.Connected)
                         ' A second Close on a session that is already closed must not throw.
                         ftp.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheSessionIsClosedWhenTheLoginFailsOrTheFolderExists()
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         ' mFTP is a non-public instance property of FtpTransfer. It is read by
                         ' reflection after each call to check whether the session is still
                         ' connected.
                         Dim session As PropertyInfo = GetType(raltadex.Strategies.FtpTransfer).GetProperty("mFTP", BindingFlags.NonPublic Or BindingFlags.Instance)
                         ' A real login name with a wrong password. CheckWebParameters must throw
                         ' FTPError and leave its session disconnected.
                         app.SetWebServerSettings("127.0.0.1", 2121, "raltadex", "wrong", "", "")
                         Dim check As New raltadex.Strategies.FtpTransfer
                         Assert.Throws(Of raltadex.Exceptions.FTPError)(Sub() check.CheckWebParameters())
                         Assert.False(CType(session.GetValue(check), raltadex.FTPConnection.FTP).Connected)

                         ' The server's root holds the folder pub.
                         app.ProjectName = "pub"
                         app.SetWebServerSettings("127.0.0.1", 2121, "anonymous", "me@example.com", "", "")
                         Dim transfer As New raltadex.Strategies.FtpTransfer
                         transfer.Transfer(Program.NewFolder("unsent"))
                         Assert.False(CType(session.GetValue(transfer), raltadex.FTPConnection.FTP).Connected)
                         ' Expected messages are the configured texts read through
                         ' AppSettingsReader, so the test follows whatever wording the config file
                         ' holds.
                         Assert.Equal(New String() {CStr(New Configuration.AppSettingsReader().GetValue("FTPDirExists.Text", GetType(String)))}, Program.Messages.ToArray())
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheDestinationDialogRefusesAPortThatIsNotANumber()
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Dim d As DestinationDialog = CType(GetType(MainWindow).GetField("mDestinationDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w), DestinationDialog)
                         ' An empty port box followed by OK gives the first "field missing"
                         ' message.
                         d.DestinationWebTextBox2.Text = ""
                         GetType(DestinationDialog).GetMethod("DestinationButton2_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, New Object() {d.DestinationButton2, EventArgs.Empty})
                         ' "2l21" holds the letter l, not a digit. Clicking the broadcast checkbox
                         ' with it must give the second message and leave both the box and
                         ' BroadcastEnabled off.
                         d.DestinationWebTextBox2.Text = "2l21"
                         Program.Click(d.DestinationCheckBox1)

                         Assert.False(d.DestinationCheckBox1.Checked)
                         Assert.False(ApplicationProxy.GetInstance().BroadcastEnabled)
                         Dim missing As String = CStr(New Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(String)))
                         Assert.Equal(New String() {missing, missing}, Program.Messages.ToArray())
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheRamFileTakesTheVideosNameWithItsExtensionReplaced()
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         ' In a folder whose name holds the extension; with the extension in capitals.
                         For Each video As String In New String() {Path.Combine(Program.NewFolder("clips.rm"), "talk.rm"), Path.Combine(Program.NewFolder("clips"), "talk.RM")}
                             IO.File.WriteAllText(video, "video")
                             Call New raltadex.Strategies.RamFileCompositor(video, True).Compose()
                             Assert.Equal("video", Read(video))
                             Assert.Equal("file://" & Path.GetFileName(video), Read(Path.ChangeExtension(video, ".ram")))
                         Next
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TwoOverlaysOfTheSameLevelAreBothEncoded()
        Dim folder As String = Program.NewFolder("publish-overlays")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartProject()
                         Dim image As New fileutil.LocalFile
                         image.Path = Path.Combine(folder, "logo.png")
                         Using b As New Bitmap(20, 20)
                             b.Save(image.Path, Imaging.ImageFormat.Png)
                         End Using
                         ' Two overlays share the same image. The second copies the first's
                         ' PriorityLevel, so both sit on the same level.
                         Dim first As New IncrustationEvent("first", 0.5, image, 1), second As New IncrustationEvent("second", 2, image, 1)
                         second.PriorityLevel = first.PriorityLevel
                         ApplicationProxy.GetInstance().AddEvent(first)
                         ApplicationProxy.GetInstance().AddEvent(second)
                         ApplicationProxy.GetInstance().LocalFolderName = folder
                         FillStep4(w, False, "show")
                         Program.Click(w.Publish_PersonalizedButton)

                         Assert.Empty(Program.Messages)
                         ' The producer's JobXMLString must hold the incrustation prefilter twice,
                         ' once for each overlay.
                         Assert.Equal(2, Text.RegularExpressions.Regex.Matches(w.AxHelixProducer1.JobXMLString, "sl-prefilter-incrustation").Count)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub PublishLocallyWritesTheSite()
        Dim folder As String = Program.NewFolder("publish-local")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartProject()
                         ' The folder as the Settings button's folder dialog stores it.
                         ApplicationProxy.GetInstance().LocalFolderName = folder
                         FillStep4(w, False, "show")
                         Program.Click(w.Publish_PersonalizedButton)

                         ' A local site goes into LocalFolderName\<presentation name>.
                         Dim site As String = Path.Combine(folder, "show")
                         Dim index As String = Read(Path.Combine(site, "index.html"))
                         Assert.Contains("<title>Title show</title>", index)
                         ' The ids are the event names from StartProject plus video_layer. The
                         ' script event is not looked for as an element.
                         For Each id As String In New String() {"link", "picture", "words", "video_layer"}
                             Assert.Contains("id=""" & id & """", index)
                         Next
                         Assert.Contains("src=""http://127.0.0.1/page.html""", index)
                         Assert.Contains("src=""contents/picture.png""", index)
                         ' The text's src is matched with a backslash and the image's with a
                         ' slash, exactly as the page writes them.
                         Assert.Contains("src=""contents\words.html""", index)
                         Assert.Contains("src=""video/show.ram""", index)
                         Assert.Contains("function MM_showHideLayers", Read(Path.Combine(site, "js", "mm_include.js")))
                         Assert.True(IO.File.Exists(Path.Combine(site, "contents", "picture.png")))
                         Assert.Contains("Hello", Read(Path.Combine(site, "contents", "words.html")))
                         ' The 5-second clip must come out of encoding longer than 4 s.
                         Assert.True(Duration(Path.Combine(site, "video", "show.rm")) > 4)
                         Assert.Equal("file://show.rm", Read(Path.Combine(site, "video", "show.ram")))
                         ' Once publishing ends, the progress bar is hidden and step 2 is enabled
                         ' again.
                         Assert.False(w.mProgressBar.Visible)
                         Assert.True(w.Step2Button.Enabled)
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub EnterOnStep4PublishesARealOneLayoutIntoTheDefaultFolder()
        Dim name As String = NewName("realone")
        ' With no LocalFolderName set, the site goes to the Personal folder's
        ' WebTvProducer\<name>. The Finally block deletes it, whatever the outcome.
        Dim site As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "WebTvProducer", name)
        Try
            Program.OnUi(Sub()
                             Dim w As MainWindow = StartProject(realOne:=True)
                             Program.Click(w.Step4Button)
                             FillStep4(w, False, name)
                             ' Form.OnKeyDown is protected, so it is invoked by reflection on the
                             ' window with Enter while step 4 is shown. This must publish as the
                             ' button does.
                             GetType(Form).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w, New Object() {New KeyEventArgs(Keys.Enter)})

                             ' The RealOne page plays the video through PlayRelVideo with its
                             ' relative file name, and launch.html refers to index.html.
                             Assert.Contains("PlayRelVideo('" & name & ".rm')", Read(Path.Combine(site, "index.html")))
                             Assert.Contains("index.html", Read(Path.Combine(site, "launch.html")))
                             Assert.True(IO.File.Exists(Path.Combine(site, "video", name & ".rm")))
                             Assert.Empty(Program.Messages)
                             w.Close()
                         End Sub)
        Finally
            If Directory.Exists(site) Then Directory.Delete(site, True)
        End Try
    End Sub

    <Fact>
    Public Sub PublishOnlineUploadsTheSiteAndRefusesTheSameNameAgain()
        Dim name As String = NewName("web")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartProject()
                         FillStep4(w, True, name)
                         SetDestination(w, "anonymous", "me@example.com")
                         Program.Click(w.Publish_PersonalizedButton)

                         ' The remote site mirrors the local layout under pub/<name>/, using "/"
                         ' separators.
                         Dim remote As String = "pub/" & name & "/"
                         Assert.Contains("<title>Title " & name & "</title>", Text.Encoding.UTF8.GetString(Download(remote & "index.html")))
                         Assert.Contains("function MM_showHideLayers", Text.Encoding.UTF8.GetString(Download(remote & "js/mm_include.js")))
                         Assert.NotEmpty(Download(remote & "contents/picture.png"))
                         Assert.Contains("Hello", Text.Encoding.UTF8.GetString(Download(remote & "contents/words.html")))
                         Assert.Equal("http://127.0.0.1/pub/" & name & "/video/" & name & ".rm", Text.Encoding.ASCII.GetString(Download(remote & "video/" & name & ".ram")))
                         ' More than 10000 bytes shows that an encoded video was uploaded and not
                         ' just an empty file.
                         Assert.True(Download(remote & "video/" & name & ".rm").Length > 10000)
                         ' GetPublishDirectory is where the online build is made locally. It must
                         ' be gone after the upload.
                         Assert.False(Directory.Exists(ApplicationProxy.GetInstance().GetPublishDirectory()))

                         ' A preview encodes up to the last event: one near the end makes it long.
                         AddEvent(New JavascriptDialog().getCorrespondingEventInstance(), "late", 290, Nothing)
                         ' A preview from step 3, cancelled while it encodes, must leave no
                         ' message.
                         Program.Click(w.Step3Button)
                         PublishAndCancel(w, w.PreviewEvent_Button)
                         Assert.Empty(Program.Messages)

                         ' Publishing again under the same name meets the existing remote folder,
                         ' and FTPDirExists must be the only message.
                         Program.Click(w.Publish_PersonalizedButton)
                         Assert.Equal(New String() {CStr(New Configuration.AppSettingsReader().GetValue("FTPDirExists.Text", GetType(String)))}, Program.Messages.ToArray())
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub PublishOnlineSendsTheVideoToTheBroadcastServer()
        Dim name As String = NewName("live")
        ' Creates pub/live before publishing. The WebException raised when it already exists is
        ' caught and ignored.
        Dim mkd As Net.FtpWebRequest = CType(Net.WebRequest.Create("ftp://127.0.0.1:2121/pub/live"), Net.FtpWebRequest)
        mkd.Method = Net.WebRequestMethods.Ftp.MakeDirectory
        Try
            mkd.GetResponse().Close()
        Catch ex As Net.WebException
            ' made by an earlier run
        End Try
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartProject()
                         FillStep4(w, True, name)
                         SetDestination(w, "anonymous", "me@example.com", broadcastFolder:="pub/live")
                         Program.Click(w.Publish_PersonalizedButton)

                         Assert.Empty(Program.Messages)
                         ' The broadcast copy goes to <broadcast folder>/<name>/<name>.rm. The
                         ' .ram file then holds the RTSP base followed by /<name>/<name>.rm, not
                         ' the HTTP address.
                         Assert.True(Download("pub/live/" & name & "/" & name & ".rm").Length > 10000)
                         Assert.Equal("rtsp://127.0.0.1/live/" & name & "/" & name & ".rm", Text.Encoding.ASCII.GetString(Download("pub/" & name & "/video/" & name & ".ram")))
                         Assert.NotEmpty(Download("pub/" & name & "/index.html"))
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrPortIsReported()
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartProject()
                         Dim reader As New Configuration.AppSettingsReader
                         FillStep4(w, True, NewName("bad"))
                         ' The first attempt uses a wrong password and must give
                         ' FTPAuthentification. The second uses a good login on port 2122 and must
                         ' give FTPConnexion. These two messages, in this order, are all that may
                         ' appear.
                         SetDestination(w, "raltadex", "wrong")
                         Program.Click(w.Publish_PersonalizedButton)
                         SetDestination(w, "anonymous", "me@example.com", 2122)
                         Program.Click(w.Publish_PersonalizedButton)

                         Assert.Equal(New String() {CStr(reader.GetValue("FTPAuthentification.Text", GetType(String))), CStr(reader.GetValue("FTPConnexion.Text", GetType(String)))}, Program.Messages.ToArray())
                         ' After both failures, no local build folder may remain.
                         Assert.False(Directory.Exists(ApplicationProxy.GetInstance().GetPublishDirectory()))
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub PreviewBuildsIntoTheTempFolderAndStopsAtTheLastEvent()
        ' A preview is built in the temp folder's Preview subfolder. It is deleted first, so files
        ' from an earlier run cannot make the checks pass.
        Dim site As String = Path.Combine(Path.GetTempPath(), "Preview")
        If Directory.Exists(site) Then Directory.Delete(site, True)
        Program.OnUi(Sub()
                         ' A 300-second clip whose events end at 4.1 s.
                         Dim w As MainWindow = StartProject(seconds:=300)
                         Dim app As ApplicationProxy = ApplicationProxy.GetInstance()
                         Dim audience As raltadex.Job.EncodingJobProxy.AudienceType = app.TargetAudience
                         Dim name As String = app.ProjectName
                         w.FastPreview_CheckBox.Checked = True
                         Program.Click(w.PreviewEvent_Button)

                         Assert.Contains("id=""words""", Read(Path.Combine(site, "index.html")))
                         Dim video As String = Path.Combine(site, "video", name & "_preview.rm")
                         Assert.Equal("file://" & name & "_preview.rm", Read(Path.Combine(site, "video", name & "_preview.ram")))
                         ' The preview stops at the last event, so it must last at least 4.1 s and
                         ' far less than the 300-second clip.
                         Assert.InRange(Duration(video), 4.1, 200)
                         ' A preview must leave the project's name and target audience as they
                         ' were.
                         Assert.Equal(name, app.ProjectName)
                         Assert.Equal(audience, app.TargetAudience)
                         Assert.False(w.mProgressBar.Visible)
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    ''' <summary>
    ''' Presses PUBLISH (or PREVIEW) with the mouse, then the progress bar's CANCEL once the bar shows
    ''' the encoding: the pressed button starts one job only, and CANCEL ends it.
    ''' </summary>
    Private Sub PublishAndCancel(ByVal w As MainWindow, ByVal button As PersonalizedButton)
        ' seen records that the timer found the encoding running and pressed CANCEL. presses
        ' counts the Click events the button raises.
        Dim seen As Boolean = False, presses As Integer = 0
        ' A Forms timer ticks on the UI thread, so it can only fire while the work started by the
        ' click lets messages be processed. Assert.True(seen) requires that.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' CANCEL is pressed only once the bar is visible, its value is
                               ' above zero and the producer is running, so it always interrupts
                               ' an encoding that has started. The timer stops first, so there is
                               ' one press.
                               If w.mProgressBar.Visible AndAlso w.mProgressBar.ProgressBar1.Value > 0 AndAlso w.AxHelixProducer1.IsRunning Then
                                   t.Stop()
                                   seen = True
                                   Program.MouseClick(w.mProgressBar.PersonalizedButton1)
                               End If
                           End Sub
        ' Counting Click events shows that the single mouse click started exactly one job.
        Dim pressed As EventHandler = Sub() presses += 1
        AddHandler button.Click, pressed
        t.Start()
        Program.MouseClick(button)
        ' The timer is stopped and the handler removed, so no tick or count carries over into the
        ' next call.
        t.Stop()
        RemoveHandler button.Click, pressed
        Assert.True(seen)
        Assert.Equal(1, presses)
        Assert.False(w.AxHelixProducer1.IsRunning)
        Assert.False(w.mProgressBar.Visible)
        Assert.True(w.Step2Button.Enabled)
    End Sub

    <Fact>
    Public Sub CancelEndsARunningPublishOrPreview()
        Dim folder As String = Program.NewFolder("publish-cancel")
        Dim name As String = NewName("cancelled")
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartProject(seconds:=300)
                         ApplicationProxy.GetInstance().LocalFolderName = folder
                         FillStep4(w, False, "cancelled")
                         Program.Click(w.Step4Button)
                         PublishAndCancel(w, w.Publish_PersonalizedButton)
                         ' The whole clip encodes to about 16 MB.
                         Assert.InRange(New FileInfo(Path.Combine(folder, "cancelled", "video", "cancelled.rm")).Length, 1, 8000000)

                         ' Online, a cancelled build is not uploaded.
                         FillStep4(w, True, name)
                         SetDestination(w, "anonymous", "me@example.com")
                         PublishAndCancel(w, w.Publish_PersonalizedButton)
                         ' Nothing was uploaded, so the download of index.html raises a
                         ' WebException.
                         Assert.Throws(Of Net.WebException)(Function() Download("pub/" & name & "/index.html"))
                         Assert.False(Directory.Exists(ApplicationProxy.GetInstance().GetPublishDirectory()))
                         Assert.Empty(Program.Messages)
                         w.Close()
                     End Sub)
    End Sub

    ''' <summary>The width and height that a page gives the img of an event.</summary>
    Private Function ImageSize(ByVal page As String, ByVal name As String) As Size
        ' Finds the first tag whose name is content_<name>, then captures the width and height
        ' that follow within the same tag. Without a match the groups are empty and CInt throws.
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(page, "name=""content_" & name & """[^>]*width=""(\d+)"" height=""(\d+)""")
        Return New Size(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value))
    End Function

    <Fact>
    Public Sub BothPagesFitAnImageLargerThanItsLayerKeepingItsShape()
        Dim dir As String = Program.NewFolder("publish-fit")
        Dim page As String = Path.Combine(dir, "index.html")
        Directory.CreateDirectory(Path.Combine(dir, "contents"))
        ' A wide image on a tall layer, a tall one on a narrow layer, a 4:3 one on a wide layer
        ' (layers in percent of the page).
        Dim images() As Size = {New Size(400, 200), New Size(100, 400), New Size(800, 600)}
        ' Region 0 is 10 wide and 50 tall at the origin, region 1 is 5 by 50 at x = 20, and region
        ' 2 is 75 by 50 at y = 50. Against images of 2:1, 1:4 and 4:3, each image overflows its
        ' layer.
        Dim regions() As Rectangle = {New Rectangle(0, 0, 10, 50), New Rectangle(20, 0, 5, 50), New Rectangle(0, 50, 75, 50)}
        Program.OnUi(Sub()
                         For Each realOne As Boolean In New Boolean() {False, True}
                             Dim w As MainWindow = StartProject(realOne)
                             Dim content As Layout.Layer = Nothing
                             For Each l As Layout.Layer In ApplicationProxy.GetInstance().DefaultLayout.current
                                 ' content ends as the last layer that is not "Audio/Video".
                                 If l.Name <> "Audio/Video" Then content = l
                             Next
                             Dim layers As New Generic.List(Of Layout.Layer)
                             For i As Integer = 0 To 2
                                 Dim img As ImageEvent = CType(New ImageDialog().getCorrespondingEventInstance(), ImageEvent)
                                 img.File = New fileutil.LocalFile
                                 img.File.Path = Path.Combine(dir, "fit" & i & ".png")
                                 Using b As New Bitmap(images(i).Width, images(i).Height)
                                     b.Save(img.File.Path, Imaging.ImageFormat.Png)
                                 End Using
                                 AddEvent(img, "fit" & i, 0.2 + i * 0.1, content)
                                 ' Given its shape once added, as the timeline knows the layout's layers only.
                                 layers.Add(New Layout.Layer(content.Name, regions(i), 0, ""))
                                 ' Replaces the event's layer with a new one of the same name
                                 ' carrying the test region.
                                 img.Layer = layers(i)
                             Next
                             ' The compositors are given an output video path, show.rm beside the
                             ' page.
                             ApplicationProxy.GetInstance().OutputVideoFile = Path.Combine(dir, "show.rm")
                             Dim c As Strategies.Compositor
                             ' Both page kinds write to the same page path in turn, WebTV first
                             ' and then RealOne.
                             If realOne Then c = New Strategies.RealOneCompositor(page, True) Else c = New Strategies.WebBrowserCompositor(page, True)
                             c.Compose()

                             For i As Integer = 0 To 2
                                 ' For both page kinds, the expected box is the layer as
                                 ' WebBrowserCompositor.ResizeLayer sizes it. Program.AssertFitted
                                 ' compares the image, that box and the size the page gave the
                                 ' img.
                                 Dim r As Rectangle = Strategies.WebBrowserCompositor.ResizeLayer(layers(i)).Region
                                 Program.AssertFitted(images(i), r, ImageSize(Read(page), "fit" & i), If(realOne, "RealOne ", "WebTV "))
                             Next
                             w.Close()
                         Next
                     End Sub)
    End Sub

    <Fact>
    Public Sub RealOnePageClosesAnImageLeftAtItsOwnSize()
        Dim page As String = Path.Combine(Program.NewFolder("publish-unsized"), "index.html")
        Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(page), "contents"))
        Program.OnUi(Sub()
                         Dim w As MainWindow = StartProject(realOne:=True)
                         ' Images are left at their own size, so the page writes them unscaled.
                         ApplicationProxy.GetInstance().ImageEventsDoResize = False
                         ApplicationProxy.GetInstance().OutputVideoFile = Path.ChangeExtension(page, "rm")
                         Dim c As Strategies.Compositor = New Strategies.RealOneCompositor(page, True)
                         c.Compose()

                         Dim doc As New Xml.XmlDocument
                         ' XmlDocument.Load throws on a page that is not well-formed, so loading
                         ' it checks that the image's tag is closed.
                         doc.Load(page)
                         ' The text that follows the image is a layer of its own.
                         Assert.NotNull(doc.SelectSingleNode("/html/body/div[@id='words']"))
                         w.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub AFramesetInCapitalsIsFound()
        Dim file As String = Path.Combine(Program.NewFolder("html-text"), "frames.html")
        IO.File.WriteAllText(file, "<HTML><FRAMESET cols=""50%,50%""><FRAME src=""a.html""></FRAMESET></HTML>")
        ' checkFrameset must find the frameset even when the tag is written in capitals.
        Assert.True(New Strategies.TextHTMLChecker(file).checkFrameset())
    End Sub

    <Fact>
    Public Sub AnAccentedLetterIsWrittenAsItsCharacterReference()
        Dim text As New StringWriter
        Dim writer As New Xml.XmlTextWriter(text)
        writer.WriteStartElement("p")
        ' é is code point 233, so WriteTextToHtml must write it as the decimal reference &#233;.
        clsEncodeUrl.WriteTextToHtml("Café", writer)
        writer.WriteEndElement()
        writer.Close()
        Assert.Equal("<p>Caf&#233;</p>", text.ToString())
    End Sub

End Class
