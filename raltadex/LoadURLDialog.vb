' Builds a new URL event or edits a copy of an existing one, taking an online address or a local
' file, a layout layer and a name. The caller first picks a mode with EditEvent or AddOneEvent,
' then calls ShowTypedDialog, which stores the file-dialog source and shows the form modally. Load
' creates the working event and moves the shared application state for this dialog to Initial,
' Local or Online. UpdateItem reads that state's enabled flags back to enable controls and refill
' the text boxes from the working event. The buttons close the form and raise AddTypeEvent,
' UpdateTypeEvent or ShowEventChooser.
Imports raltadex.Application

Public Class LoadURLDialog
    Implements Observer
    Implements BaseDialog

    Public Event ShowEventChooser() Implements BaseDialog.ShowEventChooser
    Public Event AddTypeEvent(ByVal E As raltadex.Events.BaseEvent) Implements BaseDialog.AddTypeEvent
    Public Event UpdateTypeEvent(ByVal oldE As raltadex.Events.BaseEvent, ByVal newE As raltadex.Events.BaseEvent) Implements BaseDialog.UpdateTypeEvent

    'URL
    Private WithEvents mLayoutChooser As LayoutChooser

    ''' <summary>
    ''' Registers this form with the shared application state under the LoadURLDialog item type,
    ''' which pairs with the Observer implementation and UpdateItem below.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'URL
        ApplicationProxy.GetInstance().ApplicationState.AddItemState(ApplicationState.ItemType.LoadURLDialog, Me)
    End Sub


#Region "URL"
    'URL

    Private mCurURLEvent As raltadex.Events.URLEvent
    ''' <summary>
    ''' Set by EditEvent or AddOneEvent; it must be set before ShowTypedDialog because Load reads
    ''' it, and the OK button reads it again to choose update or add.
    ''' </summary>
    Private mEdit As Boolean
    ''' <summary>
    ''' The event given to EditEvent; edits go to mCurURLEvent, and this one is passed unchanged as
    ''' the first argument of UpdateTypeEvent.
    ''' </summary>
    Private mOldURLEvent As raltadex.Events.URLEvent
    ''' <summary>
    ''' Prefix for generated names: with 7 events in App.Events, a new event is named "URL_0007",
    ''' since D4 pads the count to four digits.
    ''' </summary>
    Private mEventNamePrefix As String = "URL_"

#Region "BaseDialog Implementation"

    ''' <summary>
    ''' Must be assigned by ShowTypedDialog before the form loads, because Load calls
    ''' setDialogProperties on it.
    ''' </summary>
    Private mDialog As raltadex.FileDialog.BaseEventDialog


    Public Sub EditEvent(ByVal e As raltadex.Events.BaseEvent) Implements BaseDialog.EditEvent
        mEdit = True
        mOldURLEvent = e
    End Sub

    Public Sub AddOneEvent() Implements BaseDialog.AddOneEvent
        mEdit = False
    End Sub

    Public Sub ShowTypedDialog(ByVal E As raltadex.FileDialog.BaseEventDialog) Implements BaseDialog.ShowTypedDialog
        mDialog = E
        ' ShowDialog blocks until the form closes, so Load and all button handling run inside this
        ' call.
        Me.ShowDialog()
    End Sub
#End Region

    Private Sub LoadURLDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()

        mDialog.setDialogProperties(New System.Configuration.AppSettingsReader, Me.Handle)

        OpenFileDialog1.InitialDirectory = mDialog.FileDialogProperties.OpenFileDialogInitialDirectory
        OpenFileDialog1.Filter = mDialog.FileDialogProperties.OpenFileDialogFilter
        mLayoutChooser = New LayoutChooser()

        ' In edit mode an empty URL selects the Local state, and any other URL selects Online; a
        ' new event starts in Initial.
        If mEdit Then
            mCurURLEvent = New raltadex.Events.URLEvent(mOldURLEvent) 'copy the event
            If mCurURLEvent.File.URL = "" Then
                App.ApplicationState.GotoState(ApplicationState.ItemType.LoadURLDialog, LoadURLState.LoadURLStateType.Local)
            Else
                App.ApplicationState.GotoState(ApplicationState.ItemType.LoadURLDialog, LoadURLState.LoadURLStateType.Online)
            End If
        Else
            mCurURLEvent = New raltadex.Events.URLEvent
            mCurURLEvent.Name = mEventNamePrefix & App.Events.Count.ToString("D4")
            App.ApplicationState.GotoState(ApplicationState.ItemType.LoadURLDialog, LoadURLState.LoadURLStateType.Initial)
        End If
    End Sub

    ''' <summary>
    ''' Enables the file button and path box from the local flag and the URL box from the online
    ''' flag. The radio buttons mirror the same two flags, and the boxes are refilled from the
    ''' working event.
    ''' </summary>
    Public Sub UpdateItem(ByVal T As ApplicationState.ItemType) Implements Application.Observer.UpdateItem
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()

        Select Case T

            Case ApplicationState.ItemType.LoadURLDialog
                LoadURLButton1.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.LoadURLDialog, "LoadURLLocalEnabled")
                LoadURLTextBox2.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.LoadURLDialog, "LoadURLLocalEnabled")
                LoadURLTextBox1.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.LoadURLDialog, "LoadURLOnlineEnabled")
                LoadURLTextBox1.Text = mCurURLEvent.File.URL
                LoadURLTextBox2.Text = mCurURLEvent.File.Path
                LoadURLTextBox3.Text = mCurURLEvent.Layer.Name
                LoadURLTextBox4.Text = mCurURLEvent.Name
                LoadURLRadioButton1.Checked = App.ApplicationState.GetProperty(ApplicationState.ItemType.LoadURLDialog, "LoadURLOnlineEnabled")
                LoadURLRadioButton2.Checked = App.ApplicationState.GetProperty(ApplicationState.ItemType.LoadURLDialog, "LoadURLLocalEnabled")

        End Select
    End Sub

    ''' <summary>
    ''' Runs when the file dialog is accepted and stores the chosen path in both the event and the
    ''' path box.
    ''' </summary>
    Public Sub LocalFileSelected(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        mCurURLEvent.File.Path = OpenFileDialog1.FileName
        LoadURLTextBox2.Text = OpenFileDialog1.FileName
    End Sub

    Public Sub LayerSelected(ByVal l As raltadex.Layout.Layer) Handles mLayoutChooser.LayerSelected
        mCurURLEvent.Layer = l
        LoadURLTextBox3.Text = l.Name
    End Sub

#Region "Called by UI"
    Private Sub LoadURLButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadURLButton4.Click
        mLayoutChooser.ShowDialog()
    End Sub

    Private Sub LoadURLButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadURLButton1.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closes the form without raising add or update, so the working event is dropped and the
    ''' caller is asked to show the event chooser.
    ''' </summary>
    Private Sub LoadURLButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadURLButton2.Click
        Me.Close()
        RaiseEvent ShowEventChooser()
    End Sub

    ''' <summary>
    ''' Rejects names containing stressed characters before anything is written. It then copies the
    ''' name and URL into the event and gives the layer the same text. If CheckIt fails, the form
    ''' stays open.
    ''' </summary>
    Private Sub LoadURLButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadURLButton3.Click
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(LoadURLTextBox4.Text) Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("EventNameError.Text", GetType(System.String)), MsgBoxStyle.Information, _
                   New System.Configuration.AppSettingsReader().GetValue("EventNameErrorTitle.Text", GetType(System.String)))
            Exit Sub
        End If
        mCurURLEvent.Name = LoadURLTextBox4.Text
        mCurURLEvent.File.URL = LoadURLTextBox1.Text
        mCurURLEvent.Layer.Text = mCurURLEvent.Name
        If Not mCurURLEvent.CheckIt Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(System.String)))
            Exit Sub
        End If

        Me.Close()
        If mEdit Then
            RaiseEvent UpdateTypeEvent(mOldURLEvent, mCurURLEvent)
        Else
            RaiseEvent AddTypeEvent(mCurURLEvent)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Handles both radio buttons. CheckedChanged fires for the one being cleared and the one being
    ''' set, and Select Case True acts on whichever is checked. The typed name is saved first so a
    ''' refill from the event keeps it. Online clears Path and Local clears URL, so only the chosen
    ''' source stays set.
    ''' </summary>
    Private Sub LoadURLRadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadURLRadioButton2.CheckedChanged, LoadURLRadioButton1.CheckedChanged
        mCurURLEvent.Name = LoadURLTextBox4.Text
        Select Case True
            Case LoadURLRadioButton1.Checked
                mCurURLEvent.File.URL = LoadURLTextBox1.Text
                mCurURLEvent.File.Path = ""
                ApplicationProxy.GetInstance().ApplicationState.GotoState(ApplicationState.ItemType.LoadURLDialog, LoadURLState.LoadURLStateType.Online)
            Case LoadURLRadioButton2.Checked
                mCurURLEvent.File.URL = ""
                ApplicationProxy.GetInstance().ApplicationState.GotoState(ApplicationState.ItemType.LoadURLDialog, LoadURLState.LoadURLStateType.Local)
        End Select
    End Sub
#End Region
End Class
