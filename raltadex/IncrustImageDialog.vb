Imports raltadex.Application

''' <summary>
''' Adds or edits an IncrustationEvent: an image laid over the video for a duration, at a position,
''' with an opacity, optionally stretched, and optionally with a transparent colour and its
''' tolerance. The IncrustImageDialog state enables the options once an image is chosen, and the
''' colour and tolerance when transparency is on.
''' </summary>
Public Class IncrustImageDialog
    Implements Observer
    Implements BaseDialog

    ''' <summary>
    ''' Raised by the back button after the form closes, so that the caller can show the event
    ''' chooser again instead of adding or updating anything.
    ''' </summary>
    Public Event ShowEventChooser() Implements BaseDialog.ShowEventChooser
    Public Event AddTypeEvent(ByVal E As raltadex.Events.BaseEvent) Implements BaseDialog.AddTypeEvent
    Public Event UpdateTypeEvent(ByVal oldE As raltadex.Events.BaseEvent, ByVal newE As raltadex.Events.BaseEvent) Implements BaseDialog.UpdateTypeEvent

    ''' <summary>
    ''' The event the controls are loaded from and written back to. Load gets it from mDialog, and
    ''' the OK handler raises it in AddTypeEvent or UpdateTypeEvent.
    ''' </summary>
    Private mCurIncrustationEvent As raltadex.Events.IncrustationEvent
    ''' <summary>
    ''' Set only by EditEvent. In add mode it keeps whatever it held before, and nothing reads it
    ''' then.
    ''' </summary>
    Private mOldIncrustationEvent As raltadex.Events.IncrustationEvent
    ''' <summary>
    ''' Chooses both the branch in Load and which event the OK button raises. It keeps its value
    ''' between showings until EditEvent or AddOneEvent is called again.
    ''' </summary>
    Private mEdit As Boolean
    ''' <summary>
    ''' Supplies the titles, file filter, initial folder and name prefix, and it creates the working
    ''' event. Load reads it, so it must be set before the form loads.
    ''' </summary>
    Private mDialog As raltadex.FileDialog.BaseEventDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Registers this form, which is an Observer, under the IncrustImageDialog item of the
        ' application state. UpdateItem is where that item's properties reach the controls.
        ApplicationProxy.GetInstance().ApplicationState.AddItemState(ApplicationState.ItemType.IncrustImageDialog, Me)
    End Sub

#Region "BaseDialog Implementation"
    ''' <summary>
    ''' Load reads mEdit and mOldIncrustationEvent, so EditEvent or AddOneEvent must be called
    ''' before ShowTypedDialog.
    ''' </summary>
    Public Sub EditEvent(ByVal e As raltadex.Events.BaseEvent) Implements BaseDialog.EditEvent
        mEdit = True
        mOldIncrustationEvent = e
    End Sub

    Public Sub AddOneEvent() Implements BaseDialog.AddOneEvent
        mEdit = False
    End Sub

    Public Sub ShowTypedDialog(ByVal E As raltadex.FileDialog.BaseEventDialog) Implements BaseDialog.ShowTypedDialog
        ' mDialog is assigned before ShowDialog because showing the form runs Load, which uses it
        ' at once. ShowDialog is modal, so this call returns only after the form closes.
        mDialog = E
        Me.ShowDialog()
    End Sub
#End Region

    ''' <summary>
    ''' The controls are filled from the event once here; OK reads them back.
    ''' </summary>
    Private Sub IncrustImageDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()

        ' This must run before any FileDialogProperties value below is read, since those values
        ' come from this call.
        mDialog.setDialogProperties(New System.Configuration.AppSettingsReader, Me.Handle)
        Me.Text = mDialog.FileDialogProperties.DialogTitle
        IncrustImageButton1.Text = mDialog.FileDialogProperties.EmbedButtonText
        OpenFileDialog1.InitialDirectory = mDialog.FileDialogProperties.OpenFileDialogInitialDirectory
        OpenFileDialog1.Filter = mDialog.FileDialogProperties.OpenFileDialogFilter

        If mEdit Then
            ' Edits go to a copy; the original is passed along with it to UpdateTypeEvent.
            mCurIncrustationEvent = mDialog.getCorrespondingEventInstance(mOldIncrustationEvent)
        Else
            mCurIncrustationEvent = mDialog.getCorrespondingEventInstance()
            ' The number is the count of events in the application, padded to four digits. For
            ' example, with 12 events the name is the prefix followed by 0012.
            mCurIncrustationEvent.Name = mDialog.FileDialogProperties.EventNamePrefix & App.Events.Count.ToString("D4")
        End If
        With mCurIncrustationEvent
            IncrustImageTextBox4.Text = .Name
            IncrustImageTextBox2.Text = .File.Path
            ' A new event has no length yet (-1).
            IncrustImageNumericUpDown1.Value = Math.Max(0, .Length)
            ' NumericUpDown.Value throws if the event's number lies outside the control's Minimum
            ' to Maximum range.
            IncrustImageNumericUpDown2.Value = .ImagePosition.X
            IncrustImageNumericUpDown3.Value = .ImagePosition.Y
            IncrustImageNumericUpDown4.Value = .Alpha
            IncrustImageCheckBox1.Checked = .StretchImage
            IncrustImagePanel1.BackColor = .Color
            IncrustImageNumericUpDown5.Value = .Tolerance
        End With

        ' Picks the starting state from the event. With no image path the options stay disabled. A
        ' saved transparent image opens in Transparency, and any other image opens in Choosen.
        If mCurIncrustationEvent.File.Path = "" Then
            App.ApplicationState.GotoState(ApplicationState.ItemType.IncrustImageDialog, IncrustImageState.IncrustImageStateType.Initial)
        ElseIf mCurIncrustationEvent.Transparent Then
            App.ApplicationState.GotoState(ApplicationState.ItemType.IncrustImageDialog, IncrustImageState.IncrustImageStateType.Transparency)
        Else
            App.ApplicationState.GotoState(ApplicationState.ItemType.IncrustImageDialog, IncrustImageState.IncrustImageStateType.Choosen)
        End If
    End Sub

    Public Sub UpdateItem(ByVal T As ApplicationState.ItemType) Implements Application.Observer.UpdateItem
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()

        ' Only this dialog's own item type is handled; notifications for other items are ignored.
        Select Case T

            Case ApplicationState.ItemType.IncrustImageDialog
                ' The options group is usable only once an image has been chosen.
                IncrustImageGroupBox1.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.IncrustImageDialog, "IncrustImageChoosenEnabled")
                ' The colour button, tolerance and transparency box all follow the one
                ' transparency flag, so they are enabled or cleared together.
                IncrustImageButton4.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.IncrustImageDialog, "IncrustImageTransparencyEnabled")
                IncrustImageNumericUpDown5.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.IncrustImageDialog, "IncrustImageTransparencyEnabled")
                IncrustImageCheckBox2.Checked = App.ApplicationState.GetProperty(ApplicationState.ItemType.IncrustImageDialog, "IncrustImageTransparencyEnabled")

        End Select
    End Sub

    ''' <summary>
    ''' The event gets a new LocalFile, because an edited copy shares its file with the original
    ''' until OK.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        mCurIncrustationEvent.File = New raltadex.fileutil.LocalFile
        mCurIncrustationEvent.File.Path = OpenFileDialog1.FileName
        IncrustImageTextBox2.Text = OpenFileDialog1.FileName
        ' The new image keeps the current transparency choice rather than resetting it.
        If IncrustImageCheckBox2.Checked Then
            ApplicationProxy.GetInstance().ApplicationState.GotoState(ApplicationState.ItemType.IncrustImageDialog, IncrustImageState.IncrustImageStateType.Transparency)
        Else
            ApplicationProxy.GetInstance().ApplicationState.GotoState(ApplicationState.ItemType.IncrustImageDialog, IncrustImageState.IncrustImageStateType.Choosen)
        End If
    End Sub

