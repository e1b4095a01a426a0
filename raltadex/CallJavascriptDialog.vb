Imports raltadex.Application

''' <summary>
''' Adds or edits a JavascriptEvent: a name, the JavaScript call and its target. The calls already
''' used in the project can be picked from a list, which the CallJavascriptDialog state enables.
''' </summary>
Public Class CallJavascriptDialog
    Implements Observer
    Implements BaseDialog

    ''' <summary>
    ''' Raised when the user goes back to the event chooser. The values typed here are not written
    ''' to any event.
    ''' </summary>
    Public Event ShowEventChooser() Implements BaseDialog.ShowEventChooser
    ''' <summary>
    ''' AddTypeEvent carries a new event, and UpdateTypeEvent carries the original and its edited
    ''' copy. Both are raised only after the fields pass the name test and CheckIt.
    ''' </summary>
    Public Event AddTypeEvent(ByVal E As raltadex.Events.BaseEvent) Implements BaseDialog.AddTypeEvent
    Public Event UpdateTypeEvent(ByVal oldE As raltadex.Events.BaseEvent, ByVal newE As raltadex.Events.BaseEvent) Implements BaseDialog.UpdateTypeEvent

    ''' <summary>
    ''' The instance the text boxes are written into on OK. It is obtained from mDialog each time
    ''' the form loads.
    ''' </summary>
    Private mCurJavascriptEvent As raltadex.Events.JavascriptEvent
    Private mOldJavascriptEvent As raltadex.Events.JavascriptEvent
    Private mEdit As Boolean
    ''' <summary>
    ''' A new event's name is this prefix plus the project's total event count in four digits: with
    ''' 12 events, the default is calljs_0012.
    ''' </summary>
    Private mEventNamePrefix As String = "calljs_"
    ''' <summary>
    ''' Set by ShowTypedDialog before the form is shown. The Load handler needs it to make the event
    ''' instance.
    ''' </summary>
    Private mDialog As raltadex.FileDialog.BaseEventDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Registers this form with the application state under the CallJavascriptDialog item,
        ' which is the item type UpdateItem reacts to.
        ApplicationProxy.GetInstance().ApplicationState.AddItemState(ApplicationState.ItemType.CallJavascriptDialog, Me)
    End Sub

#Region "BaseDialog Implementation"
    ''' <summary>
    ''' Load reads mEdit and mOldJavascriptEvent, so EditEvent or AddOneEvent must be called before
    ''' ShowTypedDialog.
    ''' </summary>
    Public Sub EditEvent(ByVal e As raltadex.Events.BaseEvent) Implements BaseDialog.EditEvent
        mEdit = True
        ' Only the reference is stored here; the copy is made later in the Load handler.
        mOldJavascriptEvent = e
    End Sub

    Public Sub AddOneEvent() Implements BaseDialog.AddOneEvent
        mEdit = False
    End Sub

    Public Sub ShowTypedDialog(ByVal E As raltadex.FileDialog.BaseEventDialog) Implements BaseDialog.ShowTypedDialog
        mDialog = E
        ' ShowDialog is modal: the Load handler runs as the form appears, and this call returns
        ' once the form closes.
        Me.ShowDialog()
    End Sub
