' Drives the main window's four-step workflow: step buttons and panels, the layout and video tabs,
' the audience choice, keyboard shortcuts, URL-event hiding, project new/load/save/exit, the menu
' bar toggle and dragging the borderless window. Most actions first check flags in the shared
' ApplicationProxy state, then call UpdateItem or ApplicationProxy methods so that the rest of the
' application follows the change. SetPanelsAndPanelTabButtonsStates is the one place that decides
' which step panel shows, and it stops or pauses the two video players as steps are left. Handlers
' end with Me.Focus so the form's KeyDown keeps receiving the shortcut keys.
Imports raltadex.Application
Imports raltadex.Job
Imports raltadex.Video
Imports raltadex.Events
Imports raltadex.Layout
Imports raltadex.Exceptions
Imports raltadex.BrowserVideo
Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements raltadex.Application.Observer

#Region "GRAPHICS STRING CST"
    ' path & extension constants
#End Region

#Region "Step Button Management"
    ''' <summary>
    ''' Only acts while the Menu1 "SettingsEnabled" flag is set; otherwise the click just returns
    ''' focus to the form.
    ''' </summary>
    Private Sub Step3Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Step3Button.Click, Next_Step3Button.Click
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
            UpdateItem(ApplicationState.ItemType.Events)
            SetPanelsAndPanelTabButtonsStates(tab3:=True)
            Step3Panel.BringToFront()

            ' The layout preview is moved to the event player's position and redrawn, so step 3
            ' opens with layout and video at the same time.
            LayoutDisplayer3.mCurrentPosition = Me.EventVideoPlane.currentPosition
            LayoutDisplayer3.Redraw()
        End If
        ' Focus goes back to the form so that its KeyDown handler keeps receiving the shortcuts.
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Same guard and refresh as step 3, without the layout sync.
    ''' </summary>
    Private Sub Step4Button_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Step4Button.Click, Next_Step4Button.Click
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
            UpdateItem(ApplicationState.ItemType.Events)
            SetPanelsAndPanelTabButtonsStates(tab4:=True)
            Step4Panel.BringToFront()
        End If
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Step 1 is entered only by its tab button.
    ''' </summary>
    Private Sub Step1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Step1Button.Click
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
            UpdateItem(ApplicationState.ItemType.Events)
            SetPanelsAndPanelTabButtonsStates(tab1:=True)
            Step1Panel.BringToFront()
        End If
        Me.Focus()
    End Sub

    ' This function set the panel visible or not and change the
    ' state (on/off) of their tabs buttons
    Private Sub SetPanelsAndPanelTabButtonsStates(Optional ByVal tab1 As Boolean = False, Optional ByVal tab2 As Boolean = False, _
    Optional ByVal tab3 As Boolean = False, Optional ByVal tab4 As Boolean = False)

        ' With all flags False the current visibilities are kept, and the rules below only settle
        ' them; ProjectLoad relies on this to refresh the buttons without changing step.
        If tab1 Or tab2 Or tab3 Or tab4 Then
            Me.Step1Panel.Visible = tab1
            Me.Step2Panel.Visible = tab2
            Me.Step3Panel.Visible = tab3
            Me.Step4Panel.Visible = tab4
        End If
        ' STEP 1
        Me.Step1Panel.Visible = Not (Me.Step2Panel.Visible Or Me.Step3Panel.Visible Or Me.Step4Panel.Visible)
        ' The step 1 button stays enabled and pushed only while step 1 shows.
        Me.Step1Button.Enabled = Me.Step1Panel.Visible
        Me.Step1Button.Pushed = Me.Step1Panel.Visible
        ' Each Next button mirrors the enabled state of the step button it leads to.
        Me.Next_Step2Button.Enabled = Me.Step2Button.Enabled
        ' STEP 2
        Me.Step2Panel.Visible = Not (Me.Step1Panel.Visible Or Me.Step3Panel.Visible Or Me.Step4Panel.Visible)
        ' Each step in turn is visible only if none of the others is. For tab3:=True (F,F,T,F) the
        ' four checks give step1 Not(F or T or F)=F, step2 Not(F or T or F)=F, step3 Not(F or F or
        ' F)=T, step4 Not(F or F or T)=F. With no flags and no panel visible, step 1 wins and the
        ' others become False.
        Me.Step2Button.Pushed = Me.Step2Panel.Visible
        Me.Next_Step3Button.Enabled = Me.Step3Button.Enabled
        'stop QF07
        If Me.Step2Panel.Visible = False Then
            ' Playback of VideoVideoPlane stops whenever step 2 is left, so it never plays behind
            ' another step.
            Me.VideoVideoPlane.DoStop()
        End If
        ' STEP 3
        Me.Step3Panel.Visible = Not (Me.Step1Panel.Visible Or Me.Step2Panel.Visible Or Me.Step4Panel.Visible)
        ' Each step button's pushed look follows its panel.
        Me.Step3Button.Pushed = Me.Step3Panel.Visible
        Me.Next_Step4Button.Enabled = Me.Step4Button.Enabled
        ' When step 3 is entered, the combo index is set from TargetAudience. Item i must
        ' therefore hold audience type i, which InitializeAudienceComboBox ensures.
        If Me.Step3Panel.Visible = False Then
            ' The step 3 player is paused rather than stopped, so that it stays at the cursor.
            Me.EventVideoPlane.DoPause()
        Else
            'QF 385: put data in audience_Combobox
            Me.Audience_ComboBox.SelectedIndex = ApplicationProxy.GetInstance.TargetAudience
        End If
        ' STEP 4
        Me.Step4Panel.Visible = Not (Me.Step1Panel.Visible Or Me.Step2Panel.Visible Or Me.Step3Panel.Visible)
        ' Step 4 is resolved last, once the other three have been settled.
        Me.Step4Button.Pushed = Me.Step4Panel.Visible
    End Sub
