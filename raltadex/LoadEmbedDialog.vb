' Runs the add and edit dialog for an embedded content event. EditEvent or AddOneEvent sets the
' mode, then ShowTypedDialog keeps the descriptor and shows the form modally. Load has the
' descriptor configure itself, copies its settings onto the controls and takes the working
' URLEvent from it. Browsing a file and picking a layer write straight into that working event. OK
' checks the name and the event, closes the form and raises UpdateTypeEvent or AddTypeEvent;
' Cancel closes it and raises ShowEventChooser.
Imports raltadex.Application

''' <summary>
''' One form for the embedded contents (Flash, image, PDF) shown on a layer. The descriptor given to
''' ShowTypedDialog sets the title, the browse button, the file filter and folder, the default name
''' prefix and the content size limit, and builds the event.
''' </summary>
Public Class LoadEmbedDialog
    Implements BaseDialog

    Public Event ShowEventChooser() Implements BaseDialog.ShowEventChooser
    Public Event AddTypeEvent(ByVal E As raltadex.Events.BaseEvent) Implements BaseDialog.AddTypeEvent
    Public Event UpdateTypeEvent(ByVal oldE As raltadex.Events.BaseEvent, ByVal newE As raltadex.Events.BaseEvent) Implements BaseDialog.UpdateTypeEvent

    Private WithEvents mLayoutChooser As LayoutChooser
    Private mCurURLEvent As raltadex.Events.URLEvent
    Private mOldURLEvent As raltadex.Events.URLEvent
    Private mEdit As Boolean
    Private mDialog As raltadex.FileDialog.BaseEventDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "BaseDialog Implementation"
    ''' <summary>
    ''' Load reads mEdit and mOldURLEvent, so this or AddOneEvent must be called before
    ''' ShowTypedDialog.
    ''' </summary>
    Public Sub EditEvent(ByVal e As raltadex.Events.BaseEvent) Implements BaseDialog.EditEvent
        mEdit = True
        mOldURLEvent = e
    End Sub

    Public Sub AddOneEvent() Implements BaseDialog.AddOneEvent
        mEdit = False
    End Sub

    Public Sub ShowTypedDialog(ByVal E As raltadex.FileDialog.BaseEventDialog) Implements BaseDialog.ShowTypedDialog
        mDialog = E
        Me.ShowDialog()
    End Sub
#End Region

    Private Sub LoadEmbedDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim App As ApplicationProxy = ApplicationProxy.GetInstance()

        ' This must run first, because the lines after it read FileDialogProperties.
        mDialog.setDialogProperties(New System.Configuration.AppSettingsReader, Me.Handle)
        Me.Text = mDialog.FileDialogProperties.DialogTitle
        LoadEmbedButton1.Text = mDialog.FileDialogProperties.EmbedButtonText
        OpenFileDialog1.InitialDirectory = mDialog.FileDialogProperties.OpenFileDialogInitialDirectory
        OpenFileDialog1.Filter = mDialog.FileDialogProperties.OpenFileDialogFilter
        ' The chooser is created once and kept, so its LayerSelected handler stays wired. It
        ' refills its list each time it is shown.
        If IsNothing(mLayoutChooser) Then
            mLayoutChooser = New LayoutChooser()
        End If

        If mEdit Then
            ' Edits go to a copy; the original is passed along with it to UpdateTypeEvent.
            mCurURLEvent = mDialog.getCorrespondingEventInstance(mOldURLEvent)
        Else
            mCurURLEvent = mDialog.getCorrespondingEventInstance()
            ' D4 pads the event count to four digits: with 7 events the name is the prefix
            ' followed by 0007. A count of 12345 would give five digits.
            mCurURLEvent.Name = mDialog.FileDialogProperties.EventNamePrefix & App.Events.Count.ToString("D4")
        End If
        ' The instance from the descriptor must already have a File and a Layer, because their
        ' Path and Name are read here.
        LoadEmbedTextBox2.Text = mCurURLEvent.File.Path
        LoadEmbedTextBox3.Text = mCurURLEvent.Layer.Name
        LoadEmbedTextBox4.Text = mCurURLEvent.Name
    End Sub

    ''' <summary>
    ''' A file larger than the descriptor's content size limit (in bytes, -1 for none) is refused and
    ''' the file dialog stays open.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        If mDialog.ContentSizeLimit <> -1 AndAlso New System.IO.FileInfo(OpenFileDialog1.FileName).Length > mDialog.ContentSizeLimit Then
            ' The limit is shown after integer division, so a limit of 1,500,000 bytes appears as
            ' 1464 KB.
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("ContentSizeLimitError.Text", GetType(System.String)) & " " & CStr(mDialog.ContentSizeLimit \ 1024) & " KB")
            e.Cancel = True
            Exit Sub
        End If
        ' This is reached only for an accepted file, so a refused file leaves the event's File as
        ' it was.
        mCurURLEvent.File = New raltadex.fileutil.LocalFile
        mCurURLEvent.File.Path = OpenFileDialog1.FileName
        LoadEmbedTextBox2.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub mLayoutChooser_LayerSelected(ByVal l As raltadex.Layout.Layer) Handles mLayoutChooser.LayerSelected
        mCurURLEvent.Layer = l
        LoadEmbedTextBox3.Text = l.Name
    End Sub

#Region "Called by UI"
    Private Sub LoadEmbedButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadEmbedButton1.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub LoadEmbedButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadEmbedButton4.Click
        mLayoutChooser.ShowDialog()
    End Sub

    Private Sub LoadEmbedButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadEmbedButton2.Click
        Me.Close()
        RaiseEvent ShowEventChooser()
    End Sub

    Private Sub LoadEmbedButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadEmbedButton3.Click
        ' The name is checked before anything is written, so a refused name leaves the working
        ' event unchanged.
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(LoadEmbedTextBox4.Text) Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("EventNameError.Text", GetType(System.String)), MsgBoxStyle.Information, _
                   New System.Configuration.AppSettingsReader().GetValue("EventNameErrorTitle.Text", GetType(System.String)))
            Exit Sub
        End If
        mCurURLEvent.Name = LoadEmbedTextBox4.Text
        ' The chooser hands over the layout's own Layer, so this writes the event name into the
        ' layer object the current layout holds.
        mCurURLEvent.Layer.Text = mCurURLEvent.Name
        ' If this check fails, the form stays open, and the name and layer text set above remain
        ' on the working event.
        If Not mCurURLEvent.CheckIt Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(System.String)))
            Exit Sub
        End If

        ' As with Cancel, the form is closed before the event is raised.
        Me.Close()
        If mEdit Then
            RaiseEvent UpdateTypeEvent(mOldURLEvent, mCurURLEvent)
        Else
            RaiseEvent AddTypeEvent(mCurURLEvent)
        End If
    End Sub
#End Region

End Class
