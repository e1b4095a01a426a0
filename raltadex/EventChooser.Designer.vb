Partial Class EventChooser
#Region " Windows Form Designer generated code "

    ''
    'Clean up any resources being used.
    '
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents EventChooserTabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents BasicEventButton2 As raltadex.PersonalizedButton
    Friend WithEvents BasicEventButton1 As raltadex.PersonalizedButton
    Friend WithEvents EventChooserTabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents MultimediaEventButton2 As raltadex.PersonalizedButton
    Friend WithEvents MultimediaEventButton1 As raltadex.PersonalizedButton
    Friend WithEvents EventChooserTabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents IncrustationEventButton2 As raltadex.PersonalizedButton
    Friend WithEvents IncrustationEventButton1 As raltadex.PersonalizedButton
    Friend WithEvents EventChooserTabControl As System.Windows.Forms.TabControl
    Friend WithEvents Help_ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents AdvancedEventButton1 As raltadex.PersonalizedButton
    Friend WithEvents AdvancedEventPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextEventButton3 As raltadex.PersonalizedButton
    Friend WithEvents TextEventButton2 As raltadex.PersonalizedButton
    Friend WithEvents EventChooserTabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Quit_PButton As raltadex.PersonalizedButton
    Friend WithEvents HilightTextEventButton As raltadex.PersonalizedButton


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EventChooser))
        Dim AppSettings As New System.Configuration.AppSettingsReader
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.EventChooserTabPage1 = New System.Windows.Forms.TabPage
        Me.BasicEventButton2 = New raltadex.PersonalizedButton
        Me.BasicEventButton1 = New raltadex.PersonalizedButton
        Me.EventChooserTabPage3 = New System.Windows.Forms.TabPage
        Me.MultimediaEventButton2 = New raltadex.PersonalizedButton
        Me.MultimediaEventButton1 = New raltadex.PersonalizedButton
        Me.EventChooserTabPage4 = New System.Windows.Forms.TabPage
        Me.IncrustationEventButton2 = New raltadex.PersonalizedButton
        Me.IncrustationEventButton1 = New raltadex.PersonalizedButton
        Me.EventChooserTabControl = New System.Windows.Forms.TabControl
        Me.EventChooserTabPage2 = New System.Windows.Forms.TabPage
        Me.HilightTextEventButton = New raltadex.PersonalizedButton
        Me.AdvancedEventButton1 = New raltadex.PersonalizedButton
        Me.AdvancedEventPictureBox1 = New System.Windows.Forms.PictureBox
        Me.TextEventButton3 = New raltadex.PersonalizedButton
        Me.TextEventButton2 = New raltadex.PersonalizedButton
        Me.Help_ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Quit_PButton = New raltadex.PersonalizedButton
        Me.EventChooserTabPage1.SuspendLayout()
        Me.EventChooserTabPage3.SuspendLayout()
        Me.EventChooserTabPage4.SuspendLayout()
        Me.EventChooserTabControl.SuspendLayout()
        Me.EventChooserTabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'EventChooserTabPage1
        '
        Me.EventChooserTabPage1.BackgroundImage = CType(resources.GetObject("EventChooserTabPage1.BackgroundImage"), System.Drawing.Image)
        Me.EventChooserTabPage1.Controls.Add(Me.BasicEventButton2)
        Me.EventChooserTabPage1.Controls.Add(Me.BasicEventButton1)
        Me.EventChooserTabPage1.Location = New System.Drawing.Point(4, 22)
        Me.EventChooserTabPage1.Name = "EventChooserTabPage1"
        Me.EventChooserTabPage1.Size = New System.Drawing.Size(372, 94)
        Me.EventChooserTabPage1.TabIndex = 0
        Me.EventChooserTabPage1.Text = CType(AppSettings.GetValue("EventChooserTabPage1.Text", GetType(System.String)), String)
        '
        'BasicEventButton2
        '
        Me.BasicEventButton2.BackColor = System.Drawing.Color.Transparent
        Me.BasicEventButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BasicEventButton2.Image = CType(resources.GetObject("BasicEventButton2.Image"), System.Drawing.Image)
        Me.BasicEventButton2.Location = New System.Drawing.Point(216, 16)
        Me.BasicEventButton2.Name = "BasicEventButton2"
        Me.BasicEventButton2.Size = New System.Drawing.Size(90, 60)
        Me.BasicEventButton2.TabIndex = 4
        '
        'BasicEventButton1
        '
        Me.BasicEventButton1.BackColor = System.Drawing.Color.Transparent
        Me.BasicEventButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BasicEventButton1.Image = CType(resources.GetObject("BasicEventButton1.Image"), System.Drawing.Image)
        Me.BasicEventButton1.Location = New System.Drawing.Point(56, 16)
        Me.BasicEventButton1.Name = "BasicEventButton1"
        Me.BasicEventButton1.Size = New System.Drawing.Size(90, 60)
        Me.BasicEventButton1.TabIndex = 1
        '
        'EventChooserTabPage3
        '
        Me.EventChooserTabPage3.BackgroundImage = CType(resources.GetObject("EventChooserTabPage3.BackgroundImage"), System.Drawing.Image)
        Me.EventChooserTabPage3.Controls.Add(Me.MultimediaEventButton2)
        Me.EventChooserTabPage3.Controls.Add(Me.MultimediaEventButton1)
        Me.EventChooserTabPage3.Location = New System.Drawing.Point(4, 22)
        Me.EventChooserTabPage3.Name = "EventChooserTabPage3"
        Me.EventChooserTabPage3.Size = New System.Drawing.Size(372, 94)
        Me.EventChooserTabPage3.TabIndex = 2
        Me.EventChooserTabPage3.Text = CType(AppSettings.GetValue("EventChooserTabPage3.Text", GetType(System.String)), String)
        '
        'MultimediaEventButton2
        '
        Me.MultimediaEventButton2.BackColor = System.Drawing.Color.Transparent
        Me.MultimediaEventButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MultimediaEventButton2.Image = CType(resources.GetObject("MultimediaEventButton2.Image"), System.Drawing.Image)
        Me.MultimediaEventButton2.Location = New System.Drawing.Point(216, 16)
        Me.MultimediaEventButton2.Name = "MultimediaEventButton2"
        Me.MultimediaEventButton2.Size = New System.Drawing.Size(90, 60)
        Me.MultimediaEventButton2.TabIndex = 10
        '
        'MultimediaEventButton1
        '
        Me.MultimediaEventButton1.BackColor = System.Drawing.Color.Transparent
        Me.MultimediaEventButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MultimediaEventButton1.Image = CType(resources.GetObject("MultimediaEventButton1.Image"), System.Drawing.Image)
        Me.MultimediaEventButton1.Location = New System.Drawing.Point(56, 16)
        Me.MultimediaEventButton1.Name = "MultimediaEventButton1"
        Me.MultimediaEventButton1.Size = New System.Drawing.Size(90, 60)
        Me.MultimediaEventButton1.TabIndex = 7
        '
        'EventChooserTabPage4
        '
        Me.EventChooserTabPage4.BackgroundImage = CType(resources.GetObject("EventChooserTabPage4.BackgroundImage"), System.Drawing.Image)
        Me.EventChooserTabPage4.Controls.Add(Me.IncrustationEventButton2)
        Me.EventChooserTabPage4.Controls.Add(Me.IncrustationEventButton1)
        Me.EventChooserTabPage4.Location = New System.Drawing.Point(4, 22)
        Me.EventChooserTabPage4.Name = "EventChooserTabPage4"
        Me.EventChooserTabPage4.Size = New System.Drawing.Size(372, 94)
        Me.EventChooserTabPage4.TabIndex = 3
        Me.EventChooserTabPage4.Text = CType(AppSettings.GetValue("EventChooserTabPage4.Text", GetType(System.String)), String)
        '
        'IncrustationEventButton2
        '
        Me.IncrustationEventButton2.BackColor = System.Drawing.Color.Transparent
        Me.IncrustationEventButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IncrustationEventButton2.Enabled = False
        Me.IncrustationEventButton2.Image = CType(resources.GetObject("IncrustationEventButton2.Image"), System.Drawing.Image)
        Me.IncrustationEventButton2.Location = New System.Drawing.Point(216, 16)
        Me.IncrustationEventButton2.Name = "IncrustationEventButton2"
        Me.IncrustationEventButton2.Size = New System.Drawing.Size(90, 60)
        Me.IncrustationEventButton2.TabIndex = 13
        '
        'IncrustationEventButton1
        '
        Me.IncrustationEventButton1.BackColor = System.Drawing.Color.Transparent
        Me.IncrustationEventButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IncrustationEventButton1.Image = CType(resources.GetObject("IncrustationEventButton1.Image"), System.Drawing.Image)
        Me.IncrustationEventButton1.Location = New System.Drawing.Point(56, 16)
        Me.IncrustationEventButton1.Name = "IncrustationEventButton1"
        Me.IncrustationEventButton1.Size = New System.Drawing.Size(90, 60)
        Me.IncrustationEventButton1.TabIndex = 10
        '
        'EventChooserTabControl
        '
        Me.EventChooserTabControl.Controls.Add(Me.EventChooserTabPage1)
        Me.EventChooserTabControl.Controls.Add(Me.EventChooserTabPage3)
        Me.EventChooserTabControl.Controls.Add(Me.EventChooserTabPage2)
        Me.EventChooserTabControl.Controls.Add(Me.EventChooserTabPage4)
        Me.EventChooserTabControl.ItemSize = New System.Drawing.Size(75, 18)
        Me.EventChooserTabControl.Location = New System.Drawing.Point(0, 4)
        Me.EventChooserTabControl.Name = "EventChooserTabControl"
        Me.EventChooserTabControl.SelectedIndex = 0
        Me.EventChooserTabControl.Size = New System.Drawing.Size(380, 120)
        Me.EventChooserTabControl.TabIndex = 0
        '
        'EventChooserTabPage2
        '
        Me.EventChooserTabPage2.BackgroundImage = CType(resources.GetObject("EventChooserTabPage2.BackgroundImage"), System.Drawing.Image)
        Me.EventChooserTabPage2.Controls.Add(Me.HilightTextEventButton)
        Me.EventChooserTabPage2.Controls.Add(Me.AdvancedEventButton1)
        Me.EventChooserTabPage2.Controls.Add(Me.AdvancedEventPictureBox1)
        Me.EventChooserTabPage2.Controls.Add(Me.TextEventButton3)
        Me.EventChooserTabPage2.Controls.Add(Me.TextEventButton2)
        Me.EventChooserTabPage2.Location = New System.Drawing.Point(4, 22)
        Me.EventChooserTabPage2.Name = "EventChooserTabPage2"
        Me.EventChooserTabPage2.Size = New System.Drawing.Size(372, 94)
        Me.EventChooserTabPage2.TabIndex = 1
        Me.EventChooserTabPage2.Text = CType(AppSettings.GetValue("EventChooserTabPage2.Text", GetType(System.String)), String)
        '
        'HilightTextEventButton
        '
        Me.HilightTextEventButton.BackColor = System.Drawing.Color.Transparent
        Me.HilightTextEventButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HilightTextEventButton.Image = CType(resources.GetObject("HilightTextEventButton.Image"), System.Drawing.Image)
        Me.HilightTextEventButton.Location = New System.Drawing.Point(248, 16)
        Me.HilightTextEventButton.Name = "HilightTextEventButton"
        Me.HilightTextEventButton.Size = New System.Drawing.Size(90, 60)
        Me.HilightTextEventButton.TabIndex = 17
        '
        'AdvancedEventButton1
        '
        Me.AdvancedEventButton1.AccessibleDescription = "Hilight Text in your html synchronized document"
        Me.AdvancedEventButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AdvancedEventButton1.Enabled = False
        Me.AdvancedEventButton1.Location = New System.Drawing.Point(16, 408)
        Me.AdvancedEventButton1.Name = "AdvancedEventButton1"
        Me.AdvancedEventButton1.Size = New System.Drawing.Size(126, 23)
        Me.AdvancedEventButton1.TabIndex = 16
        Me.AdvancedEventButton1.Text = "Hilight HTML Text"
        Me.Help_ToolTip.SetToolTip(Me.AdvancedEventButton1, "Hilight Text in your html synchronized document")
        '
        'AdvancedEventPictureBox1
        '
        Me.AdvancedEventPictureBox1.Image = CType(resources.GetObject("AdvancedEventPictureBox1.Image"), System.Drawing.Image)
        Me.AdvancedEventPictureBox1.Location = New System.Drawing.Point(24, 336)
        Me.AdvancedEventPictureBox1.Name = "AdvancedEventPictureBox1"
        Me.AdvancedEventPictureBox1.Size = New System.Drawing.Size(43, 40)
        Me.AdvancedEventPictureBox1.TabIndex = 15
        Me.AdvancedEventPictureBox1.TabStop = False
        '
        'TextEventButton3
        '
        Me.TextEventButton3.BackColor = System.Drawing.Color.Transparent
        Me.TextEventButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextEventButton3.Image = CType(resources.GetObject("TextEventButton3.Image"), System.Drawing.Image)
        Me.TextEventButton3.Location = New System.Drawing.Point(136, 16)
        Me.TextEventButton3.Name = "TextEventButton3"
        Me.TextEventButton3.Size = New System.Drawing.Size(90, 60)
        Me.TextEventButton3.TabIndex = 10
        '
        'TextEventButton2
        '
        Me.TextEventButton2.BackColor = System.Drawing.Color.Transparent
        Me.TextEventButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextEventButton2.Image = CType(resources.GetObject("TextEventButton2.Image"), System.Drawing.Image)
        Me.TextEventButton2.Location = New System.Drawing.Point(24, 16)
        Me.TextEventButton2.Name = "TextEventButton2"
        Me.TextEventButton2.Size = New System.Drawing.Size(90, 60)
        Me.TextEventButton2.TabIndex = 7
        '
        'Quit_PButton
        '
        Me.Quit_PButton.BackColor = System.Drawing.Color.Transparent
        Me.Quit_PButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Quit_PButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Quit_PButton.ForeColor = System.Drawing.Color.Transparent
        Me.Quit_PButton.Image = CType(resources.GetObject("Quit_PButton.Image"), System.Drawing.Image)
        Me.Quit_PButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Quit_PButton.Location = New System.Drawing.Point(356, 0)
        Me.Quit_PButton.Name = "Quit_PButton"
        Me.Quit_PButton.Size = New System.Drawing.Size(23, 20)
        Me.Quit_PButton.TabIndex = 13
        '
        'EventChooser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(380, 124)
        Me.Controls.Add(Me.Quit_PButton)
        Me.Controls.Add(Me.EventChooserTabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EventChooser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EventChooser"
        Me.EventChooserTabPage1.ResumeLayout(False)
        Me.EventChooserTabPage3.ResumeLayout(False)
        Me.EventChooserTabPage4.ResumeLayout(False)
        Me.EventChooserTabControl.ResumeLayout(False)
        Me.EventChooserTabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
