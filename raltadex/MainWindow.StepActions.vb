Imports System.Reflection
Imports raltadex.Application
Imports raltadex.Layout

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements Application.Observer


    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	SaveFileDialog1_FileOk	(Sub)
    ''' 
    ''' Description	:	The action that has to be done after the user has chosen
    '''                 the name of the file to save.
    ''' 
    ''' Arguments	:	* sender (Object).
    '''                 * e (System.ComponentModel.CancelEventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	16/11/2004	Created
    ''' -----------------------------------------------------------------------------
    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk

        ' This runs only after the user confirms a file name, so cancelling the dialog never
        ' saves.
        Raltadex.Application.ApplicationProxy.GetInstance().SaveProjectAs(SaveFileDialog1.FileName)

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	ApplicationClosing	(Function)
    ''' 
    ''' Description	:	Function called when the application is closing.
    ''' 
    ''' Arguments	:	None.
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	16/11/2004	Created
    ''' -----------------------------------------------------------------------------
    Private Function ApplicationClosing() As Boolean

        ' Both players are stopped before the prompt, so playback does not continue behind the
        ' message box or during the save.
        VideoVideoPlane.DoStop()
        EventVideoPlane.DoStop()

        ' check if the current project has been saved
        Dim result As Object = System.Windows.Forms.MessageBox.Show(CType(mAppConfiguration.GetValue("SaveProjectWarning.Text", GetType(String)), String), CType(mAppConfiguration.GetValue("SaveProjectWarningTitle.Text", GetType(String)), String), System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Exclamation)

        ' If yes modify
        If result = System.Windows.Forms.DialogResult.Yes Then
            ' save project has to be done
            If Not ProjectSave(Nothing, Nothing, False) Then Return False
        ElseIf result = System.Windows.Forms.DialogResult.Cancel Then
            ' Returning False keeps the application open. This happens on Cancel, and also when
            ' the save above returns False. The answer No falls through and closes without saving.
            Return False
        End If

        Return True

    End Function

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	PresentationLayout_Click	(Sub)
    ''' 
    ''' Description	:	The action that has to be done when changing
    '''                 the layout of the presentation.
    ''' 
    ''' Arguments	:	* sender (System.Object).
    '''                 * e (system.EventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	19/01/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub PresentationLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Basicrichmedia_LayoutRadioButton2.Click, Slideshow_LayoutRadioButton1.Click, Webtvportal_LayoutRadioButton1.Click, Videoblog_LayoutRadioButton3.Click, Webtvsite_LayoutRadioButton2.Click

        ' Select Case True runs only the branch of the first checked button, so exactly one layout
        ' is applied.
        Select Case True
            Case Webtvsite_LayoutRadioButton2.Checked
                ' Each layout fixes its presentation type. The first three use WebBrowser, and the
                ' last two use RealOne.
                ApplicationProxy.GetInstance().Layout = raltadex.Layout.LayoutCollection.LayoutType._h2_1
                ApplicationProxy.GetInstance().PresentationUse = raltadex.Application.Project.PresentationType.WebBrowser
            Case Videoblog_LayoutRadioButton3.Checked
                ApplicationProxy.GetInstance().Layout = raltadex.Layout.LayoutCollection.LayoutType._v2_1
                ApplicationProxy.GetInstance().PresentationUse = raltadex.Application.Project.PresentationType.WebBrowser
            Case Webtvportal_LayoutRadioButton1.Checked
                ApplicationProxy.GetInstance().Layout = raltadex.Layout.LayoutCollection.LayoutType._2_2
                ApplicationProxy.GetInstance().PresentationUse = raltadex.Application.Project.PresentationType.WebBrowser
            Case Slideshow_LayoutRadioButton1.Checked
                ApplicationProxy.GetInstance().Layout = raltadex.Layout.LayoutCollection.LayoutType._h1_1
                ApplicationProxy.GetInstance().PresentationUse = raltadex.Application.Project.PresentationType.RealOne
            Case Basicrichmedia_LayoutRadioButton2.Checked
                ApplicationProxy.GetInstance().Layout = raltadex.Layout.LayoutCollection.LayoutType._h1_2
                ApplicationProxy.GetInstance().PresentationUse = raltadex.Application.Project.PresentationType.RealOne
        End Select

        ' The timeline rows must be rebuilt from the new layout's layers after the layout changes.
        setLayoutState()
        Me.Focus()

    End Sub 'PresentationLayout_Click

    ''' <summary>
    ''' The timeline is cleared, then given one row per layer of the current layout, with indexes
    ''' starting at 0 in the layout's layer order.
    ''' </summary>
    Private Sub setLayoutState()
        Dim cpt As Integer = 0

        BrowserVideo1.resetTimeLine()

        Dim e As System.Collections.IEnumerator = ApplicationProxy.GetInstance().DefaultLayout.current.GetEnumerator

        LayoutDisplayer3.resetLayout()

        While e.MoveNext
            BrowserVideo1.setTimeLine(cpt, CType(e.Current, raltadex.Layout.Layer).Name)
            cpt = cpt + 1
        End While

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	PresentationSize_Click	(Sub)
    ''' 
    ''' Description	:	The action that has to be done when changing the size
    '''                 of the presentation.
    ''' 
    ''' Arguments	:	* sender (System.Object).
    '''                 * e (system.EventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	01/02/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub PresentationSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles x800x600_LayoutRadioButton.Click, x1024x768_LayoutRadioButton.Click, x1280x1024_LayoutRadioButton.Click

        Select Case True
            Case x800x600_LayoutRadioButton.Checked
                ApplicationProxy.GetInstance().PresentationSize = raltadex.Application.Project.PresentationSizeType._800x600
            Case x1024x768_LayoutRadioButton.Checked
                ApplicationProxy.GetInstance().PresentationSize = raltadex.Application.Project.PresentationSizeType._1024x768
            Case x1280x1024_LayoutRadioButton.Checked
                ApplicationProxy.GetInstance().PresentationSize = raltadex.Application.Project.PresentationSizeType._1280x1024
        End Select
        Me.Focus()

    End Sub 'PresentationSize_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	ChooseVideo_Click	(Sub)
    ''' 
    ''' Description	:	The action that has to be done when the user chooses
    '''                 the video.
    ''' 
    ''' Arguments	:	* sender (Object)
    '''                 * e (system.EventsArgs)
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	22/01/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub ChooseVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Browse_PersonalizedButton.Click

        ' set filter of openfiledialog
        OpenFileDialog2.Filter = CType(mAppConfiguration.GetValue("LoadAll.Text", GetType(String)), String) & "|*.avi;*.mpg;*.mp1;*.mp2;*.mp3;*.mp4;*.wav|" & CType(mAppConfiguration.GetValue("LoadVideoAVI.Text", GetType(String)), String) & "|*.avi|" & CType(mAppConfiguration.GetValue("LoadVideoMPEG.Text", GetType(String)), String) & "|*.mpg;*.mp1;*.mp2;*.mp3;*.mp4|" & CType(mAppConfiguration.GetValue("LoadAudio.Text", GetType(String)), String) & "|*.wav"

        ' The personal folder is used only on the first browse. Later browses start where the
        ' dialog was last left.
        If OpenFileDialog2.InitialDirectory = "" Then
            OpenFileDialog2.InitialDirectory = (New clsFolderBrowser).getSpecialFolder(Me.Handle, clsFolderBrowser.CSIDL.PERSONAL, False)
        End If
        ' The dialog result is ignored here. Loading happens in OpenFileDialog2_FileOk, which runs
        ' only when the user confirms a file.
        OpenFileDialog2.ShowDialog()
        ' The text box is filled from the project, not the dialog, so after a cancel, a refused
        ' name or a failed load it still shows the file actually in use.
        VideoFileTextBox.Text = ApplicationProxy.GetInstance().VideoFileName
        Me.Focus()
    End Sub 'ChooseVideo_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	OpenFileDialog2_FileOk	(Sub)
    ''' 
    ''' Description	:	The action that has to be done after the user has chosen
    '''                 the name of the file to load.
    ''' 
    ''' Arguments	:	* sender (Object).
    '''                 * e (System.ComponentModel.CancelEventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	[__/__/2004]	Created
    '''                 01/02/2005      Modified to support wave.
    ''' -----------------------------------------------------------------------------
    Private Sub OpenFileDialog2_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog2.FileOk

        Dim previousName As String

        Try
            ' File names containing accented characters are refused with a message, and nothing is
            ' loaded.
            If Not clsEncodeUrl.CheckStringContainsNoStressedChar(OpenFileDialog2.FileName) Then
                MsgBox(CType(mAppConfiguration.GetValue("FileNameError.Text", GetType(String)), String), MsgBoxStyle.Information, CType(mAppConfiguration.GetValue("FileNameErrorTitle.Text", GetType(String)), String))
            Else
                previousName = VideoVideoPlane.fileName
                VideoVideoPlane.fileName = OpenFileDialog2.FileName
                ' Setting fileName is followed by a check of which media object the plane now
                ' exposes. Video is tried first, then audio, and if neither is present the throw
                ' below reports a load error.
                If Not IsNothing(VideoVideoPlane.Video) Then
                    ' If the project rejects the file, the plane goes back to the previous file
                    ' name so the plane and the project keep naming the same file.
                    If Not ApplicationProxy.GetInstance().SetVideoFile(VideoVideoPlane.fileName, VideoVideoPlane.Video.DefaultSize.Width, VideoVideoPlane.Video.DefaultSize.Height, VideoVideoPlane.Video.Duration, False) Then
                        VideoVideoPlane.fileName = previousName
                    Else
                        VideoVideoPlane.DoPlay()
                    End If
                ElseIf Not IsNothing(VideoVideoPlane.Audio) Then
                    ' Audio has no picture size, so it is registered as 320x240, and True marks it
                    ' as audio.
                    If ApplicationProxy.GetInstance().SetVideoFile(VideoVideoPlane.fileName, 320, 240, VideoVideoPlane.Audio.Duration, True) Then
                        VideoVideoPlane.DoPlay()
                    Else
                        VideoVideoPlane.fileName = previousName
                    End If
                Else
                    VideoVideoPlane.fileName = previousName
                    Throw New Exception("")
                End If
            End If
        Catch ex As Exception
            ' Every failure while loading, including the throw above, ends with the same load
            ' error message.
            MsgBox(CType(mAppConfiguration.GetValue("LoadVideoError.Text", GetType(String)), String))
        End Try

    End Sub 'OpenFileDialog2_FileOk

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:   VideoTextBox1_Validated	(Sub)
    ''' 
    ''' Description	:	The action that has to be done after the user has entered 
    '''                 a value in the width field. When we are in the settings of
    '''                 the video panel.
    ''' Arguments	:	* sender (System.object).
    '''                 * e(System.EventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	04/02/2005	Created
    '''                 07/02/2005  Modified to manage aspect ratio
    '''                             and to see if it is in the layer
    '''                             or no
    '''                 09/02/2005  Modified the boudaries of the
    '''                             resizing
    ''' -----------------------------------------------------------------------------
    Private Sub VideoTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoTextBox1.Validated

        ' Resizing applies only while the settings menu item is enabled and a video, not audio, is
        ' loaded, because the aspect ratio comes from the video's native size.
        If ApplicationProxy.GetInstance().ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
            Dim w, h As Integer
            If IsNumeric(VideoTextBox1.Text) And IsNumeric(VideoTextBox2.Text) Then
                If Not (IsNothing(VideoVideoPlane.Video)) Then
                    Dim coords As Rectangle = LayoutCollection.getCollection(ApplicationProxy.GetInstance().DefaultLayout.current.Type).GetLayerByName("Audio/Video").Region
                    Dim size As System.Drawing.Size = Project.Size(ApplicationProxy.GetInstance().PresentationSize)
                    ' The layer region is in percent of the presentation size, so this gives the
                    ' largest pixel size the video may take. For example, a region 50 wide at
                    ' 1024x768 gives w = 512, and 40 high gives h = 307.2, rounded to 307.
                    w = CType((coords.Width / 100 * size.Width), Integer)
                    h = CType((coords.Height / 100 * size.Height), Integer)

                    ' The text is compared as a number through implicit conversion. This is
                    ' reached only after IsNumeric accepted both fields, so negative values skip
                    ' every resize.
                    If (VideoTextBox1.Text >= 0) And (VideoTextBox2.Text >= 0) Then
                        ' The typed size is applied first. The calls below override it with the
                        ' layer limits, and because each later call replaces the earlier one, the
                        ' last call that matches decides the result. The ratio is the native width
                        ' over height, for example 320 / 240 = 1.333.
                        ApplicationProxy.GetInstance().SetResizeMode(VideoTextBox1.Text, VideoTextBox2.Text, VideoCheckBox1.Checked, VideoVideoPlane.Video.DefaultSize.Width / VideoVideoPlane.Video.DefaultSize.Height, True)

                        If (VideoTextBox1.Text > w) And (VideoTextBox2.Text > h) Then
                            ApplicationProxy.GetInstance().SetResizeMode(w, h, VideoCheckBox1.Checked, VideoVideoPlane.Video.DefaultSize.Width / VideoVideoPlane.Video.DefaultSize.Height, True)

                        End If

                        If VideoTextBox1.Text > w Then
                            ApplicationProxy.GetInstance().SetResizeMode(w, h, VideoCheckBox1.Checked, VideoVideoPlane.Video.DefaultSize.Width / VideoVideoPlane.Video.DefaultSize.Height, True)

                        End If

                        ' When the height exceeds the limit, this final call runs with False as
                        ' its last argument. It is the last of the calls above, so its result is
                        ' the one that stays.
                        If VideoTextBox2.Text > h Then
                            ApplicationProxy.GetInstance().SetResizeMode(w, h, VideoCheckBox1.Checked, VideoVideoPlane.Video.DefaultSize.Width / VideoVideoPlane.Video.DefaultSize.Height, False)
                        End If
                    End If
                End If
            End If
        End If
        ' The settings state is set even when settings are disabled, the input is not numeric or
        ' no video is loaded.
        ApplicationProxy.GetInstance().ApplicationState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.Loaded)

    End Sub 'VideoTextBox1_Validated

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:   VideoTextBox2_Validated	(Sub)
    ''' 
    ''' Description	:	The action that has to be done after the user has entered 
    '''                 a value in the height field. When we are in the settings of
    '''                 the video panel.
    ''' 
    ''' Arguments	:	* sender (System.object).
    '''                 * e (System.EventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	04/02/2005	Created
    '''                 07/02/2005  Modified to manage aspect ratio
    '''                             and to see if it is in the layer
    '''                             or no
    '''                 09/02/2005  Modified the boudaries of the
    '''                             resizing
    ''' -----------------------------------------------------------------------------
    Private Sub VideoTextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoTextBox2.Validated

        If ApplicationProxy.GetInstance().ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
            Dim w, h As Integer
            If IsNumeric(VideoTextBox1.Text) And IsNumeric(VideoTextBox2.Text) Then
                If Not (IsNothing(VideoVideoPlane.Video)) Then
                    Dim coords As Rectangle = LayoutCollection.getCollection(ApplicationProxy.GetInstance().DefaultLayout.current.Type).GetLayerByName("Audio/Video").Region
                    Dim size As System.Drawing.Size = Project.Size(ApplicationProxy.GetInstance().PresentationSize)
                    w = CType((coords.Width / 100 * size.Width), Integer)
                    h = CType((coords.Height / 100 * size.Height), Integer)

                    If (VideoTextBox1.Text >= 0) And (VideoTextBox2.Text >= 0) Then
                        ' The height field uses False as the last argument in both calls, where
                        ' the width field's first call uses True.
                        ApplicationProxy.GetInstance().SetResizeMode(VideoTextBox1.Text, VideoTextBox2.Text, VideoCheckBox1.Checked, VideoVideoPlane.Video.DefaultSize.Width / VideoVideoPlane.Video.DefaultSize.Height, False)

                        ' A single clamp to the layer size runs when either dimension is over the
                        ' limit.
                        If (VideoTextBox1.Text > w) Or (VideoTextBox2.Text > h) Then
                            ApplicationProxy.GetInstance().SetResizeMode(w, h, VideoCheckBox1.Checked, VideoVideoPlane.Video.DefaultSize.Width / VideoVideoPlane.Video.DefaultSize.Height, False)
                        End If
                    End If
                End If
            End If
        End If
        ApplicationProxy.GetInstance().ApplicationState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.Loaded)

    End Sub 'VideoTextBox2_Validated

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	VideoPlay_Click	(Sub)
    ''' 
    ''' Description	:   The action that has to be done when the user clicks on
    '''                 the play button.
    ''' 
    ''' Arguments	:	* sender (System.object).
    '''                 * e (System.EventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	04/02/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub VideoPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VideoButton_Play.Click

        VideoVideoPlane.DoPlay()
        Me.Focus()

    End Sub 'VideoPlay_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	VideoPause_Click	(Sub)
    ''' 
    ''' Description	:	The action that has to be done when the user clicks on
    '''                 the pause button.
    ''' 
    ''' Arguments	:	* sender (System.object).
    '''                 * e (System.EventArgs).
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	04/02/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub VideoPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VideoButton_Pause.Click

        VideoVideoPlane.DoPause()
        Me.Focus()

    End Sub 'VideoPause_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	VideoStop_Click	(Sub)
    ''' 
    ''' Description	:	The action that has to be done when the user clicks on
    '''                 the stop button.
    ''' 
    ''' Arguments	:	* sender (System.object)
    '''                 * e (System.EventArgs)
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	04/02/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub VideoStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VideoButton_Stop.Click

        VideoVideoPlane.DoStop()
        Me.Focus()

    End Sub 'VideoStop_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	Publish_CheckedChanged	(Sub)
    ''' 
    ''' Description	:	The action that has to be done when the user checks
    '''                 a radio button.
    ''' 
    ''' Arguments	:	* sender (System.object)
    '''                 * e (System.EventArgs)
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	11/02/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub Publish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PublishRadioButton1.CheckedChanged, PublishRadioButton2.CheckedChanged

        ' This runs for the button being unchecked as well as the one being checked, and the
        ' Select applies whichever is checked now. If neither is checked, nothing changes.
        Select Case True
            Case PublishRadioButton1.Checked
                ApplicationProxy.GetInstance().SetPublicationTarget(Project.PublicationType.Local)
            Case PublishRadioButton2.Checked
                ApplicationProxy.GetInstance().SetPublicationTarget(Project.PublicationType.Online)
        End Select

    End Sub 'Publish_CheckedChanged

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	ClipInformations_Validated	(Sub)
    ''' 
    ''' Description	:	The action that has to be done when the text in a text
    '''                 box has been validated.
    ''' 
    ''' Arguments	:	* sender (System.object)
    '''                 * e (System.EventArgs)
    ''' 
    ''' Used by	    :	-
    ''' 
    ''' History	    :	11/02/2005	Created
    ''' -----------------------------------------------------------------------------
    Private Sub ClipInformations_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PublishTextBox2.Validated, PublishTextBox3.Validated, PublishTextBox4.Validated, PublishTextBox5.Validated, PublishTextBox1.Validated

        ' Leaving any one of the five fields sends all five values together, so the clip info
        ' always matches the boxes as a set.
        ApplicationProxy.GetInstance().SetClipInfo(PublishTextBox1.Text, PublishTextBox2.Text, PublishTextBox3.Text, PublishTextBox4.Text, PublishTextBox5.Text)

    End Sub 'ClipInformations_Validated

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventDialogSelected	(Sub)
    ''' 
    ''' Description	:	The Action that has to be done when the user has selected
    '''                 an event into the chooser.
    ''' 
    ''' Arguments	:	* e (FileDialog.BaseEventDialog)
    '''                 * bd (BaseDialog)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 29/10/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventDialogSelected(ByVal e As raltadex.FileDialog.BaseEventDialog, ByVal bd As BaseDialog) Handles mEventChooser.EventDialogSelected
        ShowTypedDialog(e, bd)
    End Sub 'EventDialogSelected

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	ShowEventChooser	(Sub)
    ''' 
    ''' Description	:	Shows the event chooser.
    ''' 
    ''' Arguments	:	nothing
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : 05/12/2005      Created
    ''' -----------------------------------------------------------------------------
    Private Sub ShowEventChooser()
        mEventChooser.CancelRaised = True
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	ShowTypedDialog	(Sub)
    ''' 
    ''' Description	:	Shows the dialog of the event to be created.
    ''' 
    ''' Arguments	:	* e (FileDialog.BaseEventDialog)
    '''                 * bd (BaseDialog)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : 02/11/2005      Created
    ''' -----------------------------------------------------------------------------
    Private Sub ShowTypedDialog(ByVal e As raltadex.FileDialog.BaseEventDialog, ByVal bd As BaseDialog, Optional ByVal edit As Boolean = False)

        ' Each handler added here is removed after the dialog call. If the same dialog object is
        ' passed again, handlers therefore do not stack and fire AddEvent or updateEvent more than
        ' once.
        AddHandler bd.AddTypeEvent, AddressOf AddEmbedEvent
        AddHandler bd.UpdateTypeEvent, AddressOf EditEmbedEvent

        ' The chooser link and AddOneEvent apply only when adding a new event. Editing reuses the
        ' dialog without them, and the removal below keeps to the same condition.
        If Not edit Then
            AddHandler bd.ShowEventChooser, AddressOf Me.ShowEventChooser
            bd.AddOneEvent()
        End If

        bd.ShowTypedDialog(e)

        If Not edit Then
            RemoveHandler bd.ShowEventChooser, AddressOf Me.ShowEventChooser
        End If

        RemoveHandler bd.AddTypeEvent, AddressOf AddEmbedEvent
        RemoveHandler bd.UpdateTypeEvent, AddressOf EditEmbedEvent

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	AddEmbedEvent	(Sub)
    ''' 
    ''' Description	:	Add Event, proceed an incrustation or a link
    ''' 
    ''' Arguments	:	* e (Events.baseEvent)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 25/10/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub AddEmbedEvent(ByVal e As raltadex.Events.BaseEvent)
        ' A new event always starts at the current timeline position, whatever begin value the
        ' dialog put on it.
        e.Begin = ApplicationProxy.GetInstance().CurrentPosition
        ApplicationProxy.GetInstance().AddEvent(e)
    End Sub 'AddEmbedEvent 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EditEmbedEvent	(Sub)
    ''' 
    ''' Description	:	Replaces the first event with the second in the events collection
    ''' 
    ''' Arguments	:	* oldE (Events.baseEvent)
    '''                 * newE (Events.baseEvent)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 19/01/2005      The procedure do not refer
    '''                                 any more on the events
    '''                                 dialog to assume that it
    '''                                 updates this dialog.
    ''' -----------------------------------------------------------------------------
    Private Sub EditEmbedEvent(ByVal oldE As raltadex.Events.BaseEvent, ByVal newE As raltadex.Events.BaseEvent)
        ApplicationProxy.GetInstance().updateEvent(oldE, newE)
    End Sub 'EditEmbedEvent 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton3_Click	(Sub)
    ''' 
    ''' Description	:	To call the deletion of an event
    ''' 
    ''' Arguments	: * sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 19/01/2005      Avoid the system to set
    '''                                 the events dialog in add
    '''                                 state
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteEvent_Button.Click

        ApplicationProxy.GetInstance().DelEvent()
        Me.Focus()

    End Sub 'EventButton3_Click 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	BrowserVideo1_topChanged	(Sub)
    ''' 
    ''' Description	:	Current event changed
    ''' 
    ''' Arguments	:	* e (Events.baseEvent)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 25/10/2005      Allows to work with
    '''                                 the new style dialog box
    '''               : 19/01/2005      Avoid the system to set
    '''                                 the events dialog to the
    '''                                 current event
    ''' -----------------------------------------------------------------------------
    Private Sub BrowserVideo1_topChanged(ByRef e As raltadex.Events.BaseEvent) Handles BrowserVideo1.topChanged, EventListGrid1.topChanged

        ApplicationProxy.GetInstance().CurrentEvent = e

        Dim it As IEnumerator

        it = e.Dependencies.GetEnumerator

        While it.MoveNext
        End While

    End Sub 'BrowserVideo1_topChanged 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	BrowserVideo1_eventMoved	(Sub)
    ''' 
    ''' Description	:	Action done when an event is moved on the time line
    ''' 
    ''' Arguments	:	* e (Events.BaseEvent)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/04/2004]	Created
    '''               : 02/11/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub BrowserVideo1_eventMoved(ByRef e As raltadex.Events.BaseEvent) Handles BrowserVideo1.eventMoved

        If timeBeforeMove <> -1 And 0 Then
            ApplicationProxy.GetInstance().MoveEvent(e, timeBeforeMove)
        End If

        ' After the drag the event is stored again under its name and made current, so the list
        ' and the editing controls see the final position.
        ApplicationProxy.GetInstance().Events.UpdateEventByName(e)
        ApplicationProxy.GetInstance().CurrentEvent = e

        ' The layout preview is redrawn at the event's new start so the overlay shown matches the
        ' moved event.
        LayoutDisplayer3.mCurrentPosition = e.Begin
        LayoutDisplayer3.redraw()

        ' Clearing the recorded start time lets the next drag capture its own starting point in
        ' BrowserVideo1_eventMoving.
        timeBeforeMove = -1

    End Sub 'BrowserVideo1_eventMoved 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	BrowserVideo1_eventMoving	(Sub)
    ''' 
    ''' Description	:	The method that has to be done when an event is moving,
    '''                 we avoid to overwrite a link or an incrustation when moving
    '''                 an event.
    ''' 
    ''' Arguments	:	* e (BaseEvent)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : 07/12/2005      Created
    ''' -----------------------------------------------------------------------------
    Private Sub BrowserVideo1_eventMoving(ByRef e As raltadex.Events.BaseEvent, ByVal currentTime As Double) Handles BrowserVideo1.eventMoving

        Dim manager As raltadex.Application.ApplicationProxy = ApplicationProxy.GetInstance
        Dim length As Double
        Dim ev, event2 As Raltadex.Events.BaseEvent
        Dim isMovingToTheRight, isMovingToTheLeft As Boolean
        Dim enumerator As IEnumerator

        isMovingToTheRight = True : isMovingToTheLeft = True

        ' URL events and events whose length is -1 are checked by their start point only, so only
        ' their begin time is held inside the video.
        If e.Length <> -1 And Not TypeOf (e) Is Events.URLEvent Then
            length = e.Length
        Else
            length = 0
        End If

        ' The start time of a drag is recorded only on the first moving notification. -1 means no
        ' drag is in progress, and eventMoved sets it back to -1 when the drag ends.
        If timeBeforeMove = -1 Then
            timeBeforeMove = e.Begin
        End If

        ev = e

        ' if the event is a hide event, we've to do as if we are moving the 
        ' corresponding event.
        If TypeOf (e) Is Events.HideEvent Then
            ' A hide event is treated as the event it hides, so the layer and identity checks
            ' below compare against the shown event and not the hide marker.
            ev = manager.Events.GetEventByName(CType(e, Events.HideEvent).getHiddenEventName)
        End If

        ' if the event is out of video, we are done
        If Math.Abs(currentTime + length) >= manager.VideoFileLength Then isMovingToTheRight = False

        ' Check if the event is moving over an url or an incrustation

        ' check for te right first
        enumerator = manager.Events.GetEnumeratorWithPredicate(New raltadex.CollectionUtil.BeginsAfterTimePredicate(New raltadex.CollectionUtil.Predicate, e.Begin))

        While enumerator.MoveNext

            event2 = CType(enumerator.Current, Events.BaseEvent)

            ' Hide events found in the collection are also resolved to the events they hide, which
            ' is what lets event2 Is ev match a moving event's own hide event.
            If TypeOf (CType(enumerator.Current, Events.BaseEvent)) Is Events.HideEvent Then
                event2 = manager.Events.GetEventByName(CType(enumerator.Current, Events.HideEvent).getHiddenEventName)
            End If

            ' check if the event is an url event
            If TypeOf (ev) Is Events.URLEvent And TypeOf (event2) Is Events.URLEvent Then

                ' in that case, if the two events are on the same layer, then
                ' the moving event cannot move over the other event on the right
                If (CType(event2, Events.URLEvent).Layer.Equals(CType(ev, Events.URLEvent).Layer)) Then

                    ' if it is the same event, we stop the moving of the event
                    ' if it is overalapping the other event
                    If event2 Is ev Then ' the same event

                        ' The only case that blocks on the right is when a later event resolves to
                        ' the moving event itself. For a URL event that later event is its own
                        ' hide event, so the start cannot be dragged to within 0.01 s of, or past,
                        ' the point where it is hidden.
                        If currentTime + 0.01 >= enumerator.Current.Begin Then
                            isMovingToTheRight = False ' don't want to move
                            Exit While
                        End If

                    End If

                    'if the event are not the same
                Else

                    If Math.Abs(currentTime - enumerator.Current.Begin) <= 1 Then
                    End If

                End If

            Else   ' This event is not an url event

                If TypeOf (e) Is Events.IncrustationEvent Or TypeOf (e) Is Events.TextIncrustationEvent Then

                    ' if the event is out of video, we are done
                    If currentTime + length >= manager.VideoFileLength Then
                        isMovingToTheRight = False
                    End If

                End If 'If IsTypeOf(e)

            End If 'If IsTypeOf(ev)

        End While 'While enumerator.MoveNext

        ' check for the left mouvement
        enumerator = manager.Events.GetEnumeratorWithPredicate(New raltadex.CollectionUtil.BeginsBeforeTimePredicate(New raltadex.CollectionUtil.Predicate, e.Begin))

        While enumerator.MoveNext

            event2 = CType(enumerator.Current, Events.BaseEvent)

            If TypeOf (CType(enumerator.Current, Events.BaseEvent)) Is Events.HideEvent Then
                event2 = ApplicationProxy.GetInstance().Events.GetEventByName(CType(enumerator.Current, Events.HideEvent).getHiddenEventName)
            End If

            ' check if the event is an url event
            If TypeOf (ev) Is Events.URLEvent And TypeOf (event2) Is Events.URLEvent Then

                ' in that case, if the two events are on the same layer, then
                ' the moving event cannot move over the other event on the left
                If (CType(event2, Events.URLEvent).Layer.Equals(CType(ev, Events.URLEvent).Layer)) Then

                    ' if it is the same event, we stop the moving of the event
                    ' if it is overalapping the other event
                    If event2 Is ev Then ' the same event

                        ' The mirror of the right-hand check. When a hide event is dragged, ev is
                        ' the URL event it hides, and that event appears among the earlier ones.
                        ' The hide event therefore cannot reach within 0.01 s of the start of the
                        ' event it hides.
                        If currentTime - 0.01 <= enumerator.Current.Begin Then
                            isMovingToTheLeft = False ' don't want to move
                            Exit While
                        End If

                    End If

                    'if the event are not the same
                Else

                    If Math.Abs(currentTime - enumerator.Current.Begin) <= 1 Then
                    End If

                End If

            Else   ' This event is not an url event

                If TypeOf (e) Is Events.IncrustationEvent Or TypeOf (e) Is Events.TextIncrustationEvent Then

                    ' if the event is out of video, we are done
                    If currentTime < 0 Then
                        isMovingToTheLeft = False
                    End If

                End If 'If IsTypeOf(e)

            End If 'If IsTypeOf(ev)

        End While 'While enumerator.MoveNext

        ' The move is applied only when neither direction was blocked. Otherwise the event stays
        ' at its last accepted position and this step of the drag has no effect.
        If isMovingToTheRight And isMovingToTheLeft Then
            manager.MoveEvent(e, currentTime)
        End If

    End Sub 'BrowserVideo1_eventMoving

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton1_Click	(Sub)
    ''' 
    ''' Description	:	Calls the move on the previous event 
    ''' 
    ''' Arguments	:	* sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 30/11/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ApplicationProxy.GetInstance().PreviousEvent()
        Me.Focus()

    End Sub 'EventButton1_Click 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton4_Click	(Sub)
    ''' 
    ''' Description	:	Calls the move to the next event
    ''' 
    ''' Arguments	: * sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 30/11/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ApplicationProxy.GetInstance().NextEvent()
        Me.Focus()

    End Sub 'EventButton4_Click 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton5_Click	(Sub)
    ''' 
    ''' Description	:	Event dialog filled up with current event data
    ''' 
    ''' Arguments	:	* sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 25/10/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditEvent_Button.Click

        Dim event1 As Raltadex.Events.BaseEvent = ApplicationProxy.GetInstance().Events.currentEvent
        Dim bd As BaseDialog
        Dim e2 As raltadex.FileDialog.BaseEventDialog

        ' The edit position is set to the event's start before its dialog opens.
        ApplicationProxy.GetInstance().UpdateEditEventCurrentPosition(event1.begin)

        e2 = mEventChooser.getCorrespondingEventDialog(event1)
        bd = mEventChooser.getCorrespondingDialogBox(event1)

        ' When no dialog matches the event type, nothing opens.
        If Not IsNothing(bd) Then
            bd.EditEvent(event1)
            ShowTypedDialog(e2, bd, True)
        End If

        Me.Focus()

    End Sub 'EventButton5_Click 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton10_Click	(Sub)
    ''' 
    ''' Description	:	Preview of current scale
    ''' 
    ''' Arguments	:	* sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 25/10/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewEvent_Button.Click

        Preview()
        Me.Focus()

    End Sub 'EventButton10_Click

    Private Sub Preview()

        ' The target audience is saved and put back after the preview, so choosing fast preview
        ' does not carry over into a later publish.
        Dim ta As raltadex.Job.EncodingJobProxy.AudienceType = ApplicationProxy.GetInstance().TargetAudience

        If FastPreview_CheckBox.Checked Then
            ApplicationProxy.GetInstance().TargetAudience = raltadex.Job.EncodingJobProxy.AudienceType._FAST_PREVIEW
        End If

        ApplicationProxy.GetInstance().Preview()
        ApplicationProxy.GetInstance().TargetAudience = ta

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	BrowserVideo1_valueChanged	(Sub)
    ''' 
    ''' Description	:	Moves the video to the right position
    ''' 
    ''' Arguments	:	* e (Double)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    ''' -----------------------------------------------------------------------------
    Private Sub BrowserVideo1_valueChanged(ByVal value As Double) Handles BrowserVideo1.valueChanged

        ' Seeking is ignored while no file is loaded in the event player.
        If EventVideoPlane.fileName <> "" Then
            BrowserVideo1.value = value
            EventVideoPlane.DoGoto(value)
            ApplicationProxy.GetInstance().CurrentPosition = value
            ' The preview is placed at the position the player reports after the seek, which may
            ' differ from the requested value.
            LayoutDisplayer3.mCurrentPosition = EventVideoPlane.currentPosition
            LayoutDisplayer3.redraw()
        End If

    End Sub 'BrowserVideo1_valueChanged 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton6_Click	(Sub)
    ''' 
    ''' Description	:	Read Button behaviour
    ''' 
    ''' Arguments	: * sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 25/10/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Play_Button.Click, Play_Button1.Click

        EventVideoPlane.DoPlay()
        Me.Focus()

    End Sub 'EventButton6_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton7_Click	(Sub)
    ''' 
    ''' Description	:	Pause Button behaviour
    ''' 
    ''' Arguments	: * sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 25/10/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pause_Button.Click, Pause_Button1.Click

        EventVideoPlane.DoPause()
        Me.Focus()

    End Sub 'EventButton7_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	EventButton8_Click	(Sub)
    ''' 
    ''' Description	:	Stop Button behaviour
    ''' 
    ''' Arguments	: * sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 25/10/2005      Allows to work with
    '''                                 the new style dialog box
    ''' -----------------------------------------------------------------------------
    Private Sub EventButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Stop_Button.Click, Stop_Button1.Click

        EventVideoPlane.DoStop()
        Me.Focus()

    End Sub 'EventButton8_Click

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	LocalFolder_Click	(Sub)
    ''' 
    ''' Description	:	Folder browsing
    ''' 
    ''' Arguments	: * sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    '''               : 08/02/2005      Correction SF985814.
    '''                                 If dialog is cancelled,
    '''                                 the current project directories
    '''                                 are not modified.
    ''' -----------------------------------------------------------------------------
    Private Sub LocalFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Settings_PersonalizedButton.Click

        If PublishRadioButton1.Checked Then
            ' if the current selected path is empty
            If mDirectoryChooser.SelectedPath = "" Then
                ' The first browse starts in the default folder under the user's personal folder.
                mDirectoryChooser.SelectedPath = (New clsFolderBrowser).getSpecialFolder(Me.Handle, clsFolderBrowser.CSIDL.PERSONAL, False) + "\" + WEBTVPRODUCER_DEFAULTPATH
            End If

            ' A cancelled dialog leaves the folder and project name unchanged.
            If mDirectoryChooser.ShowDialog() = DialogResult.OK Then

                ApplicationProxy.GetInstance().LocalFolderName = mDirectoryChooser.SelectedPath
                ' The chosen path is split at its last separator. For example, D:\Work\Show1 gives
                ' the folder D:\Work and the project name Show1.
                Dim tmp As String = System.IO.Path.GetDirectoryName(ApplicationProxy.GetInstance().LocalFolderName)
                ApplicationProxy.GetInstance().ProjectName = System.IO.Path.GetFileName(ApplicationProxy.GetInstance().LocalFolderName)
                PublishDestinationFolderTextBox.Text = ApplicationProxy.GetInstance().ProjectName
                ApplicationProxy.GetInstance().LocalFolderName = tmp
            End If
        ElseIf PublishRadioButton2.Checked Then
            mDestinationDialog.ShowDialog()
        End If
        Me.Focus()

    End Sub 'LocalFolder_Click 

    ''' <summary>
    ''' The project name follows the box each time the box is validated.
    ''' </summary>
    Private Sub PublishDestinationFolderTextBox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PublishDestinationFolderTextBox.Validated

        ApplicationProxy.GetInstance().ProjectName = PublishDestinationFolderTextBox.Text

    End Sub 'PublishDestinationFolderTextBox_Validated 

    ''' -----------------------------------------------------------------------------
    ''' Procedure	:	Publish_PersonalizedButton_Click	(Sub)
    ''' 
    ''' Description	:	Publication and/or encoding
    ''' 
    ''' Arguments	: * sender (System.Object)
    '''               * e (System.EventArgs)
    ''' 
    ''' Used by	    : -
    ''' 
    ''' History	    : [??/??/2004]	Created
    ''' -----------------------------------------------------------------------------
    Private Sub Publish_PersonalizedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Publish_PersonalizedButton.Click

        ' The project name is read again from the box so publishing uses its current text, even if
        ' its Validated event has not run.
        ApplicationProxy.GetInstance().ProjectName = PublishDestinationFolderTextBox.Text
        publish()

    End Sub 'Publish_PersonalizedButton_Click

    Private Sub publish()

        ' if the application local directory is not yet set
        If ApplicationProxy.GetInstance().LocalFolderName = "" Then
            ApplicationProxy.GetInstance().LocalFolderName = (New clsFolderBrowser).getSpecialFolder(Me.Handle, clsFolderBrowser.CSIDL.PERSONAL, False) & "\" & WEBTVPRODUCER_DEFAULTPATH
        End If

        ApplicationProxy.GetInstance().Publish()

        Me.Focus()
    End Sub

    Private Sub TwoPassCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoPassCheckBox.CheckedChanged

        ApplicationProxy.GetInstance().EncodingJobProxy.enableTwoPasses = TwoPassCheckBox.Checked

    End Sub 'TwoPassCheckBox_CheckedChanged

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim resourceArray As Array
        Dim e2 As IEnumerator

        resourceArray = GetListOfEmbeddedResources()

        e2 = resourceArray.GetEnumerator
        While e2.MoveNext
            MsgBox(e2.Current)
        End While

    End Sub

    Public Function GetListOfEmbeddedResources() As Array

        ' Only the names of resources embedded in the assembly that contains this code are
        ' returned, not their contents.
        Return Assembly.GetExecutingAssembly.GetManifestResourceNames()

    End Function

    Private Sub Step2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Step2Button.Click, Next_Step2Button.Click
        ' Step 2 opens only while settings are enabled. The events item is updated before its
        ' panel is brought to the front.
        If ApplicationProxy.GetInstance().ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
            UpdateItem(ApplicationState.ItemType.Events)

            SetPanelsAndPanelTabButtonsStates(False, True, False, False)
            Step2Panel.BringToFront()
        End If
        Me.Focus()
    End Sub

End Class 'MainWindow
