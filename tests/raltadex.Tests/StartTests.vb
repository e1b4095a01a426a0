Imports raltadex.Application
Imports raltadex.Layout

Public Class StartTests

    ''' <summary>Runs Test.main with the arguments and gives back the main window it showed.</summary>
    Private Function RunStart(ByVal args() As String) As MainWindow
        Dim shown As MainWindow = Nothing
        Dim closer As New System.Windows.Forms.Timer
        closer.Interval = 300
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In System.Windows.Forms.Application.OpenForms
                                        If TypeOf f Is MainWindow AndAlso f.Visible Then shown = f
                                    Next
                                    If shown IsNot Nothing Then closer.Stop() : shown.Close()
                                End Sub
        closer.Start()
        Program.ResetProxy()
        raltadex.Test.main(args)
        Return shown
    End Function

    <Fact>
    Public Sub StartShowsTheMainWindowOnItsFourSteps()
        Program.OnUi(Sub()
                         Dim w As MainWindow = RunStart(New String() {})
                         Assert.NotNull(w)
                         For Each b As Control In New Control() {w.Step1Button, w.Step2Button, w.Step3Button, w.Step4Button}
                             Assert.True(b.Visible)
                         Next
                         Assert.Equal("MyPresentation", ApplicationProxy.GetInstance().ProjectName)
                     End Sub)
    End Sub

    <Fact>
    Public Sub StartOpensTheProjectGivenOnTheCommandLine()
        Dim file As String = Path.Combine(Program.NewFolder("start"), "a.wtp")
        Dim video As String = Program.MakeMedia("start.avi", 2)
        Program.OnUi(Sub()
                         Dim w As MainWindow = Program.StartWindow()
                         Program.ChooseVideo(w, video)
                         ApplicationProxy.GetInstance().Layout = LayoutCollection.LayoutType._h2_1
                         ApplicationProxy.GetInstance().ProjectName = "Started"
                         ApplicationProxy.GetInstance().SaveProjectAs(file)
                         w.Close()

                         RunStart(New String() {file})
                         Assert.Equal("Started", ApplicationProxy.GetInstance().ProjectName)
                         Assert.Equal(LayoutCollection.LayoutType._h2_1, ApplicationProxy.GetInstance().Layout)
                         Assert.Equal(file, ApplicationProxy.GetInstance().Filename)
                     End Sub)
    End Sub

End Class