#End Region

#Region "Tabs Button management"
    ''' <summary>
    ''' Fills the combo only when it has fewer than two items, so repeated calls do not add
    ''' duplicates.
    ''' </summary>
    Private Sub InitializeAudienceComboBox()
        If Me.Audience_ComboBox.Items.Count < 2 Then
            Me.Audience_ComboBox.Items.Clear()

            ' Items are added in type order 0 to count-1, so an item's index equals its audience
            ' type number.
            For i As Integer = 0 To ApplicationProxy.GetInstance.EncodingJobProxy.getAudienceTypeNumber - 1
                Me.Audience_ComboBox.Items.Add(ApplicationProxy.GetInstance.EncodingJobProxy.getAudienceTypeTextValue(i))
            Next
            ' The starting text comes from the "ConnectionSpeed.Text" application setting, not
            ' from the current TargetAudience.
            Me.Audience_ComboBox.Text = (New System.Configuration.AppSettingsReader).GetValue("ConnectionSpeed.Text", System.Type.GetType("System.String"))
            UpdateItem(ApplicationState.ItemType.Events)
        End If
    End Sub

    ''' <summary>
    ''' Every selection change refreshes the Events item when settings are enabled, even when the
    ''' text maps to no type.
    ''' </summary>
    Private Sub Audience_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Audience_ComboBox.SelectedIndexChanged
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "SettingsEnabled") Then
            UpdateItem(ApplicationState.ItemType.Events)
        End If
        ' getAudienceType gives -1 for text that matches no type; only a real match is written to
        ' TargetAudience.
        If ApplicationProxy.GetInstance.EncodingJobProxy.getAudienceType(Me.Audience_ComboBox.Text) <> CType(-1, EncodingJobProxy.AudienceType) Then ' returns none if no type corresponds to the text
            ApplicationProxy.GetInstance.TargetAudience = ApplicationProxy.GetInstance.EncodingJobProxy.getAudienceType(Me.Audience_ComboBox.Text)
        End If
        ' do nothing with combobox in order to avoid to change target audience value if no type corresponds
    End Sub

    ''' <summary>
    ''' The tabs switch on hover, not on click; both copies of each tab button share the handler.
    ''' </summary>
    Private Sub LayoutLabel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayoutTab_Button.MouseHover, LayoutTab_Button1.MouseHover
        Me.SetLayoutOrVideoPanelOn()
    End Sub

    Private Sub VideoLabel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoTab_Button.MouseHover, VideoTab_Button1.MouseHover
        Me.SetLayoutOrVideoPanelOn(True)
    End Sub

    ''' <summary>
    ''' The two pairs of tab buttons are kept in step. VideoPanel1 shows for the video tab and
    ''' VideoPanel2 for the layout tab; the default of False selects the layout tab.
    ''' </summary>
    Private Sub SetLayoutOrVideoPanelOn(Optional ByVal videoPanelOn As Boolean = False)
        Me.LayoutTab_Button.Pushed = Not videoPanelOn
        Me.LayoutTab_Button1.Pushed = Not videoPanelOn
        Me.VideoTab_Button.Pushed = videoPanelOn
        Me.VideoTab_Button1.Pushed = videoPanelOn
        Me.VideoPanel1.Visible = videoPanelOn
        Me.VideoPanel2.Visible = Not videoPanelOn
    End Sub

#End Region

#Region "Event video management"
    ''' <summary>
    ''' The pos argument is not read; the position comes from EventVideoPlane.currentPosition.
    ''' </summary>
    Private Sub EventVideoPlane_PositionChanged1(ByVal pos As Double) Handles EventVideoPlane.PositionChanged
        Me.BrowserVideo1.value = Me.EventVideoPlane.currentPosition
        ' Events are added at the playhead, so the add position follows it too.
        ApplicationProxy.GetInstance.CurrentPosition = Me.BrowserVideo1.value
        ' The step 3 layout preview follows playback too.
        Me.LayoutDisplayer3.mCurrentPosition = Me.EventVideoPlane.currentPosition
        Me.LayoutDisplayer3.Redraw()
    End Sub

