Imports raltadex.Application
Imports raltadex.Layout

Public Class StartTests

    ''' <summary>
    ''' Runs start (Test.main with its arguments, say); once its main window shows, runs check on it and closes it.
    ''' </summary>
    Private Sub RunStart(ByVal start As Action, ByVal check As Action(Of MainWindow))
        ' An exception from check is kept here rather than thrown in the Tick handler, and is
        ' rethrown only after start has returned.
        Dim failure As Exception = Nothing
        Dim checked As Boolean = False
        ' The timer ticks on the UI thread while start runs, checking every 300 ms for a visible
        ' MainWindow, so check runs against the live window from inside start.
        Dim closer As New System.Windows.Forms.Timer
        closer.Interval = 300
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In System.Windows.Forms.Application.OpenForms
                                        If TypeOf f Is MainWindow AndAlso f.Visible Then
                                            ' The timer is stopped before check runs, so a slow
                                            ' check cannot let a later tick check or close the
                                            ' window a second time.
                                            closer.Stop()
                                            Try
                                                check(CType(f, MainWindow))
                                            Catch ex As Exception
                                                failure = ex
                                            End Try
                                            ' This is set even when check failed, so that a
                                            ' failure reports the check's own exception rather
                                            ' than the assertion below.
                                            checked = True
                                            f.Close()
                                            ' Only the first visible MainWindow found is checked
                                            ' and closed.
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Program.ResetProxy()
        start()
        ' If no visible MainWindow appeared while start ran, checked stays False and the test
        ' fails here.
        Assert.True(checked)
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowOnItsFourSteps()
        Program.OnUi(Sub()
                         ' The program's start, and its display test, which builds the window with no arguments.
                         For Each start As Action In New Action() {Sub() raltadex.Test.main(New String() {}), AddressOf raltadex.GuiUnitTest.DisplayGuiTest}
                             ' Both ways of starting are held to the same checks, one after the
                             ' other.
                             RunStart(start, Sub(w)
                                                 For Each b As Control In New Control() {w.Step1Button, w.Step2Button, w.Step3Button, w.Step4Button}
                                                     Assert.True(b.Visible)
                                                 Next
                                                 Assert.True(w.Step1Panel.Visible)
                                                 Assert.Equal("MyPresentation", ApplicationProxy.GetInstance().ProjectName)
                                             End Sub)
                         Next
                     End Sub)
    End Sub

    <Fact>
    Public Sub StartOpensTheProjectGivenOnTheCommandLine()
        ' The project file and the media are made before the UI work begins.
        Dim file As String = Path.Combine(Program.NewFolder("start"), "a.wtp")
        Dim video As String = Program.MakeMedia("start.avi", 2)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, video)
                         ' A non-default layout is saved so that the assertions after reopening
                         ' can tell a loaded project from a fresh one.
                         ApplicationProxy.GetInstance().Layout = LayoutCollection.LayoutType._h2_1
                         ApplicationProxy.GetInstance().SaveProjectAs(file)
                         ' This window is closed first, so the only visible MainWindow for
                         ' RunStart to find is the one opened from the file.
                         w.Close()

                         RunStart(Sub() raltadex.Test.main(New String() {file}), Sub(started)
                                                           ' Opening a project lands on step 2, whereas a start
                                                           ' with no arguments shows step 1.
                                                           Assert.True(started.Step2Panel.Visible)
                                                           Assert.Equal(video, started.VideoFileTextBox.Text)
                                                           Assert.Equal(file, ApplicationProxy.GetInstance().Filename)
                                                           Assert.Equal(LayoutCollection.LayoutType._h2_1, ApplicationProxy.GetInstance().Layout)
                                                       End Sub)
                     End Sub)
    End Sub

End Class
