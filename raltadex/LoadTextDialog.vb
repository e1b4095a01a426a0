' Builds or edits a text event from an HTML file. The user picks a file, which is rejected if it
' has framesets or external URLs; otherwise it is copied to a temporary .html page and shown in
' the embedded browser, and a layer comes from a LayoutChooser. Confirming checks the name and the
' event, then raises AddTypeEvent or UpdateTypeEvent, depending on whether AddOneEvent or
' EditEvent was called last. ShowTypedDialog supplies mDialog, which the file button reads, so it
' has to run first. The current event outlives a close and is only cleared by a successful confirm
' or by an add that follows an edit.
Option Explicit On 

Imports AxSHDocVw
Imports SHDocVw
Imports System.Configuration
Imports System.Windows
Partial Public Class LoadTextDialog
    Implements BaseDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Event UpdateTypeEvent As BaseDialog.UpdateTypeEventEventHandler Implements BaseDialog.UpdateTypeEvent
    Public Event ShowEventChooser As BaseDialog.ShowEventChooserEventHandler Implements BaseDialog.ShowEventChooser
    Public Event AddTypeEvent As BaseDialog.AddTypeEventEventHandler Implements BaseDialog.AddTypeEvent

    Private WithEvents mLayoutChooser As LayoutChooser
    Private mCurTextEvent As Events.TextEvent
    ''' <summary>
    ''' Default names are this prefix plus the event count padded to four digits, so with 7 events
    ''' the name is "showtxt_0007".
    ''' </summary>
    Private mEventNamePrefix As String = "showtxt_"
    Private mDialog As FileDialog.BaseEventDialog
    Private mEdit As Boolean
    Private mOldTextEvent As Events.TextEvent

    ''' <summary>
    ''' Runs on Activated as well as Load, so it runs again each time the dialog comes to the front.
    ''' The null checks keep an event still being built, and its fields, from being reset.
    ''' </summary>
    Private Sub LoadTextDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load, MyBase.Activated
        If IsNothing(mLayoutChooser) Then
            mLayoutChooser = New LayoutChooser()
        End If
        If IsNothing(mCurTextEvent) Then
            mCurTextEvent = New Events.TextEvent()
            LoadTextTextBox2.Text = ""
            LoadTextTextBox3.Text = ""
            LoadTextTextBox4.Text = mEventNamePrefix + Application.ApplicationProxy.GetInstance().Events.Count.ToString("D4")
        End If

        ' Confirm stays off while there is no file path. DocumentComplete turns it on once a
        ' preview has loaded.
        If LoadTextTextBox2.Text = "" Then
            LoadTextButton4.Enabled = False
        End If
    End Sub

    Private Sub DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles LoadTextWebBrowser.DocumentComplete
        LoadTextButton4.Enabled = True
    End Sub

    Private Sub UpdateFields()
        LoadTextTextBox3.Text = mCurTextEvent.Layer.Name
        LoadTextTextBox4.Text = mCurTextEvent.Name
    End Sub

    Private Sub LoadTextButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTextButton3.Click
        ' Closing a dialog shown with ShowDialog only hides it, so the current event and fields
        ' survive a return to this dialog. (Hide would end ShowDialog too, but under Mono it leaves
        ' the owner window disabled.)
        Me.Close()
        RaiseEvent ShowEventChooser()
    End Sub

    Private Sub LoadTextButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTextButton4.Click
        ' A name with stressed characters is rejected before the event is touched. The message
        ' text and its title are read from the app settings.
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(LoadTextTextBox4.Text) Then
            MsgBox(CType(New System.Configuration.AppSettingsReader().GetValue("EventNameError.Text", GetType(System.String)), String), MsgBoxStyle.Information, CType(New System.Configuration.AppSettingsReader().GetValue("EventNameErrorTitle.Text", GetType(System.String)), String))
        Else
            mCurTextEvent.Name = LoadTextTextBox4.Text
            ' The layer's text is kept equal to the event name.
            mCurTextEvent.Layer.Text = mCurTextEvent.Name

            ' If CheckIt fails, the error is reported and the dialog stays open with the event as
            ' it is.
            If Not (mCurTextEvent.CheckIt()) Then
                Application.ApplicationProxy.GetInstance().SetError("One or more required fields are missing.")
            Else
                If mEdit Then
                    RaiseEvent UpdateTypeEvent(mOldTextEvent, mCurTextEvent)
                Else
                    RaiseEvent AddTypeEvent(mCurTextEvent)
                End If
                ' Closing validates the name box, whose handler still needs the event.
                Me.Close()
                ' Clearing the event makes the next Load or Activated build a fresh one.
                mCurTextEvent = Nothing
            End If
        End If
    End Sub

    Private Sub LoadTextButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTextButton1.Click
        ' mDialog is set by ShowTypedDialog, and its properties supply the start folder and filter
        ' for the file picker.
        mDialog.setDialogProperties(New AppSettingsReader(), Me.Handle)
        OpenFileDialog1.InitialDirectory = mDialog.FileDialogProperties.OpenFileDialogInitialDirectory
        OpenFileDialog1.Filter = mDialog.FileDialogProperties.OpenFileDialogFilter
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub LoadTextButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTextButton2.Click
        mLayoutChooser.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

        Dim checker As New Strategies.TextHTMLChecker(Me.OpenFileDialog1.FileName)

        ' A rejected file leaves confirm off, because no page is navigated and so DocumentComplete
        ' never fires.
        LoadTextButton4.Enabled = False
        LoadTextTextBox2.Text = OpenFileDialog1.FileName

        If checker.checkFrameset() Then
            Application.ApplicationProxy.GetInstance().SetError("Incorrect file : contains framesets")
        ElseIf checker.checkExternalURLs() Then
            Application.ApplicationProxy.GetInstance().SetError("Incorrect file : contains external URLs")
        Else
            Dim EmbeddedURL As String

            Try

                ' GetTempFileName creates an empty file. ChangeExtension only derives a second
                ' path ending in .html, and that is where the copy is saved so the browser renders
                ' it as HTML.
                EmbeddedURL = System.IO.Path.GetTempFileName()

                'Copy text to a new page
                EmbeddedURL = System.IO.Path.ChangeExtension(EmbeddedURL, ".html")

                mCurTextEvent.HTMLData = New Events.HTMLData(OpenFileDialog1.FileName)

                mCurTextEvent.HTMLData.SaveToFile(EmbeddedURL)

                ' The name is reset to the prefixed default on every file load, in edit mode too.
                mCurTextEvent.Name = mEventNamePrefix + Application.ApplicationProxy.GetInstance().Events.Count.ToString("D4")
                UpdateFields()

                LoadTextWebBrowser.Navigate(EmbeddedURL)
            Catch ex As Exception
                Application.ApplicationProxy.GetInstance().SetError("Error while processing HTML file")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The chosen layer replaces the event's layer, and the layer and name boxes are refreshed.
    ''' </summary>
    Private Sub mLayoutChooser_LayerSelected(ByVal l As raltadex.Layout.Layer) Handles mLayoutChooser.LayerSelected
        mCurTextEvent.Layer = l
        UpdateFields()
    End Sub

    ''' <summary>
    ''' Leaving the name box pushes its text into both the event name and the layer text, the same
    ''' as confirming does.
    ''' </summary>
    Private Sub LoadTextTextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadTextTextBox4.Validated
        mCurTextEvent.Name = LoadTextTextBox4.Text
        mCurTextEvent.Layer.Text = mCurTextEvent.Name
        UpdateFields()
    End Sub

    ''' <summary>
    ''' An edit left by Cancel is dropped, so the next add starts a fresh event.
    ''' </summary>
    Public Sub AddOneEvent() Implements raltadex.BaseDialog.AddOneEvent
        ' mEdit is cleared in every case, so a confirm after this raises AddTypeEvent.
        If mEdit Then mCurTextEvent = Nothing
        mEdit = False
    End Sub

    ''' <summary>
    ''' Edits go to a copy; the original is passed along with it to UpdateTypeEvent.
    ''' </summary>
    Public Sub EditEvent(ByVal e As raltadex.Events.BaseEvent) Implements raltadex.BaseDialog.EditEvent
        mEdit = True
        mOldTextEvent = e
        mCurTextEvent = New Events.TextEvent(mOldTextEvent)
        ' Filling the path box keeps the Load check from turning confirm off for an event that
        ' already has its file.
        LoadTextTextBox2.Text = mCurTextEvent.HTMLData.FileName
        UpdateFields()
    End Sub

    Public Sub ShowTypedDialog(ByVal E As FileDialog.BaseEventDialog) Implements raltadex.BaseDialog.ShowTypedDialog
        mDialog = E
        ' Shown modally, so this call returns only when the dialog is closed.
        Me.ShowDialog()
    End Sub

End Class