#End Region

#Region "Project management Menu Item & events"
    ''' <summary>
    ''' Menu item and toolbar button share one handler that calls the shared project routine.
    ''' </summary>
    Private Sub New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewProject_Button.Click, NewItem.Click
        'use button's method
        ProjectNew()
        Me.Focus()
    End Sub
    Private Sub Load_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadProject_Button.Click, OpenItem.Click
        'use button's method
        ProjectLoad()
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Puts the custom button back into its normal state once the mouse is released.
    ''' </summary>
    Private Sub LoadProject_Button_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LoadProject_Button.MouseUp
        Me.LoadProject_Button.SetNormalState()
    End Sub

    Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveProject_Button.Click, SaveItem.Click
        'use button's method
        ProjectSave()
        Me.Focus()
    End Sub
    Private Sub SaveProject_Button_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SaveProject_Button.MouseUp
        Me.SaveProject_Button.SetNormalState()
    End Sub

    ''' <summary>
    ''' Save As exists only as a menu item.
    ''' </summary>
    Private Sub SaveAsItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsItem.Click
        ProjectSaveAs()
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Both the quit button and the Exit menu item go through ProjectExit, so the form's Closing
    ''' checks still apply.
    ''' </summary>
    Private Sub Quit_PButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quit_PButton.Click, ExitItem.Click
        'use button's method
        ProjectExit()
        Me.Focus()
    End Sub
#End Region


#Region "Keyboard Shortcuts Management"
    ''' <summary>
    ''' Also receives keys from the browser control and step 3 panel, and arrow keys forwarded by
    ''' ProcessDialogKey. Every case ends with Return.
    ''' </summary>
    Private Sub keyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, BrowserVideo1.KeyDown, Step3Panel.KeyDown

        ' KeyCode holds no modifier, so Shift+Tab is told from Tab here.
        Select Case If(e.Shift And e.KeyCode = Keys.Tab, Keys.Shift Or Keys.Tab, e.KeyCode)
            ' Down and Tab select the next event, and Up and Shift+Tab the previous one, on any
            ' step.
            Case Keys.Down, Keys.Tab
                ApplicationProxy.GetInstance.NextEvent()
                Return
            Case Keys.Up, Keys.Shift Or Keys.Tab
                ApplicationProxy.GetInstance.PreviousEvent()
                Return
            ' Moves the cursor by 0.05 in BrowserVideo1's value units. For example, 3.20 becomes
            ' 3.25, then the same value-changed handler used for cursor drags runs.
            Case Keys.Right
                If Me.Step3Panel.Visible Then
                    ' Cursor and time label are refreshed at once rather than on the next paint.
                    ' Arrow moves apply only on step 3. The video and the add position then go to
                    ' the cursor, as after a drag of the cursor.
                    BrowserVideo1.value = BrowserVideo1.value + 0.05
                    BrowserVideo1_valueChanged(BrowserVideo1.value)
                    BrowserVideo1.Cursor1.Refresh()
                    BrowserVideo1.CurrentTime_Label.Refresh()
                End If
                Return
            Case Keys.Left
                If Me.Step3Panel.Visible Then
                    BrowserVideo1.value = BrowserVideo1.value - 0.05
                    BrowserVideo1_valueChanged(BrowserVideo1.value)
                    BrowserVideo1.Cursor1.Refresh()
                    BrowserVideo1.CurrentTime_Label.Refresh()

                End If
                Return
            ' Delete removes the current event on any step.
            Case Keys.Delete
                ApplicationProxy.GetInstance.DelEvent()
                Return
            ' Space adds an event at the playhead, only on step 3.
            Case Keys.Space
                If Me.Step3Panel.Visible Then
                    Me.AddEvent_Button_Click(sender, e)
                End If
                Return
            ' Plus and minus zoom the timeline in and out, only on step 3.
            Case Keys.Oemplus
                If Me.Step3Panel.Visible Then
                    BrowserVideo1.DoZoomIn()
                End If
                Return
            Case Keys.OemMinus
                If Me.Step3Panel.Visible Then
                    BrowserVideo1.DoZoomOut()
                End If
                Return
            Case Keys.F1
                Me.ShowWebTvHelp()
                Return
            ' Enter previews on step 3 when the Events item allows it, and publishes on step 4. On
            ' step 3 without preview it does nothing, because the ElseIf branch needs step 4.
            Case Keys.Enter
                If Me.Step3Panel.Visible And ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.Events, "PreviewEnabled") Then
                    Me.Preview()
                ElseIf Me.Step4Panel.Visible Then
                    Me.publish()
                End If
                Return
        End Select
    End Sub

    ''' <summary>
    ''' The arrow keys are dialog keys: they would move the focus to the next control and never
    ''' raise KeyDown, so on step 3 they are sent to the shortcuts instead.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Only the four arrow keys are diverted, and only on step 3. Tab and arrows on other steps
        ' keep the normal focus behaviour, and the True result stops it here.
        If Me.Step3Panel.Visible And (keyData = Keys.Left Or keyData = Keys.Right Or keyData = Keys.Up Or keyData = Keys.Down) Then
            ' A fresh KeyEventArgs carries the key data, so the Shift test in keyPressed still
            ' sees the modifiers.
            keyPressed(Me, New KeyEventArgs(keyData))
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
#End Region

