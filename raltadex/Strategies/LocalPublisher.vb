' Publishes a project into a local directory and encodes its video with timed browser events.
' Publish runs the steps in a fixed order: it builds the site map, copies files, translates URLs
' and composes the presentation page, then configures the producer control and starts encoding.
' LoadEventsIntoProducer must run before LoadJobIntoProducer, because it registers incrustation
' prefilters on the encoding job proxy that LoadJobIntoProducer then serializes into the control.
' Publish then pumps messages until mFinished is set by the progress handler, the job-done
' handler, Cancel or an error, and until the control has stopped running. Only after that is the
' second compositor run.
Imports raltadex.Application.Project
Imports System.Xml

Namespace Strategies
    Friend Class LocalPublisher
        Implements Publisher

        ''' <summary>
        ''' Declared WithEvents so that OnProgress, OnJobDone and OnEvent are routed to the handlers
        ''' below. Assigning a new control here (see SetProducer) moves those handlers to it.
        ''' </summary>
        Private WithEvents mProducer As AxHelixProducerLib.AxHelixProducer
        Private mSiteMap As SiteMap
        Private mFileCopier As FileCopier
        Private mURLTranslator As URLTranslator
        Private mCompositor As Compositor
        Private mRamCompositor As RamFileCompositor
        Private mAppProxy As raltadex.Application.ApplicationProxy
        ''' <summary>
        ''' Shared completion flag. Publish's wait loop polls it, and the event handlers, Cancel and
        ''' Publish's error path set it to True.
        ''' </summary>
        Private mFinished As Boolean
        ''' <summary>
        ''' Percentage (0–100) compared with the control's lPercentProgress in OnProgress. It
        ''' defaults to 99 in the constructor.
        ''' </summary>
        Private mStopRatio As Integer
        ''' <summary>
        ''' Kept for LoadEventsIntoProducer, where it picks the target frame name written into each
        ''' event URL.
        ''' </summary>
        Private mType As raltadex.Application.Project.PresentationType

        Private Declare Function GetModuleFileName Lib "kernel32" Alias "GetModuleFileNameA" (ByVal hModule As Long, ByVal lpFileName As String, ByVal nSize As Long) As Long

        ''' <summary>
        ''' Only WebBrowser and RealOne get a page compositor. Both write index.html in dir, and any
        ''' other type leaves mCompositor Nothing.
        ''' </summary>
        Public Sub New(ByVal dir As String, ByVal type As raltadex.Application.Project.PresentationType, ByVal local As Boolean)
            If type = raltadex.Application.Project.PresentationType.WebBrowser Then
                mCompositor = New WebBrowserCompositor(dir & "\index.html", local)
            ElseIf type = raltadex.Application.Project.PresentationType.RealOne Then
                mCompositor = New RealOneCompositor(dir & "\index.html", local)
            End If

            mSiteMap = New LocalSiteMap(dir)
            mFileCopier = New FileCopier(dir)
            mURLTranslator = New URLTranslator

            ' This path is built the same way as OutputVideoFile in Publish, so the second
            ' compositor refers to the file the encoder writes. For example, a site-map directory
            ' "C:\out" and project "demo" give "C:\out\video\demo" followed by the job's file
            ' extension.
            mRamCompositor = New RamFileCompositor(mSiteMap.Directory & "\video\" & raltadex.Application.ApplicationProxy.GetInstance.ProjectName & raltadex.Application.ApplicationProxy.GetInstance.EncodingJobProxy.FileExtension, local)
            mProducer = New AxHelixProducerLib.AxHelixProducer
            mAppProxy = raltadex.Application.ApplicationProxy.GetInstance
            mFinished = False
            mStopRatio = 99
            mType = type
        End Sub


        ''' <summary>
        ''' Set before Publish to end single-pass encoding early at that percentage.
        ''' </summary>
        Public WriteOnly Property StopRatio() As Integer Implements Publisher.StopRatio
            Set(ByVal Value As Integer)
                mStopRatio = Value
            End Set
        End Property

        Public Sub Publish() Implements Publisher.Publish
            ' Progress messages shown to the user are read from the application's appSettings by
            ' key.
            Dim appConfig As New System.Configuration.AppSettingsReader
            mFinished = False

            raltadex.Application.ApplicationProxy.GetInstance.ProgressTitle = ""
            raltadex.Application.ApplicationProxy.GetInstance.ProgressMessage = appConfig.GetValue("PublisherCompose.Text", GetType(System.String))
            raltadex.Application.ApplicationProxy.GetInstance.ProgressRatio = 0

            ' Each preparation step advances the progress ratio by 0.2, reaching 0.6 before the
            ' page is composed.
            mSiteMap.Build()
            raltadex.Application.ApplicationProxy.GetInstance.ProgressRatio = 0.2
            mFileCopier.Copy()
            raltadex.Application.ApplicationProxy.GetInstance.ProgressRatio = 0.4
            mURLTranslator.Translate()
            raltadex.Application.ApplicationProxy.GetInstance.ProgressRatio = 0.6

            mAppProxy.OutputVideoFile = mSiteMap.Directory + "\video\" + raltadex.Application.ApplicationProxy.GetInstance.ProjectName + mAppProxy.EncodingJobProxy.FileExtension
            mCompositor.Compose()

            ' Setting EnableRealMediaEvents is retried until it succeeds, with messages pumped
            ' between attempts so the control can finish initializing. After 100000 failures the
            ' retry stops and Publish carries on to the Try block below.
            Dim n As Integer = 0
tryrealmedia:
            Try
                mProducer.EnableRealMediaEvents = True
            Catch
                n = n + 1
                If n > 100000 Then
                    GoTo endtry
                End If

                System.Windows.Forms.Application.DoEvents()
                GoTo tryrealmedia
            End Try
endtry:
            Try
                raltadex.Application.ApplicationProxy.GetInstance.ProgressRatio = 1.0
                ' Events go in first. They add incrustation prefilters to the encoding job proxy,
                ' and LoadJobIntoProducer then writes that job, prefilters included, as XML into
                ' the control.
                LoadEventsIntoProducer()
                LoadJobIntoProducer()

                mProducer.PreProcessMessage(New System.Windows.Forms.Message)
                mProducer.StartJob()
                raltadex.Application.ApplicationProxy.GetInstance.ProgressRatio = 0
                raltadex.Application.ApplicationProxy.GetInstance.ProgressTitle = ""
                raltadex.Application.ApplicationProxy.GetInstance.ProgressMessage = appConfig.GetValue("PublisherEncode.Text", GetType(System.String))

                ' The loop ends only when mFinished is True and the control reports it is no
                ' longer running. DoEvents lets the OnProgress and OnJobDone handlers run on this
                ' thread meanwhile.
                Do While Not mFinished Or mProducer.IsRunning
                    System.Windows.Forms.Application.DoEvents()
                Loop

                mRamCompositor.Compose()
                raltadex.Application.ApplicationProxy.GetInstance.ProgressHide()
            Catch e As Exception
                MsgBox((New System.Configuration.AppSettingsReader).GetValue("HelixError.Text", GetType(System.String)), MsgBoxStyle.Exclamation, (New System.Configuration.AppSettingsReader).GetValue("ErrorTitle.Text", GetType(System.String)))
                mFinished = True
                raltadex.Application.ApplicationProxy.GetInstance.ProgressHide()
            End Try
        End Sub

        Public Sub LoadJobIntoProducer()
            ' The job is written to a temp file and read back as text. The writer is closed first
            ' so that the whole document is on disk before it is read; the file is then deleted.
            Dim tempfile As String = System.IO.Path.GetTempFileName
            Dim xtw As New XmlTextWriter(tempfile, System.Text.Encoding.UTF8)
            xtw.Formatting = Formatting.Indented
            ' The job XML includes whatever prefilters LoadEventsIntoProducer set on the proxy.
            mAppProxy.EncodingJobProxy.ToXml(xtw)
            xtw.Flush()
            xtw.Close()

            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(tempfile)
            mProducer.JobXMLString = sr.ReadToEnd
            sr.Close()
            System.IO.File.Delete(tempfile)
        End Sub

        ''' <summary>
        ''' Turns each project event into a timed URL event on the control, or into an incrustation
        ''' prefilter on the job. Each URL has the form "&amp;&amp;frame&amp;&amp;javascript:call",
        ''' where the frame is "_top" for WebBrowser and "_rpbrowser" for RealOne.
        ''' </summary>
        Public Sub LoadEventsIntoProducer()
            Dim e As System.Collections.IEnumerator = mAppProxy.Events.GetEnumerator
            Dim js As String = "" 'call to javascript 
            Dim trailer As String = "" 'javascript closing
            Dim bAddAnEvent As Boolean = False

            Dim postjs As String

            If mType = raltadex.Application.Project.PresentationType.WebBrowser Then
                js = "javascript:"
                postjs = "_top"
            ElseIf mType = raltadex.Application.Project.PresentationType.RealOne Then
                js = "window.parent.external.OpenURLInPlayerBrowser(javascript:"
                trailer = ")"
                postjs = "_rpbrowser"
            End If

            'First, get all Incrustation events, sort them by priority, and put them in the Incrustation prefilter
            Dim eventpriority As New System.Collections.ArrayList
            Dim eventprefilter As New System.Collections.ArrayList
            While e.MoveNext
                Dim nextevent As raltadex.Events.BaseEvent = CType(e.Current, raltadex.Events.BaseEvent)
                bAddAnEvent = False

                ' A composed event with a Key belongs to a group, and the group is emitted once,
                ' by the key event itself. Other members set bAddAnEvent too, so they add nothing
                ' below.
                If nextevent.GetType.IsSubclassOf(New raltadex.Events.ComposedEvent().GetType) AndAlso Not IsNothing(CType(nextevent, raltadex.Events.ComposedEvent).Key) Then
                    bAddAnEvent = True

                    Dim ce As raltadex.Events.ComposedEvent = CType(nextevent, raltadex.Events.ComposedEvent)

                    If ce Is ce.Key Then
                        Dim javascriptprefix As String = "MM_showHideLayers('"
                        Dim javascriptpostfix As String = "','','show')"
                        Dim dlm As String = "&&" + postjs + "&&javascript:MM_0("
                        Dim separator As String = ""

                        'get all dependencies
                        Dim evtlist As System.Collections.ArrayList = CType(ce.Key.EventList.Clone(), System.Collections.ArrayList)
                        evtlist.Add(ce)
                        evtlist.Sort()

                        Dim js2 As String

                        ' Each member contributes one call. By default it shows the member's layer
                        ' by name. A HideEvent with a dependency instead hides its first
                        ' dependency, and a JavascriptEvent uses its own JSCall. Calls are joined
                        ' with "|". For two plain members A and B under "_top", the result is
                        ' "&&_top&&javascript:MM_0(MM_showHideLayers('A','','show')|MM_showHideLayers('B','','show'));".
                        For i As Integer = 0 To evtlist.Count - 1
                            js2 = javascriptprefix & CType(evtlist(i), raltadex.Events.ComposedEvent).Name & javascriptpostfix

                            If TypeOf CType(evtlist(i), raltadex.Events.ComposedEvent) Is raltadex.Events.HideEvent Then
                                Dim hevt As raltadex.Events.HideEvent = CType(evtlist(i), raltadex.Events.HideEvent)
                                Dim enum1 As System.Collections.IEnumerator = hevt.Dependencies.GetEnumerator
                                If enum1.MoveNext Then
                                    js2 = javascriptprefix & CStr(enum1.Current) & "','','hide')"
                                End If
                            ElseIf TypeOf CType(evtlist(i), raltadex.Events.ComposedEvent) Is raltadex.Events.JavascriptEvent Then
                                Dim jsevent As raltadex.Events.JavascriptEvent = CType(evtlist(i), raltadex.Events.JavascriptEvent)
                                js2 = jsevent.JSCall
                            End If

                            dlm = dlm & separator & js2

                            If separator = "" Then
                                separator = "|"
                            End If
                        Next


                        dlm = dlm & ");"

                        ' The whole group fires once, at the key's KeyBegin, for the composed
                        ' event's Length.
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, dlm, ce.KeyBegin, ce.Length)
                    End If
                End If

                ' Branches are tried in order and the first match wins. TextIncrustationEvent is
                ' therefore tested before IncrustationEvent. Event types matched by no branch add
                ' nothing.
                If Not bAddAnEvent Then
                    If TypeOf nextevent Is raltadex.Events.FlashEvent Then
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:MM_showHideLayers('" & nextevent.Name & "','','show');", nextevent.Begin, nextevent.Length)
                    ElseIf TypeOf nextevent Is raltadex.Events.ImageEvent Then
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:MM_showHideLayers('" & nextevent.Name & "','','show');", nextevent.Begin, nextevent.Length)
                    ElseIf TypeOf nextevent Is raltadex.Events.TextEvent Then
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:MM_showHideLayers('" & nextevent.Name & "','','show');", nextevent.Begin, nextevent.Length)
                    ElseIf TypeOf nextevent Is raltadex.Events.PdfEvent Then
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:MM_showHideLayers('" & nextevent.Name & "','','show');", nextevent.Begin, nextevent.Length)
                    ElseIf TypeOf nextevent Is raltadex.Events.TextIncrustationEvent Then
                        Dim tie As raltadex.Events.TextIncrustationEvent = CType(nextevent, raltadex.Events.TextIncrustationEvent)

                        Dim objFile As String = System.IO.Path.GetTempFileName

                        ' The text incrustation is written to a fresh temp file before its
                        ' prefilter is created.
                        tie.SaveToFile(objFile)

                        eventpriority.Add(tie.PriorityLevel)

                        ' Each prefilter is kept at the same index as its priority level, so two
                        ' incrustations may share a level.
                        eventprefilter.Add(mAppProxy.EncodingJobProxy.AddIncrustationPrefilter(tie))
                    ElseIf TypeOf nextevent Is raltadex.Events.IncrustationEvent Then
                        Dim ie As raltadex.Events.IncrustationEvent = CType(nextevent, raltadex.Events.IncrustationEvent)
                        eventpriority.Add(ie.PriorityLevel)
                        eventprefilter.Add(mAppProxy.EncodingJobProxy.AddIncrustationPrefilter(ie))
                    ElseIf TypeOf nextevent Is raltadex.Events.HideEvent Then
                        Dim hevt As raltadex.Events.HideEvent = CType(nextevent, raltadex.Events.HideEvent)
                        Dim enum1 As System.Collections.IEnumerator = hevt.Dependencies.GetEnumerator
                        If enum1.MoveNext Then
                            ' A hide event with no dependencies adds no URL event. Otherwise only
                            ' its first dependency is hidden.
                            mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:MM_showHideLayers('" & CStr(enum1.Current) & "','','hide');", nextevent.Begin, nextevent.Length)
                        End If
                    ElseIf TypeOf nextevent Is raltadex.Events.PointImageEvent Then

                        Dim pie As raltadex.Events.PointImageEvent = CType(nextevent, raltadex.Events.PointImageEvent)

                        ' If there are no dependencies, dep stays Nothing and is concatenated as
                        ' an empty name. For example, dependency "img1" at point (10,20) gives
                        ' "&&_top&&javascript:MM_PointImage('img1', 10,20 );".
                        Dim enum1 As System.Collections.IEnumerator = nextevent.Dependencies.GetEnumerator
                        Dim dep As String
                        If enum1.MoveNext Then
                            dep = CType(enum1.Current, String)
                        End If


                        Dim js2 As String = "&&" & postjs & "&&javascript:MM_PointImage('" & dep & "', " & pie.Point.X & "," & pie.Point.Y & " );"

                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, js2, nextevent.Begin, nextevent.Length)
                    ElseIf TypeOf nextevent Is raltadex.Events.HilightTextEvent Then

                        Dim enum1 As System.Collections.IEnumerator = nextevent.Dependencies.GetEnumerator
                        Dim dep As String

                        If enum1.MoveNext Then
                            ' The target is the first dependency's name with "iframe_" in front,
                            ' for example "iframe_t1".
                            dep = "iframe_" & enum1.Current
                        End If
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:MM_HilightText('" & nextevent.Name & "','" & dep & "');", nextevent.Begin, nextevent.Length)

                    ElseIf TypeOf nextevent Is raltadex.Events.JavascriptEvent Then
                        Dim jsevent As raltadex.Events.JavascriptEvent = CType(nextevent, raltadex.Events.JavascriptEvent)
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:" & jsevent.JSCall & ";", nextevent.Begin, nextevent.Length)
                    ElseIf TypeOf nextevent Is raltadex.Events.URLEvent Then
                        mProducer.AddRealMediaEvent(HelixProducerLib.eRMEventType.eRMEventTypeURL, "&&" & postjs & "&&javascript:MM_showHideLayers('" & nextevent.Name & "','','show')", nextevent.Begin, nextevent.Length)
                    End If
                End If
            End While

            ' The prefilters added during the loop are cleared and then set again in priority
            ' order. Array.Sort reorders the prefilters by their matching priorities in ascending
            ' order; priorities 3, 1, 2 set the prefilters of levels 1, 2, 3. Array.Sort is not
            ' stable, so prefilters with equal priority may come out in any order.
            mAppProxy.EncodingJobProxy.ClearAllIncrustationPrefilters()

            Dim priorities() As Object = eventpriority.ToArray(), prefilters() As Object = eventprefilter.ToArray()
            Array.Sort(priorities, prefilters)

            For i As Integer = 0 To eventpriority.Count - 1
                mAppProxy.EncodingJobProxy.SetPrefilter(raltadex.Job.EncodingJobProxy.PrefilterType.IncrustationPrefilter, CType(prefilters(i), raltadex.Job.Prefilter))
            Next

            ' The resize prefilter, if present, is placed after the incrustation prefilters have
            ' been set.
            If mAppProxy.EncodingJobProxy.HasVideoResizePrefilter Then
                mAppProxy.EncodingJobProxy.PutResizePrefilterAtCurrentPosition()
            End If
        End Sub

        ''' <summary>
        ''' Converts the control's percentage into a 0–1 ratio, for example 45 becomes 0.45. Nothing
        ''' is updated once finished.
        ''' </summary>
        Private Sub mProducer_OnProgress(ByVal sender As Object, ByVal e As AxHelixProducerLib._IProducerCtrlEvents_OnProgressEvent) Handles mProducer.OnProgress
            Dim prog As Integer = e.lPercentProgress
            If Not mFinished Then raltadex.Application.ApplicationProxy.GetInstance.ProgressRatio = prog / 100
            ' At or above mStopRatio, a running single-pass job is stopped and marked finished.
            ' With two passes enabled the job keeps running, and completion comes from OnJobDone
            ' or a later progress call. A job that is no longer running is simply marked finished.
            If Not mFinished AndAlso prog >= mStopRatio Then
                If mProducer.IsRunning = True Then
                    If Not raltadex.Application.ApplicationProxy.GetInstance.EncodingJobProxy.EnableTwoPasses Then
                        mProducer.StopJob()
                        mFinished = True
                    End If
                Else
                    mFinished = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' Publish still waits after this until IsRunning turns False.
        ''' </summary>
        Private Sub jobDone(ByVal obj As Object, ByVal e As EventArgs) Handles mProducer.OnJobDone
            mFinished = True
        End Sub

        Public Sub Cancel() Implements Publisher.Cancel
            Try
                ' Any exception from CancelJob is ignored, so mFinished is set even if the control
                ' cannot cancel.
                mProducer.CancelJob()
            Catch
            End Try
            ' Ends the wait loop in Publish once the producer has stopped.
            mFinished = True
        End Sub

        ''' <summary>
        ''' Because mProducer is WithEvents, this assignment detaches the handlers from the old
        ''' control and attaches them to Prod.
        ''' </summary>
        Public Sub SetProducer(ByRef Prod As AxHelixProducerLib.AxHelixProducer) Implements Publisher.SetProducer
            mProducer = Prod
        End Sub

        Private Sub mProducer_OnEvent(ByVal sender As Object, ByVal e As AxHelixProducerLib._IProducerCtrlEvents_OnEventEvent) Handles mProducer.OnEvent
            Dim s As String = e.bstrEventXMLInfo

        End Sub
    End Class
End Namespace
