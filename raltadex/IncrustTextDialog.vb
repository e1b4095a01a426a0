''' <summary>
''' Adds or edits a TextIncrustationEvent: a text laid over the video for a duration, in a font and
''' colour, at a position, optionally on a banner of a chosen colour.
''' </summary>
Public Class IncrustTextDialog
    Implements BaseDialog

    Public Event ShowEventChooser() Implements BaseDialog.ShowEventChooser
    Public Event AddTypeEvent(ByVal E As raltadex.Events.BaseEvent) Implements BaseDialog.AddTypeEvent
    Public Event UpdateTypeEvent(ByVal oldE As raltadex.Events.BaseEvent, ByVal newE As raltadex.Events.BaseEvent) Implements BaseDialog.UpdateTypeEvent

    Private mCurTextIncrustationEvent As raltadex.Events.TextIncrustationEvent
    Private mOldTextIncrustationEvent As raltadex.Events.TextIncrustationEvent
    Private mEdit As Boolean
    Private mEventNamePrefix As String = "incrusttxt_"
    Private mDialog As raltadex.FileDialog.BaseEventDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "BaseDialog Implementation"
    ''' <summary>
    ''' Load reads mEdit and mOldTextIncrustationEvent, so EditEvent or AddOneEvent must be called
    ''' before ShowTypedDialog.
    ''' </summary>
    Public Sub EditEvent(ByVal e As raltadex.Events.BaseEvent) Implements BaseDialog.EditEvent
        mEdit = True
        mOldTextIncrustationEvent = e
    End Sub

    Public Sub AddOneEvent() Implements BaseDialog.AddOneEvent
        mEdit = False
    End Sub

    Public Sub ShowTypedDialog(ByVal E As raltadex.FileDialog.BaseEventDialog) Implements BaseDialog.ShowTypedDialog
        mDialog = E
        Me.ShowDialog()
    End Sub
#End Region

    ''' <summary>
    ''' A new event takes the font and colour last chosen in the font dialog. The controls are
    ''' filled from the event once here; OK reads them back.
    ''' </summary>
    Private Sub IncrustTextDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mEdit Then
            ' Edits go to a copy; the original is passed along with it to UpdateTypeEvent.
            mCurTextIncrustationEvent = mDialog.getCorrespondingEventInstance(mOldTextIncrustationEvent)
        Else
            mCurTextIncrustationEvent = mDialog.getCorrespondingEventInstance()
            mCurTextIncrustationEvent.Name = mEventNamePrefix & Application.ApplicationProxy.GetInstance().Events.Count.ToString("D4")
            mCurTextIncrustationEvent.TextFont = FontDialog1.Font
            mCurTextIncrustationEvent.FontColor = FontDialog1.Color
        End If
        With mCurTextIncrustationEvent
            IncrustTextTextBox4.Text = .Name
            IncrustTextTextBox2.Text = .FontText
            FontDialog1.Font = .TextFont
            FontDialog1.Color = .FontColor
            ' A new event has no length yet (-1).
            IncrustTextNumericUpDown1.Value = Math.Max(0, .Length)
            IncrustTextNumericUpDown2.Value = .FontPosition.X
            IncrustTextNumericUpDown3.Value = .FontPosition.Y
            IncrustTextCheckBox1.Checked = .BannerEnabled
            IncrustTextPanel1.BackColor = .BannerColor
        End With
        ShowFont()
    End Sub

    Private Sub ShowFont()
        IncrustTextLabel5.Text = FontDialog1.Font.Name & " " & FontDialog1.Font.SizeInPoints
        IncrustTextLabel5.ForeColor = FontDialog1.Color
    End Sub

#Region "Called by UI"
    Private Sub IncrustTextButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustTextButton1.Click
        If FontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then ShowFont()
    End Sub

    Private Sub IncrustTextButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustTextButton4.Click
        ColorDialog1.Color = IncrustTextPanel1.BackColor
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then IncrustTextPanel1.BackColor = ColorDialog1.Color
    End Sub

    Private Sub IncrustTextButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustTextButton2.Click
        Me.Close()
        RaiseEvent ShowEventChooser()
    End Sub

    ''' <summary>
    ''' The text is drawn on a frame filled with the event's colour, which is made transparent so
    ''' that only the text (and its banner) covers the video.
    ''' </summary>
    Private Sub IncrustTextButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrustTextButton3.Click
        If Not clsEncodeUrl.CheckStringContainsNoStressedChar(IncrustTextTextBox4.Text) Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("EventNameError.Text", GetType(System.String)), MsgBoxStyle.Information, _
                   New System.Configuration.AppSettingsReader().GetValue("EventNameErrorTitle.Text", GetType(System.String)))
            Exit Sub
        End If
        With mCurTextIncrustationEvent
            .Name = IncrustTextTextBox4.Text
            .FontText = IncrustTextTextBox2.Text
            .TextFont = FontDialog1.Font
            .FontColor = FontDialog1.Color
            .Length = IncrustTextNumericUpDown1.Value
            .FontPosition = New Point(IncrustTextNumericUpDown2.Value, IncrustTextNumericUpDown3.Value)
            .BannerEnabled = IncrustTextCheckBox1.Checked
            .BannerColor = IncrustTextPanel1.BackColor
            .Transparent = True
        End With
        If Not mCurTextIncrustationEvent.CheckIt Or mCurTextIncrustationEvent.FontText = "" Then
            MsgBox(New System.Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(System.String)))
            Exit Sub
        End If

        Me.Close()
        If mEdit Then
            RaiseEvent UpdateTypeEvent(mOldTextIncrustationEvent, mCurTextIncrustationEvent)
        Else
            RaiseEvent AddTypeEvent(mCurTextIncrustationEvent)
        End If
    End Sub
#End Region

End Class