#Region "Hide URL events management"
    ''' <summary>
    ''' The current event must be a URL event. For any other kind the cast throws, and the general
    ''' handler shows the hide warning from the configuration.
    ''' </summary>
    Private Sub EventButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideEvent_Button.Click
        Try
            Dim selectedUrlEvent As Events.URLEvent = CType(ApplicationProxy.GetInstance.Events.CurrentEvent, Events.URLEvent)
            ' A hide is added when the URL event has no dependency, or exactly one that is not a
            ' HideEvent. A URL event already hidden, whose dependency is its HideEvent, is left as
            ' it is.
            If selectedUrlEvent.Dependencies.Count > 0 Then
                If selectedUrlEvent.Dependencies.Count <= 1 AndAlso Not TypeOf (ApplicationProxy.GetInstance.Events.GetEventByName(selectedUrlEvent.Dependencies.Item(0))) Is Events.HideEvent Then
                    ' The Boolean result is ignored, so a refused hide before the event's start
                    ' gives no message.
                    Me.HideEvent(selectedUrlEvent)
                End If
            Else
                Me.HideEvent(selectedUrlEvent)
            End If
        Catch ex As EventBeginExistsException
            MsgBox(ex.Message)
        Catch ex As Exception
            MsgBox(Me.mAppConfiguration.GetValue("HideWarning.Text", Type.GetType("System.String")), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Me.mAppConfiguration.GetValue("HideWarningTitle.Text", Type.GetType("System.String")))
        End Try
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Adds a HideEvent at the browser cursor that ends the display of eventToHide. Returns False,
    ''' changing nothing, when the cursor is not after the URL event's start.
    ''' </summary>
    Public Function HideEvent(ByVal eventToHide As Events.URLEvent) As Boolean
        ' The -1, -1 arguments are replaced: Begin is set from the cursor just below.
        Dim newEvent As New Events.HideEvent("Hide" & eventToHide.Name, -1, -1)
        Dim newBegin As Double
        Dim appProxy As raltadex.Application.ApplicationProxy = raltadex.Application.ApplicationProxy.GetInstance

        newEvent.Begin = Me.BrowserVideo1.value
        ' The start must be strictly later. For example, with a URL event at 12.0 a cursor at 12.0
        ' gives False and a cursor at 12.5 goes on.
        If newEvent.Begin <= eventToHide.Begin Then
            Return False
        End If

        ' The two events point at each other. The click handler uses the URL event's dependency to
        ' spot an existing hide.
        newEvent.AddDependency(eventToHide)
        newEvent.Name = "Hide" & eventToHide.Name
        Try
            ' Failures while copying the layer name into its text are ignored, and the hide is
            ' added anyway.
            eventToHide.Layer.Text = eventToHide.Layer.Name
        Catch ex As Exception
            'Do nothing, use extensibility
        End Try
        eventToHide.AddDependency(newEvent)
        ' The start is kept before AddEmbedEvent, and the event is then moved back to it, so it
        ' ends up at the cursor position.
        newBegin = newEvent.Begin
        AddEmbedEvent(newEvent)
        appProxy.MoveEvent(newEvent, newBegin)
        ' SetEventState runs after the move so that the event state reflects the new event.
        appProxy.SetEventState()
        Return True
    End Function