#End Region

    ''' <summary>
    ''' A new event keeps the target last typed. The list offers each call of the project's
    ''' JavascriptEvents once.
    ''' </summary>
    Private Sub CallJavascriptDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()
        Dim it As IEnumerator = App.Events.GetEnumerator

        If mEdit Then
            ' Edits go to a copy; the original is passed along with it to UpdateTypeEvent.
            mCurJavascriptEvent = mDialog.getCorrespondingEventInstance(mOldJavascriptEvent)
            CallJavascriptTextBox3.Text = mCurJavascriptEvent.Target
        Else
            mCurJavascriptEvent = mDialog.getCorrespondingEventInstance()
            mCurJavascriptEvent.Name = mEventNamePrefix & App.Events.Count.ToString("D4")
        End If
        CallJavascriptTextBox1.Text = mCurJavascriptEvent.Name
        CallJavascriptTextBox2.Text = mCurJavascriptEvent.JSCall

        ' The list is rebuilt on each load, so calls added since the last showing appear.
        CallJavascriptComboBox1.Items.Clear()
        While it.MoveNext
            If TypeOf it.Current Is raltadex.Events.JavascriptEvent Then
                Dim jsCall As String = CType(it.Current, raltadex.Events.JavascriptEvent).JSCall
                ' Empty calls are skipped, and a call that is repeated is listed only once.
                If jsCall <> "" And Not CallJavascriptComboBox1.Items.Contains(jsCall) Then CallJavascriptComboBox1.Items.Add(jsCall)
            End If
        End While

        ' Existing is chosen when there is at least one call to offer, and Initial otherwise.
        If CallJavascriptComboBox1.Items.Count > 0 Then
            App.ApplicationState.GotoState(ApplicationState.ItemType.CallJavascriptDialog, CallJavascriptState.CallJavascriptStateType.Existing)
        Else
            App.ApplicationState.GotoState(ApplicationState.ItemType.CallJavascriptDialog, CallJavascriptState.CallJavascriptStateType.Initial)
        End If
    End Sub

    ''' <summary>
    ''' Only the CallJavascriptDialog item is handled. GetProperty's result is converted to Boolean
    ''' for the Enabled flags.
    ''' </summary>
    Public Sub UpdateItem(ByVal T As ApplicationState.ItemType) Implements Application.Observer.UpdateItem
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()

        Select Case T

            Case ApplicationState.ItemType.CallJavascriptDialog
                CallJavascriptTextBox2.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.CallJavascriptDialog, "CallJavascriptEnabled")
                CallJavascriptComboBox1.Enabled = App.ApplicationState.GetProperty(ApplicationState.ItemType.CallJavascriptDialog, "CallJavascriptExistingEnabled")

        End Select
    End Sub

#Region "Called by UI"
    Private Sub CallJavascriptComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CallJavascriptComboBox1.SelectedIndexChanged
        ' SelectedIndex is -1 after the list is cleared, so nothing is copied then. OK saves the
        ' text box, not the list.
        If CallJavascriptComboBox1.SelectedIndex >= 0 Then CallJavascriptTextBox2.Text = CallJavascriptComboBox1.SelectedItem
    End Sub

    Private Sub CallJavascriptButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CallJavascriptButton1.Click
        Me.Close()
        RaiseEvent ShowEventChooser()
    End Sub

    Private Sub CallJavascriptButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CallJavascriptButton2.Click
        ' The name is tested first. On failure, the message and its title come from the
        ' application settings and the dialog stays open.
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(CallJavascriptTextBox1.Text) Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("EventNameError.Text", GetType(System.String)), MsgBoxStyle.Information, _
                   New System.Configuration.AppSettingsReader().GetValue("EventNameErrorTitle.Text", GetType(System.String)))
            Exit Sub
        End If
        ' The fields are written into mCurJavascriptEvent before CheckIt runs, so a failed check
        ' still leaves them on that instance, which has not been added or updated yet.
        mCurJavascriptEvent.Name = CallJavascriptTextBox1.Text
        mCurJavascriptEvent.JSCall = CallJavascriptTextBox2.Text
        mCurJavascriptEvent.Target = CallJavascriptTextBox3.Text
        If Not mCurJavascriptEvent.CheckIt Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(System.String)))
            Exit Sub
        End If

        Me.Close()
        If mEdit Then
            RaiseEvent UpdateTypeEvent(mOldJavascriptEvent, mCurJavascriptEvent)
        Else
            RaiseEvent AddTypeEvent(mCurJavascriptEvent)
        End If
    End Sub
#End Region

End Class