#Region "Called by UI"
    ''' <summary>
    ''' Also runs when UpdateItem sets the box; before an image is chosen the state stays Initial.
    ''' </summary>
    Private Sub IncrustImageCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustImageCheckBox2.CheckedChanged
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()
        ' Before an image is chosen, ticking the box must not move the dialog out of Initial.
        If Not App.ApplicationState.GetProperty(ApplicationState.ItemType.IncrustImageDialog, "IncrustImageChoosenEnabled") Then Exit Sub
        If IncrustImageCheckBox2.Checked Then
            App.ApplicationState.GotoState(ApplicationState.ItemType.IncrustImageDialog, IncrustImageState.IncrustImageStateType.Transparency)
        Else
            App.ApplicationState.GotoState(ApplicationState.ItemType.IncrustImageDialog, IncrustImageState.IncrustImageStateType.Choosen)
        End If
    End Sub

    Private Sub IncrustImageButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustImageButton1.Click
        ' FileOk runs only when a file is confirmed. Cancelling the file dialog leaves the event
        ' and the state as they were.
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub IncrustImageButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustImageButton4.Click
        ' Seeds the colour dialog with the current colour. The panel holds the chosen colour until
        ' the OK button copies it into the event.
        ColorDialog1.Color = IncrustImagePanel1.BackColor
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then IncrustImagePanel1.BackColor = ColorDialog1.Color
    End Sub

    Private Sub IncrustImageButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustImageButton2.Click
        ' Closes without raising AddTypeEvent or UpdateTypeEvent, so the working event is dropped
        ' and the original is untouched.
        Me.Close()
        RaiseEvent ShowEventChooser()
    End Sub

    Private Sub IncrustImageButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustImageButton3.Click
        ' The name is checked before any field is copied, so a rejected name leaves the working
        ' event as it was and the form open.
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(IncrustImageTextBox4.Text) Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("EventNameError.Text", GetType(System.String)), MsgBoxStyle.Information, _
                   New System.Configuration.AppSettingsReader().GetValue("EventNameErrorTitle.Text", GetType(System.String)))
            Exit Sub
        End If
        ' Every field is written into the working event before CheckIt runs. A failed check
        ' therefore keeps these values in the event while the form stays open for correction.
        With mCurIncrustationEvent
            .Name = IncrustImageTextBox4.Text
            .Length = IncrustImageNumericUpDown1.Value
            ' The NumericUpDown values are Decimals and are converted implicitly to the Point's
            ' integer coordinates.
            .ImagePosition = New Point(IncrustImageNumericUpDown2.Value, IncrustImageNumericUpDown3.Value)
            .Alpha = IncrustImageNumericUpDown4.Value
            .StretchImage = IncrustImageCheckBox1.Checked
            .Transparent = IncrustImageCheckBox2.Checked
            .Color = IncrustImagePanel1.BackColor
            .Tolerance = IncrustImageNumericUpDown5.Value
        End With
        If Not mCurIncrustationEvent.CheckIt Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(System.String)))
            Exit Sub
        End If

        ' The form closes before the event is raised, so handlers run with the dialog already
        ' gone.
        Me.Close()
        If mEdit Then
            ' Passes the original with the edited copy, letting the receiver find the old event
            ' and replace it.
            RaiseEvent UpdateTypeEvent(mOldIncrustationEvent, mCurIncrustationEvent)
        Else
            RaiseEvent AddTypeEvent(mCurIncrustationEvent)
        End If
    End Sub
#End Region

End Class