#End Region

#Region "Project managment Procedures"
    ''' <summary>
    ''' The start-up check needs both no video in the settings and no project file name.
    ''' </summary>
    Private Sub MainWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a loaded video or project file a new project is started; otherwise the window
        ' opens on step 2.
        If Not ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.VideoSettings, "VideoSettingsVideoEnabled") And IsNothing(ApplicationProxy.GetInstance.Filename) Then
            ApplicationProxy.GetInstance.NewProject()
        Else
            Me.SetPanelsAndPanelTabButtonsStates(tab2:=True)
        End If
    End Sub

#Region "New project"

    ''' <summary>
    ''' Closing goes through the form's Closing handler, which can still cancel it.
    ''' </summary>
    Private Sub ProjectExit(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.Menu1, "CloseEnabled") Then
            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A prompt appears only when a video is loaded. Yes stops both players and saves, No drops the
    ''' changes, and Cancel leaves everything as it is.
    ''' </summary>
    Private Sub ProjectNew(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.VideoSettings, "VideoSettingsVideoEnabled") Then
            Dim result = MessageBox.Show(Me.mAppConfiguration.GetValue("SaveProjectWarning.Text", Type.GetType("System.String")), Me.mAppConfiguration.GetValue("SaveProjectWarningTitle.Text", Type.GetType("System.String")), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If result = DialogResult.Yes Then
                Me.VideoVideoPlane.DoStop()
                Me.EventVideoPlane.DoStop()
                ' If the save fails or Save As is cancelled, the new project is not started.
                If Not ProjectSave() Then Exit Sub
            ElseIf result = DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        ' The current project is closed before a new one is created.
        ApplicationProxy.GetInstance.CloseProject()
        ApplicationProxy.GetInstance.NewProject()
    End Sub

#End Region

#Region "Load project"

    ''' <summary>
    ''' Uses the same save prompt as ProjectNew before the file dialog opens.
    ''' </summary>
    Private Sub ProjectLoad(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.VideoSettings, "VideoSettingsVideoEnabled") Then
            Dim result = MessageBox.Show(Me.mAppConfiguration.GetValue("SaveProjectWarning.Text", Type.GetType("System.String")), Me.mAppConfiguration.GetValue("SaveProjectWarningTitle.Text", Type.GetType("System.String")), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If result = DialogResult.Yes Then
                Me.VideoVideoPlane.DoStop()
                Me.EventVideoPlane.DoStop()
                If Not ProjectSave() Then Exit Sub
            ElseIf result = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The dialog starts in the user's personal documents folder.
        Me.OpenFileDialog1.InitialDirectory = New clsFolderBrowser().getSpecialFolder(Me.Handle, clsFolderBrowser.CSIDL.PERSONAL, False)
        ' The filter is the configured description followed by the "*.wtp" pattern.
        Me.OpenFileDialog1.Filter = Me.mAppConfiguration.GetValue("LoadDialog.Text", Type.GetType("System.String")) & "| *.wtp"
        ' The project loads in FileOk while the dialog is modal, when the window's buttons read
        ' disabled, so the step buttons' states are set again once it has closed.
        If Me.OpenFileDialog1.ShowDialog() = DialogResult.OK Then Me.SetPanelsAndPanelTabButtonsStates()
    End Sub


#End Region

#Region "Save project"
    'Return true if the save action has been successfully done
    Private Function ProjectSave(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing, Optional ByVal forceSaveAs As Boolean = False) As Boolean
        ' With no file name yet, or when forced, the save goes through Save As and its result is
        ' returned. Otherwise the project is saved to its current file and True is returned.
        If (IsNothing(ApplicationProxy.GetInstance.Filename) Or forceSaveAs) Then
            Return ProjectSaveAs()
        End If
        ApplicationProxy.GetInstance.SaveProject()
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Lets Save As be called with the event-handler signature, and simply forwards to the routine
    ''' without arguments.
    ''' </summary>
    Private Sub ProjectSaveAs(ByVal sender As Object, ByVal e As System.EventArgs)
        ProjectSaveAs()
    End Sub
#End Region

#Region "Main Menu visibility Management"
    Private Function GetExePath() As String
        Dim path As String = System.Environment.GetCommandLineArgs.GetValue(0)
        ' Returns the folder of argument 0 without a trailing separator. For example,
        ' "C:\Apps\tool.exe" gives "C:\Apps". Argument 0 must contain a separator, or Substring
        ' gets a length of -1 and throws.
        Return path.Substring(0, path.LastIndexOf(System.IO.Path.DirectorySeparatorChar))
    End Function


    Private Sub HideMainMenu()
        'Change the graphics if necessary
        Dim displayHeightBefore As Double
        Dim displayHeightAfter As Double
        Dim path As String
        Dim fileExt As String

        ' The button images are loaded from the graphics folder under the executable's folder.
        path = GetExePath() & "\" & GRAPHICS_PATH & GRAPHICS_MAINWINDOW_PATH & GRAPHICS_BUTTONS_PATH
        fileExt = GRAPHICS_EXTENSION
        PersonalizedButton.setImagesRessourcesInformations(path, fileExt)
        Me.ShowHideBar_PersonalizedButton.setImages("bouton_hide_bar", "", "", GRAPHICS_BUTTON_STATE_OFF, Nothing)

        ' Removing the menu and border makes the client area larger; the form shrinks by that gain
        ' so the client area keeps its size. For example, a display height of 500 before and 540
        ' after lowers Height by 40.
        displayHeightBefore = Me.DisplayRectangle.Height
        Me.Menu = Nothing
        Me.FormBorderStyle = FormBorderStyle.None
        displayHeightAfter = Me.DisplayRectangle.Height
        Me.Height = Me.Height - (displayHeightAfter - displayHeightBefore)
        Me.Refresh()
        Me.Refresh()
    End Sub

    Private Sub ShowMainMenu()
        'Change the graphics if necessary
        Dim displayHeightBefore As Double
        Dim displayHeightAfter As Double
        Dim path As String
        Dim fileExt As String

        path = GetExePath() & "\" & GRAPHICS_PATH & GRAPHICS_MAINWINDOW_PATH & GRAPHICS_BUTTONS_PATH
        fileExt = GRAPHICS_EXTENSION
        PersonalizedButton.setImagesRessourcesInformations(path, fileExt)
        Me.ShowHideBar_PersonalizedButton.setImages("bouton_show_bar", "", "", GRAPHICS_BUTTON_STATE_OFF, Nothing)


        ' Adding the menu and a Fixed3D border shrinks the client area; the form grows by that
        ' loss. For example, 540 before and 500 after raises Height by 40.
        displayHeightBefore = Me.DisplayRectangle.Height
        Me.Menu = Me.MainMenu2
        Me.FormBorderStyle = FormBorderStyle.Fixed3D
        displayHeightAfter = Me.DisplayRectangle.Height
        Me.Height = Me.Height + (displayHeightBefore - displayHeightAfter)
        Me.Refresh()
        Me.Refresh()
    End Sub
#End Region

#Region "PersonalizedWindowButtons management"
    Private Sub Minimize_PersonalizedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minimize_PersonalizedButton.Click
        Me.WindowState = FormWindowState.Minimized
        Me.Focus()
    End Sub


    ''' <summary>
    ''' The toolbar zoom buttons work on every step, unlike the plus and minus keys.
    ''' </summary>
    Private Sub ZoomOut_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOut_Button.Click
        BrowserVideo1.DoZoomOut()
        Me.Focus()
    End Sub
    Private Sub ZoomIn_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomIn_Button.Click
        BrowserVideo1.DoZoomIn()
        Me.Focus()
    End Sub
#End Region

#Region "Layout presentation mangagement"
    ''' <summary>
    ''' Sets the five layout radio buttons only when at least one flag is True; with no flags the
    ''' current choice is kept.
    ''' </summary>
    Private Sub SetTemplatesStates(Optional ByVal web1 As Boolean = False, Optional ByVal web2 As Boolean = False, _
     Optional ByVal web3 As Boolean = False, Optional ByVal real1 As Boolean = False, Optional ByVal real2 As Boolean = False)

        If web1 Or web2 Or web3 Or real1 Or real2 Then
            Me.Webtvportal_LayoutRadioButton1.Checked = web1
            Me.Webtvsite_LayoutRadioButton2.Checked = web2
            Me.Videoblog_LayoutRadioButton3.Checked = web3
            Me.Slideshow_LayoutRadioButton1.Checked = real1
            Me.Basicrichmedia_LayoutRadioButton2.Checked = real2
        End If
    End Sub

#End Region

#Region "About Item menu clicked"
    ' opens the about form.
    Private Sub AboutItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutItem.Click
        ' The About form is shown modally, so the main window waits until it closes.
        Dim aboutForm As Form
        aboutForm = New About
        aboutForm.ShowDialog()
    End Sub
#End Region

#Region "ShowHide bar Button management"
    ''' <summary>
    ''' The menu's presence decides the toggle: with no menu it is shown, otherwise it is hidden.
    ''' </summary>
    Private Sub PersonalizedButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowHideBar_PersonalizedButton.Click
        If IsNothing(Me.Menu) Then
            Me.ShowMainMenu()
        Else
            Me.HideMainMenu()
        End If
        Me.Focus()
    End Sub
#End Region

#Region "Mouse management"
    ''' <summary>
    ''' Drags the borderless window. Mouse down stores clickPoint as the screen point (e.X+Left) and
    ''' oldPos as the window corner. For example, a press at e.X=10 with Left=100 gives
    ''' clickPoint.X=110 and oldPos.X=100. A move to e.X=15 then sets Left to 100+15+100-110=105,
    ''' keeping the pointer 10 pixels inside the window.
    ''' </summary>
    Private Sub MainWindow_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Me.moveWindow Then
            Me.ResumeLayout(False)
            Me.Left = (Me.Left + (e.X + Me.oldPos.X) - Me.clickPoint.X)
            Me.Top = (Me.Top + (e.Y + Me.oldPos.Y) - Me.clickPoint.Y)
            Me.ResumeLayout(True)
        End If
    End Sub

    ''' <summary>
    ''' Only a left-button press starts a drag, and a press during a drag is ignored.
    ''' </summary>
    Private Sub MainWindow_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Not Me.moveWindow Then
            If e.Button = MouseButtons.Left Then
                Me.clickPoint = New Drawing.Point((e.X + Me.Left), (e.Y + Me.Top))
                Me.oldPos.X = Me.Left
                Me.oldPos.Y = Me.Top
                Me.moveWindow = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The drag ends on release and both stored points are reset.
    ''' </summary>
    Private Sub MainWindow_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Me.moveWindow Then
            Me.moveWindow = False
            Me.oldPos = New Drawing.Point()
            Me.clickPoint = New Drawing.Point()
        End If
    End Sub
#End Region

#Region "Closing form"
    ''' <summary>
    ''' Closing is refused while a progress display is visible. Otherwise ApplicationClosing
    ''' decides, and a False result cancels it.
    ''' </summary>
    Private Sub MainWindow_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If ApplicationProxy.GetInstance.ApplicationState.GetProperty(ApplicationState.ItemType.Progress, "ProgressVisible") Then
            e.Cancel = True
        ElseIf Not Me.ApplicationClosing() Then
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "Text Boxes checking"
    ''' <summary>
    ''' Shared by the five publish text boxes. When the text holds a stressed character, the message
    ''' is shown and the last character is dropped, undoing a keystroke typed at the end.
    ''' </summary>
    Private Sub ClipInformations_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PublishTextBox1.TextChanged, PublishTextBox2.TextChanged, PublishTextBox3.TextChanged, PublishTextBox4.TextChanged, PublishTextBox5.TextChanged
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(CType(sender, System.Windows.Forms.TextBox).Text) Then
            MsgBox((New System.Configuration.AppSettingsReader).GetValue("ClipInfoError.Text", System.Type.GetType("System.String")), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, (New System.Configuration.AppSettingsReader).GetValue("ClipInfoErrorTitle.Text", System.Type.GetType("System.String")))
            ' Setting Text raises TextChanged again, so the check runs once more on the shorter
            ' text until it passes.
            CType(sender, System.Windows.Forms.TextBox).Text = CType(sender, System.Windows.Forms.TextBox).Text.Substring(0, CType(sender, System.Windows.Forms.TextBox).Text.Length - 1)
        End If
    End Sub
    ''' <summary>
    ''' Same check as the clip fields, with its own message.
    ''' </summary>
    Private Sub PublishDestinationFolderTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PublishDestinationFolderTextBox.TextChanged
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(CType(sender, System.Windows.Forms.TextBox).Text) Then
            MsgBox((New System.Configuration.AppSettingsReader).GetValue("PublishDestinationFolderError.Text", System.Type.GetType("System.String")), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, (New System.Configuration.AppSettingsReader).GetValue("PublishDestinationFolderErrorTitle.Text", System.Type.GetType("System.String")))
            CType(sender, System.Windows.Forms.TextBox).Text = CType(sender, System.Windows.Forms.TextBox).Text.Substring(0, CType(sender, System.Windows.Forms.TextBox).Text.Length - 1)
        End If
        ' The project name follows the folder text. After a trim, the outer call writes the
        ' shortened text, which it reads again from the box.
        ApplicationProxy.GetInstance.ProjectName = CType(sender, System.Windows.Forms.TextBox).Text
    End Sub
#End Region

#Region "Attributes"
#End Region

End Class
