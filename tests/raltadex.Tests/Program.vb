Imports System.Reflection
Imports System.Threading
Imports raltadex.Application

''' <summary>
''' Runs the program's code for the tests on one STA thread, so that every form shares one message
''' loop; starts the program afresh; closes the message boxes it shows and keeps their texts.
''' </summary>
Public Module Program
    Public ReadOnly Messages As New Generic.List(Of String)
    ''' <summary>The button the tests press in every message box (No: "save the project?" is declined).</summary>
    Public Answer As DialogResult = DialogResult.No
    Private ReadOnly mWork As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private mThread As Thread

    Public Sub OnUi(ByVal work As Action)
        If mThread Is Nothing Then
            mThread = New Thread(AddressOf UiLoop)
            mThread.IsBackground = True
            mThread.SetApartmentState(ApartmentState.STA)
            mThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        mWork.Add(Sub()
                      Try
                          work()
                      Catch ex As Exception
                          failure = ex
                      End Try
                      done.Set()
                  End Sub)
        done.WaitOne()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    Private Sub UiLoop()
        Dim watcher As New System.Windows.Forms.Timer
        watcher.Interval = 200
        AddHandler watcher.Tick, AddressOf CloseMessageBoxes
        watcher.Start()
        For Each work As Action In mWork.GetConsumingEnumerable()
            work()
        Next
    End Sub

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In New Generic.List(Of Form)(System.Windows.Forms.Application.OpenForms.Cast(Of Form)())
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.DialogResult = Answer
            End If
        Next
    End Sub

    ''' <summary>Forgets the running program's ApplicationProxy, as a new start would.</summary>
    Public Sub ResetProxy()
        GetType(ApplicationProxy).GetField("mInstance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Messages.Clear()
        Answer = DialogResult.No
    End Sub

    ''' <summary>Builds and shows the main window as Test.main does, on a new ApplicationProxy.</summary>
    Public Function StartWindow(Optional ByVal projectFile As String = "") As MainWindow
        ResetProxy()
        Dim w As New MainWindow(New FirstProgress, New String() {projectFile})
        w.Show()
        System.Windows.Forms.Application.DoEvents()
        Return w
    End Function

    ''' <summary>Chooses a video or audio file with step 2's file dialog, as its OK button does.</summary>
    Public Sub ChooseVideo(ByVal w As MainWindow, ByVal file As String)
        ChooseFile(w.OpenFileDialog2, file)
    End Sub

    ''' <summary>A file dialog's OK on the given file: its FileOk handlers run, as after ShowDialog; returns whether it was refused.</summary>
    Public Function ChooseFile(ByVal dialog As System.Windows.Forms.FileDialog, ByVal file As String) As Boolean
        Dim args As New System.ComponentModel.CancelEventArgs
        dialog.FileName = file
        GetType(System.Windows.Forms.FileDialog).GetMethod("OnFileOk", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, New Object() {args})
        Return args.Cancel
    End Function

    ''' <summary>Clicks a control as the mouse would: its Click handlers run.</summary>
    Public Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks a control with the mouse (xdotool on the X display): the button-down and button-up
    ''' reach whichever control the mouse's position, or a control holding the capture, gives them.
    ''' </summary>
    Public Sub MouseClick(ByVal c As Control)
        Dim p As Point = c.PointToScreen(New Point(c.Width \ 2, c.Height \ 2))
        Process.Start(New ProcessStartInfo("xdotool", "mousemove --sync " & p.X & " " & p.Y & " click 1") With {.UseShellExecute = False}).WaitForExit()
        Dim until As Date = Date.Now.AddMilliseconds(300)
        Do While Date.Now < until
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Presses a key on a window, or on the control that has the focus, as the message loop does:
    ''' the messages before it are handled first; the control and its form first process it as a
    ''' command or dialog key, and only an unprocessed key raises KeyDown.
    ''' </summary>
    Public Sub PressKey(ByVal w As Control, ByVal k As Keys)
        System.Windows.Forms.Application.DoEvents()
        Dim m As Message = Message.Create(w.Handle, &H100, New IntPtr(CInt(k)), IntPtr.Zero)
        If Not w.PreProcessMessage(m) Then GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w, New Object() {New KeyEventArgs(k)})
    End Sub

    ''' <summary>The control that the message loop hands a key to once the messages before it are handled: the one in w that has the focus, or w.</summary>
    Public Function FocusedControl(ByVal w As Control) As Control
        System.Windows.Forms.Application.DoEvents()
        Dim c As Control = w
        Do
            Dim inner As Control = c.Controls.Cast(Of Control)().FirstOrDefault(Function(k) k.ContainsFocus)
            If inner Is Nothing Then Return c
            c = inner
        Loop
    End Function

    ''' <summary>A short test clip made with ffmpeg: a video with sound (320x240 unless size is given), or sound only.</summary>
    Public Function MakeMedia(ByVal name As String, ByVal seconds As Integer, Optional ByVal withVideo As Boolean = True, Optional ByVal size As String = "320x240") As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "raltadex-tests", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        If Not IO.File.Exists(file) Then
            Dim args As String = "-y -loglevel error -f lavfi -i sine=duration=" & seconds & " "
            If withVideo Then args &= "-f lavfi -i testsrc=size=" & size & ":rate=25:duration=" & seconds & " "
            Dim p As Process = Process.Start(New ProcessStartInfo("ffmpeg", args & """" & file & """") With {.UseShellExecute = False})
            p.WaitForExit()
        End If
        Return file
    End Function

    ''' <summary>Asserts that an image of the given size, shown in region as got, fills one side of it and keeps its shape.</summary>
    Public Sub AssertFitted(ByVal image As Size, ByVal region As Rectangle, ByVal got As Size, ByVal where As String)
        Dim aspect As Double = image.Width / image.Height
        Dim said As String = where & image.ToString() & " in " & region.Size.ToString() & " gave " & got.ToString()
        Assert.True(got.Width <= region.Width AndAlso got.Height <= region.Height AndAlso (got.Width = region.Width OrElse got.Height = region.Height), said)
        Assert.True(Math.Abs(got.Width / got.Height - aspect) < 0.02 * aspect, said)
    End Sub

    ''' <summary>A new empty folder under the temp folder.</summary>
    Public Function NewFolder(ByVal name As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "raltadex-tests", name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Return dir
    End Function
End Module
