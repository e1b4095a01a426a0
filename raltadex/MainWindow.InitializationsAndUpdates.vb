' Sets up the main window's skinned buttons and panel backgrounds at start-up, and implements the
' observer callback that keeps the controls in step with the application state. UpdateItem
' receives one item type and reads only that item's properties from the ApplicationProxy
' singleton. It uses them to enable buttons, fill fields, reload the timeline or show and hide the
' progress overlay. When no project is open (the Menu1 "SettingsEnabled" flag is false), ResetGUI
' clears every field. While the progress overlay is visible, EnableStepButtonsAndProjectButtons
' locks navigation, and it unlocks it again when the overlay is hidden. The help, add-event, load
' and save handlers all go through the same proxy or through modal dialogs.
Imports System.ComponentModel
Imports raltadex.Application

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements Application.Observer

    'initializations
    Private Sub Initializations()
        ' ResetGUI also calls InitializeAudienceComboBox, which fills the audience list only while
        ' it holds fewer than two items.
        InitializeAudienceComboBox()
        ' Panel images are loaded last. Any load failure is swallowed inside
        ' InitializePanelImages, so it cannot stop the audience list or the buttons that are set
        ' up before it.
        InitializePersonalizedButtons()
        InitializePanelImages()
    End Sub

    'initialize all the panels images
    Private Sub InitializePanelImages()

        ' The base name is joined with a screen folder and a two-digit screen suffix. For example,
        ' screen 02 gives .\Graphics\Screen02\Formulaire02 followed by GRAPHICS_EXTENSION.
        Dim panelImageName As String = "Formulaire"
        ' All four loads share one Try with an empty Catch. If one file throws, the loads after it
        ' are skipped, and those panels keep the background they already had.
        Try
            ' The paths are written with backslashes and converted to the platform's directory
            ' separator. Image.FromFile resolves them against the current working directory, not
            ' the executable's folder.
            Step1Panel.BackgroundImage = System.Drawing.Image.FromFile((".\Graphics\Screen01\" & panelImageName & "01" & GRAPHICS_EXTENSION).Replace("\"c, System.IO.Path.DirectorySeparatorChar))
            Panel1.BackgroundImage = System.Drawing.Image.FromFile((".\Graphics\Screen02\" & panelImageName & "02" & GRAPHICS_EXTENSION).Replace("\"c, System.IO.Path.DirectorySeparatorChar))
            ' The timeline background uses a fixed .png file name instead of the shared base name
            ' and GRAPHICS_EXTENSION.
            BrowserVideo1.BackgroundImage = System.Drawing.Image.FromFile((".\Graphics\Screen03\browser_video.png").Replace("\"c, System.IO.Path.DirectorySeparatorChar))
            DestinationAndClipInfoPanel.BackgroundImage = System.Drawing.Image.FromFile((".\Graphics\Screen04\" & panelImageName & "04" & GRAPHICS_EXTENSION).Replace("\"c, System.IO.Path.DirectorySeparatorChar))
        Catch
        End Try
    End Sub


    'initializations for the personalized buttons
    Private Sub InitializePersonalizedButtons()

        ' The setImages calls below are grouped by folder. Each group comes right after a
        ' setImagesRessourcesInformations call that names that group's folder, so moving a call to
        ' another group pairs its image name with a different folder.
        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Interface\Boutons\", GRAPHICS_EXTENSION)
        ' The window-control buttons pass GRAPHICS_BUTTON_STATE_OFF as the fourth argument with
        ' empty strings around it. The menu buttons further down pass it as the second argument
        ' instead.
        Minimize_PersonalizedButton.setImages("bouton_hide_app", "", "", GRAPHICS_BUTTON_STATE_OFF, Nothing)

        Quit_PButton.setImages("bouton_close_app", "", "", GRAPHICS_BUTTON_STATE_OFF, Nothing)
        ShowHideBar_PersonalizedButton.setImages("bouton_show_bar", "", "", GRAPHICS_BUTTON_STATE_OFF, Nothing)

        ' The event chooser's own close button uses the same folder but a separate, shorter image.
        mEventChooser.Quit_PButton.setImages("bouton_close_app_shorter", "", "", GRAPHICS_BUTTON_STATE_OFF, Nothing)

        ' The folder is set again to the value it already holds, so the menu buttons below still
        ' pair with the Boutons folder.
        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Interface\Boutons\", GRAPHICS_EXTENSION)
        'Menu project state buttons
        NewProject_Button.setImages("boutons_haut_01", GRAPHICS_BUTTON_STATE_OFF, "", "", Nothing)
        LoadProject_Button.setImages("boutons_haut_02", GRAPHICS_BUTTON_STATE_OFF, "", "", Nothing)
        SaveProject_Button.setImages("boutons_haut_03", GRAPHICS_BUTTON_STATE_OFF, "", "", Nothing)
        HelpProject_Button.setImages("boutons_haut_04", GRAPHICS_BUTTON_STATE_OFF, "", "", Nothing)

        'Menu steps state buttons
        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Interface\Onglets\", GRAPHICS_EXTENSION)

        ' Tab buttons take a sixth state argument. Their positions are chained: Step1 sits at 8,
        ' and each later tab starts where the previous one ends. With tabs 100 wide, for example,
        ' they land at 8, 108, 208 and 308.
        Step1Button.setImages("onglet_01", GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)
        Step1Button.Left = 8

        Step2Button.setImages("onglet_02", GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)
        ' Each Left is computed after the previous tab's setImages call, so it uses that tab's
        ' Width as it stands at this point.
        Step2Button.Left = Step1Button.Left + Step1Button.Width

        Step3Button.setImages("onglet_03", GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)
        Step3Button.Left = Step2Button.Left + Step2Button.Width

        Step4Button.setImages("onglet_04", GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)
        Step4Button.Left = Step3Button.Left + Step3Button.Width

        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Interface\Boutons\", GRAPHICS_EXTENSION)
        ' All three "next step" buttons use the same image name and the same states, with OFF
        ' repeated as the fifth argument.
        Next_Step2Button.setImages("bouton_NextStep", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF)
        Next_Step3Button.setImages("bouton_NextStep", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF)
        Next_Step4Button.setImages("bouton_NextStep", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF)


        'the player's buttons
        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen03\Player\", GRAPHICS_EXTENSION)
        ' The first set of player buttons. Further down, two more sets reuse the same image names
        ' from the same folder.
        VideoButton_Play.setImages("Player_ButtonPlay", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        VideoButton_Stop.setImages("Player_ButtonStop", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        VideoButton_Pause.setImages("Player_ButtonPause", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)

        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen02\Boutons\", GRAPHICS_EXTENSION)
        Browse_PersonalizedButton.setImages("bouton_Browse", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)


        ' The folder must be switched back to Player here, because the Browse button just above
        ' changed it to the Screen02 buttons folder.
        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen03\Player\", GRAPHICS_EXTENSION)
        Play_Button.setImages("Player_ButtonPlay", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        Stop_Button.setImages("Player_ButtonStop", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        Pause_Button.setImages("Player_ButtonPause", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)

        ' The layout and video tab buttons pass ON for both the third and fourth states and, like
        ' the step tabs, take a sixth argument.
        LayoutTab_Button.setImages("Player_OngletLayout", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)
        VideoTab_Button.setImages("Player_OngletVideo", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)

        ' A second copy of the player controls and tabs, given exactly the same images as the set
        ' above.
        Play_Button1.setImages("Player_ButtonPlay", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        Stop_Button1.setImages("Player_ButtonStop", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        Pause_Button1.setImages("Player_ButtonPause", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)

        LayoutTab_Button1.setImages("Player_OngletLayout", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)
        VideoTab_Button1.setImages("Player_OngletVideo", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_ON, GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_ON)


        ' The timeline editing buttons for adding, editing, previewing, deleting and hiding
        ' content, plus zoom, all come from the Screen03 buttons folder.
        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen03\Boutons\", GRAPHICS_EXTENSION)
        AddEvent_Button.setImages("bouton_AddContent", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        EditEvent_Button.setImages("bouton_EditContent", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        PreviewEvent_Button.setImages("bouton_Preview", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        DeleteEvent_Button.setImages("bouton_DeleteContent", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        HideEvent_Button.setImages("bouton_HideContent", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)

        ZoomIn_Button.setImages("bouton_ZoomIncrease", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)
        ZoomOut_Button.setImages("bouton_ZoomDecrease", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)

        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen03\EventChooser\Boutons\", GRAPHICS_EXTENSION)
        ' The event chooser's type buttons pass the CLICK state for both the third and fourth
        ' arguments, whereas the other button groups put OVER in the fourth.
        mEventChooser.BasicEventButton1.setImages("1_CallUrl", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)
        mEventChooser.BasicEventButton2.setImages("1_CallJavascript", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)

        mEventChooser.MultimediaEventButton1.setImages("2_ShowFlash", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)
        mEventChooser.MultimediaEventButton2.setImages("2_ShowPicture", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)

        mEventChooser.TextEventButton2.setImages("3_ShowPDF", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)
        mEventChooser.TextEventButton3.setImages("3_ShowHTML", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)
        mEventChooser.HilightTextEventButton.setImages("3_HilightHtml", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)

        mEventChooser.IncrustationEventButton1.setImages("4_IncrustImage", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)
        mEventChooser.IncrustationEventButton2.setImages("4_IncrustText", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_CLICK, Nothing)

        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen03\Timeline\", GRAPHICS_EXTENSION)
        ' The timeline's horizontal cursor is skinned the same way as a button, using the Timeline
        ' folder.
        BrowserVideo1.Cursor1.setImages("Scrollbar_Horizontal", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)


        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen04\Boutons\", GRAPHICS_EXTENSION)
        Settings_PersonalizedButton.setImages("bouton_Settings", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF)
        Publish_PersonalizedButton.setImages("bouton_Publish", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, GRAPHICS_BUTTON_STATE_OFF)
        ' The folder is set again to the same value before the progress bar's cancel button, so
        ' that call does not depend on the lines above it.
        PersonalizedButton.setImagesRessourcesInformations(".\Graphics\Screen04\Boutons\", GRAPHICS_EXTENSION)
        mProgressBar.PersonalizedButton1.setImages("bouton_Cancel", GRAPHICS_BUTTON_STATE_OFF, GRAPHICS_BUTTON_STATE_CLICK, GRAPHICS_BUTTON_STATE_OVER, Nothing)

    End Sub

    'help button event
    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpProject_Button.Click, HelpItem.Click
        ' Focus is returned to the main window after the help viewer has been opened.
        ShowWebTvHelp()
        Me.Focus()
    End Sub

    'method to open the help
    Private Sub ShowWebTvHelp()
        ' Help.ShowHelp opens the file at HELP_INDEX_FILE_PATH with this form as the parent
        ' window.
        Help.ShowHelp(Me, HELP_INDEX_FILE_PATH)
    End Sub

#Region " Step 2 (Events) GUI Handling "

    'event for the adding event button
    Private Sub AddEvent_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddEvent_Button.Click
        ' Focus comes back to the window only after AddEvent returns, which is after the chooser
        ' dialog has closed.
        AddEvent() 'adds a new event
        Me.Focus()
    End Sub
    'prepare the event chooser to add an event in the current position (playhead position)
    Private Sub AddEvent()

        'We need to be sure that the event chooser is well configurated before showing it (default state to the first one for example)
        ' The timeline cursor, which the arrow keys, playback and Edit move apart from CurrentPosition.
        ApplicationProxy.GetInstance.UpdateEventChooserState(BrowserVideo1.value)
        'Begin the event addition, and show the event selector

        'check if this position is available for an event
        If ApplicationProxy.GetInstance().IsPositionOk(New raltadex.Events.BaseEvent("", ApplicationProxy.GetInstance.CurrentPosition, -1.0)) = True Then
            ' ShowDialog is modal, so AddEvent does not return until the event chooser is closed.
            mEventChooser.ShowDialog()
        Else
            mEventChooser.ShowDialog()
        End If

    End Sub

#End Region

#Region " Step 4 (Settings) GUI Handling "
    'event for the project destinationfolder button
    Private Sub PublishButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Start a copy of the project, with the new settings of the project
        mDestinationDialog.ShowDialog()
        ' The destination dialog is modal, so focus is restored only after it closes.
        Me.Focus()
    End Sub
#End Region

#Region "UI update / IObservator"

    'update the gui following which part of the application is updated
    Public Sub UpdateItem(ByVal T As Application.ApplicationState.ItemType) Implements Application.Observer.UpdateItem
        'to increase perfs, we execute the modifications that are not displayed immediately, then display everything right after
        Dim lApp As ApplicationProxy = ApplicationProxy.GetInstance()
        ' ResumeLayout(False) turns layout back on without running pending layout requests now.
        ' The ResumeLayout(True) at the end then applies all of them at once, after every property
        ' has been changed.
        Me.ResumeLayout(False)
        ' Each call handles a single item type. A type with no Case here only gets the final
        ' ResumeLayout.
        Select Case T
            Case Application.ApplicationState.ItemType.Menu1

                ' When no project is open, the fields are cleared first, and then the menu buttons
                ' take their flags from the state.
                If Not lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
                    ResetGUI()
                End If
                NewProject_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "NewEnabled")
                LoadProject_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "LoadEnabled")
                SaveProject_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "SaveEnabled")
                Me.Step2Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "SettingsEnabled")
                ' The first panel argument is the negation of the "VideoSettingsEnabled" flag and
                ' the second is the flag itself. Without a video, the first argument is True and
                ' the second is False.
                SetPanelsAndPanelTabButtonsStates(Not lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled"), lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled"), False, False)

            Case Application.ApplicationState.ItemType.LayoutSettings

                ' Each radio button is checked only when the current layout equals its type. A
                ' layout outside these five leaves all of them unchecked.
                Webtvsite_LayoutRadioButton2.Checked = (lApp.Layout = raltadex.Layout.LayoutCollection.LayoutType._h2_1)
                Videoblog_LayoutRadioButton3.Checked = (lApp.Layout = raltadex.Layout.LayoutCollection.LayoutType._v2_1)
                Webtvportal_LayoutRadioButton1.Checked = (lApp.Layout = raltadex.Layout.LayoutCollection.LayoutType._2_2)
                Slideshow_LayoutRadioButton1.Checked = (lApp.Layout = raltadex.Layout.LayoutCollection.LayoutType._h1_1)
                Basicrichmedia_LayoutRadioButton2.Checked = (lApp.Layout = raltadex.Layout.LayoutCollection.LayoutType._h1_2)
                ' setLayoutState runs after the layout radio buttons have been updated, so it sees
                ' the new checks.
                setLayoutState()
                x800x600_LayoutRadioButton.Checked = (lApp.PresentationSize = Application.Project.PresentationSizeType._800x600)
                x1024x768_LayoutRadioButton.Checked = (lApp.PresentationSize = Application.Project.PresentationSizeType._1024x768)
                x1280x1024_LayoutRadioButton.Checked = (lApp.PresentationSize = Application.Project.PresentationSizeType._1280x1024)
                ' SelectedIndex is the numeric value of the audience enum, so the combo's item
                ' order must match AudienceType. For example, a value of 2 selects the third item.
                ' The fast-preview audience leaves the current selection unchanged.
                If Not (lApp.TargetAudience = Job.EncodingJobProxy.AudienceType._FAST_PREVIEW) Then
                    Audience_ComboBox.SelectedIndex = lApp.TargetAudience
                End If

            Case Application.ApplicationState.ItemType.VideoSettings
                ' One flag, "VideoSettingsEnabled", drives navigation to steps 3 and 4 and the
                ' three video player buttons.
                Step3Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled")
                Next_Step3Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled")

                Me.Step4Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled")
                Next_Step4Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled")
                VideoButton_Play.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled")
                VideoButton_Pause.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled")
                VideoButton_Stop.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsEnabled")

                ' The output size fields and the aspect-ratio box follow a separate flag,
                ' "VideoSettingsVideoEnabled".
                VideoTextBox1.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsVideoEnabled")
                VideoTextBox2.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsVideoEnabled")
                VideoCheckBox1.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.VideoSettings, "VideoSettingsVideoEnabled")

                If lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
                    ' The plane and the file text box are updated only when the file name differs,
                    ' so a repeated update does not reassign the same video.
                    If Not (VideoVideoPlane.fileName = lApp.VideoFileName) Then
                        VideoVideoPlane.fileName = lApp.VideoFileName
                        VideoFileTextBox.Text = lApp.VideoFileName
                    End If
                    ' Width, height and the aspect flag are read back from the proxy on every
                    ' update while a project is open. The numbers are converted to text
                    ' implicitly.
                    VideoTextBox1.Text = lApp.OutputVideoWidth
                    VideoTextBox2.Text = lApp.OutputVideoHeight
                    VideoCheckBox1.Checked = lApp.OutputVideoMaintainAspectRatio
                End If

            Case Application.ApplicationState.ItemType.PublicationSettings
                PublishRadioButton1.Checked = (lApp.PublicationTarget = Application.Project.PublicationType.Local)
                PublishRadioButton2.Checked = (lApp.PublicationTarget = Application.Project.PublicationType.Online)
                ' The destination folder box is read-only for a local publication and editable for
                ' an online one.
                PublishDestinationFolderTextBox.ReadOnly = (lApp.PublicationTarget = Application.Project.PublicationType.Local)
                TwoPassCheckBox.Checked = lApp.EncodingJobProxy.EnableTwoPasses
                ' Clip details and the presentation name are read back only while a project is open.
                If lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
                    ' Each clip field is read by its ClipInfoType from the proxy, and the
                    ' destination box shows the project name.
                    PublishTextBox1.Text = lApp.GetClipInfo(Job.EncodingJob.ClipInfoType.Title)
                    PublishTextBox2.Text = lApp.GetClipInfo(Job.EncodingJob.ClipInfoType.Author)
                    PublishTextBox3.Text = lApp.GetClipInfo(Job.EncodingJob.ClipInfoType.Copyright)
                    PublishTextBox4.Text = lApp.GetClipInfo(Job.EncodingJob.ClipInfoType.Keywords)
                    PublishTextBox5.Text = lApp.GetClipInfo(Job.EncodingJob.ClipInfoType.Description)
                    PublishDestinationFolderTextBox.Text = lApp.ProjectName
                End If

            Case Application.ApplicationState.ItemType.Events
                ' The edit button follows the same "PreviewEnabled" flag as the preview button.
                EditEvent_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Events, "PreviewEnabled")
                Play_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Events, "VideoControlsEnabled")
                Pause_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Events, "VideoControlsEnabled")
                Stop_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Events, "VideoControlsEnabled")
                PreviewEvent_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Events, "PreviewEnabled")
                DeleteEvent_Button.Enabled = lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Events, "DeleteEnabled")
                ' The same event collection goes to the timeline and the grid, and then the layout
                ' preview is redrawn.
                BrowserVideo1.UpdateKeys(lApp.Events)
                EventListGrid1.updateKeys(lApp.Events)
                LayoutDisplayer3.Redraw()

                ' The timeline is reset only when a video is set and it differs from the one
                ' already loaded. The range is set to 0..length before InitializeZoom so the zoom
                ' starts from the new bounds. The cursor goes back to 0 first, unzoomed, because
                ' endTime refuses a range that leaves the cursor out.
                If Not (lApp.VideoFileName = "") And Not (EventVideoPlane.fileName = lApp.VideoFileName) Then
                    ' The file name is set before EventVideoPlane.length is read, so the timeline
                    ' end matches the new video.
                    EventVideoPlane.fileName = lApp.VideoFileName
                    BrowserVideo1.DoZoomOut()
                    BrowserVideo1.value = 0
                    BrowserVideo1.beginTime = 0
                    BrowserVideo1.endTime = EventVideoPlane.length
                    BrowserVideo1.InitializeZoom()
                End If

            Case Application.ApplicationState.ItemType.Progress

                ' The first branch runs on every progress update while the overlay is visible. The
                ' else branch runs when it is hidden.
                If lApp.ApplicationState.GetProperty(Application.ApplicationState.ItemType.Progress, "ProgressVisible") Then
                    'principal state = progress bar is visible
                    If Not mProgressBar.Visible Then
                        'the progress bar just appeared
                        mProgressBar.Visible = True
                        ' Refresh forces an immediate repaint, so the overlay and its cancel
                        ' button appear at once instead of waiting for the message loop.
                        mProgressBar.PersonalizedButton1.Show()
                        mProgressBar.PersonalizedButton1.Refresh()
                        mProgressBar.Refresh()
                        Me.Refresh()
                        mProgressBar.BringToFront()
                        ' Navigation is disabled only on the transition to visible. Later updates
                        ' change only the text and the bar value.
                        EnableStepButtonsAndProjectButtons(False)
                    End If
                    mProgressBar.StatusLabel.Text = lApp.ProgressTitle & "  " & lApp.ProgressMessage
                    mProgressBar.StatusLabel.Refresh()
                    ' The ratio is scaled to the bar's maximum. With a Maximum of 100 and a ratio
                    ' of 0.37, the value is 37. A result outside the bar's range makes
                    ' ProgressBar.Value throw.
                    mProgressBar.ProgressBar1.Value = mProgressBar.ProgressBar1.Maximum * lApp.ProgressRatio
                    mProgressBar.ProgressBar1.Refresh()

                Else
                    'the progress bar just disappeared
                    mProgressBar.ProgressBar1.Value = 0
                    ' The label is set to a single space, matching the reset in ResetGUI.
                    mProgressBar.StatusLabel.Text = " "
                    mProgressBar.SendToBack()
                    Me.Refresh()
                    mProgressBar.Visible = False
                    ' Hiding the overlay switches every step and project button back on together,
                    ' whatever the individual state flags say.
                    EnableStepButtonsAndProjectButtons(True)
                End If
        End Select
        Me.ResumeLayout(True)
    End Sub


    ''' <summary>
    ''' Switches every navigation and project control as one group. The parameter defaults to True.
    ''' </summary>
    Private Sub EnableStepButtonsAndProjectButtons(Optional ByVal enabled As Boolean = True)
        Next_Step2Button.Enabled = enabled
        Next_Step3Button.Enabled = enabled
        Next_Step4Button.Enabled = enabled

        Me.Step2Button.Enabled = enabled
        Me.Step3Button.Enabled = enabled
        Me.Step4Button.Enabled = enabled

        NewProject_Button.Enabled = enabled
        LoadProject_Button.Enabled = enabled
        SaveProject_Button.Enabled = enabled
        HelpProject_Button.Enabled = enabled
        Quit_PButton.Enabled = enabled
        ShowHideBar_PersonalizedButton.Enabled = enabled

        ' Only the top-level menu items are switched. Their sub-items become unreachable while the
        ' parent is disabled. MainMenu2 is the window's menu even while the bar is hidden (Menu is
        ' then Nothing).
        For i As Integer = 0 To MainMenu2.MenuItems.Count - 1
            MainMenu2.MenuItems(i).Enabled = enabled
        Next

    End Sub

    'to stop the growing of the stack
    Private Sub PublishCanceled() Handles mProgressBar.Cancel
        ' The cancel request is sent first. The loop then polls with no wait until
        ' AxHelixProducer1.IsRunning is False, and only after that is the progress item moved to
        ' Hidden.
        ApplicationProxy.GetInstance.Cancel()
        Do

        Loop While (AxHelixProducer1.IsRunning)
        ' Hidden is the state that, when reported back through UpdateItem, takes the else branch
        ' that clears and hides the overlay.
        ApplicationProxy.GetInstance.ApplicationState.GotoState(Application.ApplicationState.ItemType.Progress, ProgressState.ProgressStateType.Hidden)

    End Sub


#End Region

#Region "Menu"

    'reset the GUI to it's original state
    Private Sub ResetGUI()

        ' Turns off the layout and video panels and refills the audience list before the fields
        ' are cleared.
        SetLayoutOrVideoPanelOn(False)
        InitializeAudienceComboBox()
        VideoVideoPlane.Reset() 'reset the reference to the video
        ' An empty collection, marked as modified, is passed to both the timeline and the grid to
        ' clear their keys.
        Dim c As New raltadex.Events.EventsCollection
        c.CollectionModified = True
        ' beginTime is set before endTime, and endTime stays one unit above it.
        BrowserVideo1.beginTime = 0
        BrowserVideo1.endTime = 1 'set it to the minimum value so it is not equal to begintime
        BrowserVideo1.UpdateKeys(c)
        EventListGrid1.updateKeys(c)
        VideoTextBox1.Text = ""
        VideoTextBox2.Text = ""
        VideoFileTextBox.Text = ""
        PublishTextBox1.Text = ""
        PublishTextBox2.Text = ""
        PublishTextBox3.Text = ""
        PublishTextBox4.Text = ""
        PublishTextBox5.Text = ""
        ' The event plane is reset separately from the video settings plane, which was reset
        ' above.
        EventVideoPlane.Reset()
        mProgressBar.ProgressBar1.Value = 0
        ' The main status label is cleared with a single space, like the progress label.
        StatusLabel.Text = " "

    End Sub

    Private Sub PictureBox1_Enabled(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub NewMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A new project is created through the proxy, and focus then returns to the window.
        ApplicationProxy.GetInstance.NewProject()
        Me.Focus()
    End Sub

    'load project
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' The current project is closed before the new one is loaded. If loading throws, the old
        ' project is already closed.
        Try
            ApplicationProxy.GetInstance.CloseProject()
            ApplicationProxy.GetInstance.LoadProject(OpenFileDialog1.FileName)

        Catch ex As Exceptions.FileMissingException
            ' The specific catch comes first. A missing-file error shows the configured text
            ' followed by the exception message on a new line, and any other error shows only the
            ' generic load-error text.
            MsgBox(mAppConfiguration.GetValue("MissingFiles.Text", GetType(String)) & ": " & vbNewLine & ex.Message)
        Catch
            MsgBox(mAppConfiguration.GetValue("LoadError.Text", GetType(String)))
        End Try


    End Sub

    'save project
    Private Function ProjectSaveAs() As Boolean
        'Only locales projects can be saved
        SaveFileDialog1.Filter = mAppConfiguration.GetValue("LoadDialog.Text", GetType(String)) & "| *.wtp"
        ' The filter pairs the configured label with the *.wtp pattern. The function returns True
        ' only when the user confirms the save dialog with OK.
        Return (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK)
    End Function

#End Region

End Class
