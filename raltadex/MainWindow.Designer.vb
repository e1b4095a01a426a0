#Region "Imports"

Imports Microsoft.win32

Imports raltadex.Application
Imports raltadex.LogController
Imports raltadex.LogMessage


Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Resources
Imports System.Security.Permissions
Imports raltadex.ProducerControlLib
#End Region
Partial Public Class MainWindow
	Inherits System.Windows.Forms.Form
	Implements Application.Observer

#Region "Functions"

#Region "Windows Form designer"

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.components = New System.ComponentModel.Container
           Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
           Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainWindow))
           Me.Step4Button = New raltadex.Personalized2StateButton
           Me.Step3Button = New raltadex.Personalized2StateButton
           Me.Step2Button = New raltadex.Personalized2StateButton
           Me.Step1Button = New raltadex.Personalized2StateButton
           Me.VideoCheckBox1 = New System.Windows.Forms.CheckBox
           Me.VideoLabel3 = New System.Windows.Forms.Label
           Me.VideoTextBox2 = New System.Windows.Forms.TextBox
           Me.VideoLabel2 = New System.Windows.Forms.Label
           Me.VideoTextBox1 = New System.Windows.Forms.TextBox
           Me.InterfaceButtons_ImageList = New System.Windows.Forms.ImageList(Me.components)
           Me.VideoLabel1 = New System.Windows.Forms.Label
           Me.Browse_PersonalizedButton = New raltadex.PersonalizedButton
           Me.PreviewEvent_Button = New raltadex.PersonalizedButton
           Me.Stop_Button = New raltadex.PersonalizedButton
           Me.Pause_Button = New raltadex.PersonalizedButton
           Me.Play_Button = New raltadex.PersonalizedButton
           Me.EditEvent_Button = New raltadex.PersonalizedButton
           Me.DeleteEvent_Button = New raltadex.PersonalizedButton
           Me.AddEvent_Button = New raltadex.PersonalizedButton
           Me.EventListGrid1 = New raltadex.EventList.EventListGrid
           Me.EventVideoPlane = New raltadex.Video.VideoPlane
           Me.BrowserVideo1 = New raltadex.BrowserVideo.BrowserVideo
           Me.PublishLabel5 = New System.Windows.Forms.Label
           Me.PublishLabel4 = New System.Windows.Forms.Label
           Me.PublishLabel3 = New System.Windows.Forms.Label
           Me.PublishLabel2 = New System.Windows.Forms.Label
           Me.PublishLabel1 = New System.Windows.Forms.Label
           Me.PublishTextBox1 = New System.Windows.Forms.TextBox
           Me.PublishTextBox5 = New System.Windows.Forms.TextBox
           Me.PublishTextBox4 = New System.Windows.Forms.TextBox
           Me.PublishTextBox3 = New System.Windows.Forms.TextBox
           Me.PublishTextBox2 = New System.Windows.Forms.TextBox
           Me.PublishLabel6 = New System.Windows.Forms.Label
           Me.PublishDestinationFolderTextBox = New System.Windows.Forms.TextBox
           Me.PublishRadioButton2 = New System.Windows.Forms.RadioButton
           Me.PublishRadioButton1 = New System.Windows.Forms.RadioButton
           Me.x800x600_LayoutRadioButton = New System.Windows.Forms.RadioButton
           Me.x1024x768_LayoutRadioButton = New System.Windows.Forms.RadioButton
           Me.Basicrichmedia_LayoutRadioButton2 = New System.Windows.Forms.RadioButton
           Me.Slideshow_LayoutRadioButton1 = New System.Windows.Forms.RadioButton
           Me.PictureBox3 = New System.Windows.Forms.PictureBox
           Me.PictureBox2 = New System.Windows.Forms.PictureBox
           Me.LayoutPictureBox5 = New System.Windows.Forms.PictureBox
           Me.Webtvportal_LayoutRadioButton1 = New System.Windows.Forms.RadioButton
           Me.LayoutPictureBox4 = New System.Windows.Forms.PictureBox
           Me.Videoblog_LayoutRadioButton3 = New System.Windows.Forms.RadioButton
           Me.LayoutPictureBox3 = New System.Windows.Forms.PictureBox
           Me.Webtvsite_LayoutRadioButton2 = New System.Windows.Forms.RadioButton
           Me.PictureBox6 = New System.Windows.Forms.PictureBox
           Me.PictureBox5 = New System.Windows.Forms.PictureBox
           Me.TwoPassCheckBox = New System.Windows.Forms.CheckBox
           Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
           Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
           Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
           Me.StatusLabel = New System.Windows.Forms.Label
           Me.Step1Panel = New System.Windows.Forms.Panel
           Me.Panel2 = New System.Windows.Forms.Panel
           Me.x1280x1024_LayoutRadioButton = New System.Windows.Forms.RadioButton
           Me.Next_Step2Button = New raltadex.PersonalizedButton
           Me.Step2Panel = New System.Windows.Forms.Panel
           Me.Next_Step3Button = New raltadex.PersonalizedButton
           Me.Panel1 = New System.Windows.Forms.Panel
           Me.VideoFileTextBox = New System.Windows.Forms.TextBox
           Me.Audience_ComboBox = New System.Windows.Forms.ComboBox
           Me.VideoGroupBox1 = New System.Windows.Forms.Panel
           Me.VideoVideoPlane = New raltadex.Video.VideoPlane
           Me.VideoButton_Stop = New raltadex.PersonalizedButton
           Me.VideoButton_Play = New raltadex.PersonalizedButton
           Me.VideoButton_Pause = New raltadex.PersonalizedButton
           Me.Step3Panel = New System.Windows.Forms.Panel
           Me.VideoPanel2 = New System.Windows.Forms.Panel
           Me.LayoutDisplayer3 = New raltadex.LayoutDisplayer
           Me.Stop_Button1 = New raltadex.PersonalizedButton
           Me.Pause_Button1 = New raltadex.PersonalizedButton
           Me.Play_Button1 = New raltadex.PersonalizedButton
           Me.LayoutTab_Button = New raltadex.Personalized2StateButton
           Me.VideoTab_Button = New raltadex.Personalized2StateButton
           Me.Next_Step4Button = New raltadex.PersonalizedButton
           Me.FastPreview_CheckBox = New System.Windows.Forms.CheckBox
           Me.ZoomIn_Button = New raltadex.PersonalizedButton
           Me.ZoomOut_Button = New raltadex.PersonalizedButton
           Me.HideEvent_Button = New raltadex.PersonalizedButton
           Me.VideoPanel1 = New System.Windows.Forms.Panel
           Me.LayoutTab_Button1 = New raltadex.Personalized2StateButton
           Me.VideoTab_Button1 = New raltadex.Personalized2StateButton
           Me.Step4Panel = New System.Windows.Forms.Panel
           Me.AxHelixProducer1 = New AxHelixProducerLib.AxHelixProducer
           Me.Publish_PersonalizedButton = New raltadex.PersonalizedButton
           Me.DestinationAndClipInfoPanel = New System.Windows.Forms.Panel
           Me.Settings_PersonalizedButton = New raltadex.PersonalizedButton
           Me.MainPanel = New System.Windows.Forms.Panel
           Me.mProgressBar = New raltadex.Progress
           Me.Quit_PButton = New raltadex.PersonalizedButton
           Me.PictureBox9 = New System.Windows.Forms.PictureBox
           Me.PictureBox8 = New System.Windows.Forms.PictureBox
           Me.PictureBox7 = New System.Windows.Forms.PictureBox
           Me.NewProject_Button = New raltadex.PersonalizedButton
           Me.LoadProject_Button = New raltadex.PersonalizedButton
           Me.SaveProject_Button = New raltadex.PersonalizedButton
           Me.HelpProject_Button = New raltadex.PersonalizedButton
           Me.MainMenu1 = New raltadex.PersonalizedMainMenu
           Me.MainMenu2 = New System.Windows.Forms.MainMenu
           Me.FileMenuItem = New System.Windows.Forms.MenuItem
           Me.NewItem = New System.Windows.Forms.MenuItem
           Me.OpenItem = New System.Windows.Forms.MenuItem
           Me.SaveItem = New System.Windows.Forms.MenuItem
           Me.SaveAsItem = New System.Windows.Forms.MenuItem
           Me.ExitItem = New System.Windows.Forms.MenuItem
           Me.HelpMenuItem = New System.Windows.Forms.MenuItem
           Me.HelpItem = New System.Windows.Forms.MenuItem
           Me.AboutItem = New System.Windows.Forms.MenuItem
           Me.Minimize_PersonalizedButton = New raltadex.PersonalizedButton
           Me.ShowHideBar_PersonalizedButton = New raltadex.PersonalizedButton
           Me.Help_ToolTip = New System.Windows.Forms.ToolTip(Me.components)
           Me.Step1Panel.SuspendLayout()
           Me.Panel2.SuspendLayout()
           Me.Step2Panel.SuspendLayout()
           Me.Panel1.SuspendLayout()
           Me.VideoGroupBox1.SuspendLayout()
           Me.Step3Panel.SuspendLayout()
           Me.VideoPanel2.SuspendLayout()
           Me.VideoPanel1.SuspendLayout()
           Me.Step4Panel.SuspendLayout()
           CType(Me.AxHelixProducer1, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.DestinationAndClipInfoPanel.SuspendLayout()
           Me.MainPanel.SuspendLayout()
           Me.SuspendLayout()
           '
           'Step4Button
           '
           Me.Step4Button.Anchor = CType(0, System.Windows.Forms.AnchorStyles)
           Me.Step4Button.BackColor = System.Drawing.Color.Transparent
           Me.Step4Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Step4Button.Enabled = False
           Me.Step4Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Step4Button.ForeColor = System.Drawing.Color.Transparent
           Me.Step4Button.Location = New System.Drawing.Point(520, 1)
           Me.Step4Button.Name = "Step4Button"
           Me.Step4Button.Pushed = False
           Me.Step4Button.Size = New System.Drawing.Size(159, 30)
           Me.Step4Button.TabIndex = 10
           '
           'Step3Button
           '
           Me.Step3Button.Anchor = CType(0, System.Windows.Forms.AnchorStyles)
           Me.Step3Button.BackColor = System.Drawing.Color.Transparent
           Me.Step3Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Step3Button.Enabled = False
           Me.Step3Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Step3Button.ForeColor = System.Drawing.Color.Transparent
           Me.Step3Button.Location = New System.Drawing.Point(352, 1)
           Me.Step3Button.Name = "Step3Button"
           Me.Step3Button.Pushed = False
           Me.Step3Button.Size = New System.Drawing.Size(159, 30)
           Me.Step3Button.TabIndex = 9
           '
           'Step2Button
           '
           Me.Step2Button.Anchor = CType(0, System.Windows.Forms.AnchorStyles)
           Me.Step2Button.BackColor = System.Drawing.Color.Transparent
           Me.Step2Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Step2Button.Enabled = False
           Me.Step2Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Step2Button.ForeColor = System.Drawing.Color.Transparent
           Me.Step2Button.Location = New System.Drawing.Point(184, 1)
           Me.Step2Button.Name = "Step2Button"
           Me.Step2Button.Pushed = False
           Me.Step2Button.Size = New System.Drawing.Size(159, 30)
           Me.Step2Button.TabIndex = 8
           '
           'Step1Button
           '
           Me.Step1Button.Anchor = CType(0, System.Windows.Forms.AnchorStyles)
           Me.Step1Button.BackColor = System.Drawing.Color.Transparent
           Me.Step1Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Step1Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Step1Button.ForeColor = System.Drawing.Color.Transparent
           Me.Step1Button.Location = New System.Drawing.Point(16, 1)
           Me.Step1Button.Name = "Step1Button"
           Me.Step1Button.Pushed = False
           Me.Step1Button.Size = New System.Drawing.Size(159, 30)
           Me.Step1Button.TabIndex = 7
           '
           'VideoCheckBox1
           '
           Me.VideoCheckBox1.BackColor = System.Drawing.Color.Transparent
           Me.VideoCheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoCheckBox1.Location = New System.Drawing.Point(312, 200)
           Me.VideoCheckBox1.Name = "VideoCheckBox1"
           Me.VideoCheckBox1.Size = New System.Drawing.Size(128, 40)
           Me.VideoCheckBox1.TabIndex = 4
           Me.VideoCheckBox1.Text = CType(configurationAppSettings.GetValue("VideoCheckBox1.Text", GetType(System.String)), String)
           '
           'VideoLabel3
           '
           Me.VideoLabel3.BackColor = System.Drawing.Color.Transparent
           Me.VideoLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoLabel3.Location = New System.Drawing.Point(176, 208)
           Me.VideoLabel3.Name = "VideoLabel3"
           Me.VideoLabel3.Size = New System.Drawing.Size(48, 24)
           Me.VideoLabel3.TabIndex = 3
           Me.VideoLabel3.Text = CType(configurationAppSettings.GetValue("VideoLabel3.Text", GetType(System.String)), String)
           Me.VideoLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
           '
           'VideoTextBox2
           '
           Me.VideoTextBox2.BackColor = System.Drawing.Color.Silver
           Me.VideoTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoTextBox2.Location = New System.Drawing.Point(224, 208)
           Me.VideoTextBox2.Name = "VideoTextBox2"
           Me.VideoTextBox2.Size = New System.Drawing.Size(80, 20)
           Me.VideoTextBox2.TabIndex = 2
           Me.VideoTextBox2.Text = "0"
           '
           'VideoLabel2
           '
           Me.VideoLabel2.BackColor = System.Drawing.Color.Transparent
           Me.VideoLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
           Me.VideoLabel2.Location = New System.Drawing.Point(8, 208)
           Me.VideoLabel2.Name = "VideoLabel2"
           Me.VideoLabel2.Size = New System.Drawing.Size(48, 24)
           Me.VideoLabel2.TabIndex = 1
           Me.VideoLabel2.Text = CType(configurationAppSettings.GetValue("VideoLabel2.Text", GetType(System.String)), String)
           Me.VideoLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
           '
           'VideoTextBox1
           '
           Me.VideoTextBox1.BackColor = System.Drawing.Color.Silver
           Me.VideoTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoTextBox1.Location = New System.Drawing.Point(56, 208)
           Me.VideoTextBox1.Name = "VideoTextBox1"
           Me.VideoTextBox1.Size = New System.Drawing.Size(80, 20)
           Me.VideoTextBox1.TabIndex = 0
           Me.VideoTextBox1.Text = "0"
           '
           'InterfaceButtons_ImageList
           '
           Me.InterfaceButtons_ImageList.ImageSize = New System.Drawing.Size(16, 16)
           Me.InterfaceButtons_ImageList.ImageStream = CType(resources.GetObject("InterfaceButtons_ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
           Me.InterfaceButtons_ImageList.TransparentColor = System.Drawing.Color.Transparent
           '
           'VideoLabel1
           '
           Me.VideoLabel1.BackColor = System.Drawing.Color.Transparent
           Me.VideoLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoLabel1.Location = New System.Drawing.Point(32, 16)
           Me.VideoLabel1.Name = "VideoLabel1"
           Me.VideoLabel1.Size = New System.Drawing.Size(256, 24)
           Me.VideoLabel1.TabIndex = 0
           Me.VideoLabel1.Text = CType(configurationAppSettings.GetValue("VideoLabel1.Text", GetType(System.String)), String)
           Me.VideoLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
           '
           'Browse_PersonalizedButton
           '
           Me.Browse_PersonalizedButton.BackColor = System.Drawing.Color.Transparent
           Me.Browse_PersonalizedButton.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Browse_PersonalizedButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Browse_PersonalizedButton.Image = CType(resources.GetObject("Browse_PersonalizedButton.Image"), System.Drawing.Image)
           Me.Browse_PersonalizedButton.Location = New System.Drawing.Point(256, 34)
           Me.Browse_PersonalizedButton.Name = "Browse_PersonalizedButton"
           Me.Browse_PersonalizedButton.Size = New System.Drawing.Size(88, 24)
           Me.Browse_PersonalizedButton.TabIndex = 1
           '
           'PreviewEvent_Button
           '
           Me.PreviewEvent_Button.BackColor = System.Drawing.Color.Transparent
           Me.PreviewEvent_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.PreviewEvent_Button.Image = CType(resources.GetObject("PreviewEvent_Button.Image"), System.Drawing.Image)
           Me.PreviewEvent_Button.Location = New System.Drawing.Point(464, 192)
           Me.PreviewEvent_Button.Name = "PreviewEvent_Button"
           Me.PreviewEvent_Button.Size = New System.Drawing.Size(82, 20)
           Me.PreviewEvent_Button.TabIndex = 12
           '
           'Stop_Button
           '
           Me.Stop_Button.BackColor = System.Drawing.Color.Transparent
           Me.Stop_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Stop_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Stop_Button.ForeColor = System.Drawing.Color.Transparent
           Me.Stop_Button.Image = CType(resources.GetObject("Stop_Button.Image"), System.Drawing.Image)
           Me.Stop_Button.Location = New System.Drawing.Point(160, 203)
           Me.Stop_Button.Name = "Stop_Button"
           Me.Stop_Button.Size = New System.Drawing.Size(48, 24)
           Me.Stop_Button.TabIndex = 7
           '
           'Pause_Button
           '
           Me.Pause_Button.BackColor = System.Drawing.Color.Transparent
           Me.Pause_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Pause_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Pause_Button.ForeColor = System.Drawing.Color.Transparent
           Me.Pause_Button.Image = CType(resources.GetObject("Pause_Button.Image"), System.Drawing.Image)
           Me.Pause_Button.Location = New System.Drawing.Point(96, 203)
           Me.Pause_Button.Name = "Pause_Button"
           Me.Pause_Button.Size = New System.Drawing.Size(48, 24)
           Me.Pause_Button.TabIndex = 6
           '
           'Play_Button
           '
           Me.Play_Button.BackColor = System.Drawing.Color.Transparent
           Me.Play_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Play_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Play_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.25!)
           Me.Play_Button.ForeColor = System.Drawing.Color.Transparent
           Me.Play_Button.Image = CType(resources.GetObject("Play_Button.Image"), System.Drawing.Image)
           Me.Play_Button.Location = New System.Drawing.Point(32, 203)
           Me.Play_Button.Name = "Play_Button"
           Me.Play_Button.Size = New System.Drawing.Size(48, 24)
           Me.Play_Button.TabIndex = 5
           '
           'EditEvent_Button
           '
           Me.EditEvent_Button.BackColor = System.Drawing.Color.Transparent
           Me.EditEvent_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.EditEvent_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.EditEvent_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.EditEvent_Button.ForeColor = System.Drawing.Color.Transparent
           Me.EditEvent_Button.Image = CType(resources.GetObject("EditEvent_Button.Image"), System.Drawing.Image)
           Me.EditEvent_Button.Location = New System.Drawing.Point(96, 192)
           Me.EditEvent_Button.Name = "EditEvent_Button"
           Me.EditEvent_Button.Size = New System.Drawing.Size(82, 20)
           Me.EditEvent_Button.TabIndex = 15
           '
           'DeleteEvent_Button
           '
           Me.DeleteEvent_Button.BackColor = System.Drawing.Color.Transparent
           Me.DeleteEvent_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.DeleteEvent_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.DeleteEvent_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.DeleteEvent_Button.ForeColor = System.Drawing.Color.Transparent
           Me.DeleteEvent_Button.Image = CType(resources.GetObject("DeleteEvent_Button.Image"), System.Drawing.Image)
           Me.DeleteEvent_Button.Location = New System.Drawing.Point(184, 192)
           Me.DeleteEvent_Button.Name = "DeleteEvent_Button"
           Me.DeleteEvent_Button.Size = New System.Drawing.Size(82, 20)
           Me.DeleteEvent_Button.TabIndex = 2
           '
           'AddEvent_Button
           '
           Me.AddEvent_Button.BackColor = System.Drawing.Color.Transparent
           Me.AddEvent_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.AddEvent_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.AddEvent_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.AddEvent_Button.ForeColor = System.Drawing.Color.Transparent
           Me.AddEvent_Button.Image = CType(resources.GetObject("AddEvent_Button.Image"), System.Drawing.Image)
           Me.AddEvent_Button.Location = New System.Drawing.Point(8, 192)
           Me.AddEvent_Button.Name = "AddEvent_Button"
           Me.AddEvent_Button.Size = New System.Drawing.Size(82, 20)
           Me.AddEvent_Button.TabIndex = 1
           '
           'EventListGrid1
           '
           Me.EventListGrid1.AutoScroll = True
           Me.EventListGrid1.Location = New System.Drawing.Point(4, 0)
           Me.EventListGrid1.Name = "EventListGrid1"
           Me.EventListGrid1.Size = New System.Drawing.Size(556, 184)
           Me.EventListGrid1.TabIndex = 2
           Me.EventListGrid1.TabStop = False
           '
           'EventVideoPlane
           '
           Me.EventVideoPlane.BackColor = System.Drawing.Color.Black
           Me.EventVideoPlane.fileName = Nothing
           Me.EventVideoPlane.height = 162
           Me.EventVideoPlane.Location = New System.Drawing.Point(16, 32)
           Me.EventVideoPlane.Name = "EventVideoPlane"
           Me.EventVideoPlane.Size = New System.Drawing.Size(216, 162)
           Me.EventVideoPlane.TabIndex = 1
           Me.EventVideoPlane.width = 216
           '
           'BrowserVideo1
           '
           Me.BrowserVideo1.BackColor = System.Drawing.SystemColors.Control
           Me.BrowserVideo1.BackgroundImage = CType(resources.GetObject("BrowserVideo1.BackgroundImage"), System.Drawing.Image)
           Me.BrowserVideo1.beginTime = 0
           Me.BrowserVideo1.endTime = 6
           Me.BrowserVideo1.Location = New System.Drawing.Point(24, 260)
           Me.BrowserVideo1.Name = "BrowserVideo1"
           Me.BrowserVideo1.Size = New System.Drawing.Size(680, 120)
           Me.BrowserVideo1.TabIndex = 13
           Me.BrowserVideo1.value = 0
           Me.BrowserVideo1.ZoomMax = 6
           Me.BrowserVideo1.ZoomMin = 0
           '
           'PublishLabel5
           '
           Me.PublishLabel5.BackColor = System.Drawing.Color.Transparent
           Me.PublishLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishLabel5.Location = New System.Drawing.Point(392, 168)
           Me.PublishLabel5.Name = "PublishLabel5"
           Me.PublishLabel5.Size = New System.Drawing.Size(88, 16)
           Me.PublishLabel5.TabIndex = 15
           Me.PublishLabel5.Text = CType(configurationAppSettings.GetValue("PublishLabel5.Text", GetType(System.String)), String)
           '
           'PublishLabel4
           '
           Me.PublishLabel4.BackColor = System.Drawing.Color.Transparent
           Me.PublishLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishLabel4.Location = New System.Drawing.Point(8, 264)
           Me.PublishLabel4.Name = "PublishLabel4"
           Me.PublishLabel4.Size = New System.Drawing.Size(88, 23)
           Me.PublishLabel4.TabIndex = 19
           Me.PublishLabel4.Text = CType(configurationAppSettings.GetValue("PublishLabel4.Text", GetType(System.String)), String)
           Me.PublishLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
           '
           'PublishLabel3
           '
           Me.PublishLabel3.BackColor = System.Drawing.Color.Transparent
           Me.PublishLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishLabel3.Location = New System.Drawing.Point(8, 232)
           Me.PublishLabel3.Name = "PublishLabel3"
           Me.PublishLabel3.Size = New System.Drawing.Size(88, 23)
           Me.PublishLabel3.TabIndex = 18
           Me.PublishLabel3.Text = CType(configurationAppSettings.GetValue("PublishLabel3.Text", GetType(System.String)), String)
           Me.PublishLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
           '
           'PublishLabel2
           '
           Me.PublishLabel2.BackColor = System.Drawing.Color.Transparent
           Me.PublishLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishLabel2.Location = New System.Drawing.Point(8, 200)
           Me.PublishLabel2.Name = "PublishLabel2"
           Me.PublishLabel2.Size = New System.Drawing.Size(88, 23)
           Me.PublishLabel2.TabIndex = 17
           Me.PublishLabel2.Text = CType(configurationAppSettings.GetValue("PublishLabel2.Text", GetType(System.String)), String)
           Me.PublishLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
           '
           'PublishLabel1
           '
           Me.PublishLabel1.BackColor = System.Drawing.Color.Transparent
           Me.PublishLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishLabel1.Location = New System.Drawing.Point(8, 168)
           Me.PublishLabel1.Name = "PublishLabel1"
           Me.PublishLabel1.Size = New System.Drawing.Size(88, 23)
           Me.PublishLabel1.TabIndex = 16
           Me.PublishLabel1.Text = CType(configurationAppSettings.GetValue("PublishLabel1.Text", GetType(System.String)), String)
           Me.PublishLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
           '
           'PublishTextBox1
           '
           Me.PublishTextBox1.Location = New System.Drawing.Point(104, 170)
           Me.PublishTextBox1.Name = "PublishTextBox1"
           Me.PublishTextBox1.Size = New System.Drawing.Size(272, 20)
           Me.PublishTextBox1.TabIndex = 4
           Me.PublishTextBox1.Text = ""
           '
           'PublishTextBox5
           '
           Me.PublishTextBox5.Location = New System.Drawing.Point(392, 189)
           Me.PublishTextBox5.Multiline = True
           Me.PublishTextBox5.Name = "PublishTextBox5"
           Me.PublishTextBox5.Size = New System.Drawing.Size(224, 96)
           Me.PublishTextBox5.TabIndex = 8
           Me.PublishTextBox5.Text = ""
           '
           'PublishTextBox4
           '
           Me.PublishTextBox4.Location = New System.Drawing.Point(104, 264)
           Me.PublishTextBox4.Name = "PublishTextBox4"
           Me.PublishTextBox4.Size = New System.Drawing.Size(272, 20)
           Me.PublishTextBox4.TabIndex = 7
           Me.PublishTextBox4.Text = ""
           '
           'PublishTextBox3
           '
           Me.PublishTextBox3.Location = New System.Drawing.Point(104, 232)
           Me.PublishTextBox3.Name = "PublishTextBox3"
           Me.PublishTextBox3.Size = New System.Drawing.Size(272, 20)
           Me.PublishTextBox3.TabIndex = 6
           Me.PublishTextBox3.Text = ""
           '
           'PublishTextBox2
           '
           Me.PublishTextBox2.Location = New System.Drawing.Point(104, 200)
           Me.PublishTextBox2.Name = "PublishTextBox2"
           Me.PublishTextBox2.Size = New System.Drawing.Size(272, 20)
           Me.PublishTextBox2.TabIndex = 5
           Me.PublishTextBox2.Text = ""
           '
           'PublishLabel6
           '
           Me.PublishLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishLabel6.Location = New System.Drawing.Point(16, 32)
           Me.PublishLabel6.Name = "PublishLabel6"
           Me.PublishLabel6.Size = New System.Drawing.Size(376, 16)
           Me.PublishLabel6.TabIndex = 20
           Me.PublishLabel6.Text = CType(configurationAppSettings.GetValue("PublishLabel6.Text", GetType(System.String)), String)
           '
           'PublishDestinationFolderTextBox
           '
           Me.PublishDestinationFolderTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishDestinationFolderTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.PublishDestinationFolderTextBox.Location = New System.Drawing.Point(16, 80)
           Me.PublishDestinationFolderTextBox.Name = "PublishDestinationFolderTextBox"
           Me.PublishDestinationFolderTextBox.ReadOnly = True
           Me.PublishDestinationFolderTextBox.Size = New System.Drawing.Size(240, 20)
           Me.PublishDestinationFolderTextBox.TabIndex = 2
           Me.PublishDestinationFolderTextBox.Text = CType(configurationAppSettings.GetValue("PublishTextBox6.Text", GetType(System.String)), String)
           '
           'PublishRadioButton2
           '
           Me.PublishRadioButton2.BackColor = System.Drawing.Color.Transparent
           Me.PublishRadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishRadioButton2.Location = New System.Drawing.Point(80, 48)
           Me.PublishRadioButton2.Name = "PublishRadioButton2"
           Me.PublishRadioButton2.TabIndex = 1
           Me.PublishRadioButton2.Text = CType(configurationAppSettings.GetValue("PublishRadioButton2.Text", GetType(System.String)), String)
           '
           'PublishRadioButton1
           '
           Me.PublishRadioButton1.BackColor = System.Drawing.Color.Transparent
           Me.PublishRadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PublishRadioButton1.Location = New System.Drawing.Point(16, 48)
           Me.PublishRadioButton1.Name = "PublishRadioButton1"
           Me.PublishRadioButton1.TabIndex = 0
           Me.PublishRadioButton1.Text = CType(configurationAppSettings.GetValue("PublishRadioButton1.Text", GetType(System.String)), String)
           '
           'x800x600_LayoutRadioButton
           '
           Me.x800x600_LayoutRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.x800x600_LayoutRadioButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.x800x600_LayoutRadioButton.Location = New System.Drawing.Point(8, 24)
           Me.x800x600_LayoutRadioButton.Name = "x800x600_LayoutRadioButton"
           Me.x800x600_LayoutRadioButton.Size = New System.Drawing.Size(104, 32)
           Me.x800x600_LayoutRadioButton.TabIndex = 5
           Me.x800x600_LayoutRadioButton.Text = "800x600"
           '
           'x1024x768_LayoutRadioButton
           '
           Me.x1024x768_LayoutRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.x1024x768_LayoutRadioButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.x1024x768_LayoutRadioButton.Location = New System.Drawing.Point(128, 24)
           Me.x1024x768_LayoutRadioButton.Name = "x1024x768_LayoutRadioButton"
           Me.x1024x768_LayoutRadioButton.Size = New System.Drawing.Size(104, 32)
           Me.x1024x768_LayoutRadioButton.TabIndex = 6
           Me.x1024x768_LayoutRadioButton.Text = "1024x768"
           '
           'Basicrichmedia_LayoutRadioButton2
           '
           Me.Basicrichmedia_LayoutRadioButton2.BackColor = System.Drawing.Color.Transparent
           Me.Basicrichmedia_LayoutRadioButton2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.Basicrichmedia_LayoutRadioButton2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.Basicrichmedia_LayoutRadioButton2.Location = New System.Drawing.Point(544, 192)
           Me.Basicrichmedia_LayoutRadioButton2.Name = "Basicrichmedia_LayoutRadioButton2"
           Me.Basicrichmedia_LayoutRadioButton2.Size = New System.Drawing.Size(112, 30)
           Me.Basicrichmedia_LayoutRadioButton2.TabIndex = 4
           Me.Basicrichmedia_LayoutRadioButton2.Text = "Basic RichMedia"
           Me.Basicrichmedia_LayoutRadioButton2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
           Me.Basicrichmedia_LayoutRadioButton2.Visible = False
           '
           'Slideshow_LayoutRadioButton1
           '
           Me.Slideshow_LayoutRadioButton1.BackColor = System.Drawing.Color.Transparent
           Me.Slideshow_LayoutRadioButton1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.Slideshow_LayoutRadioButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.Slideshow_LayoutRadioButton1.Location = New System.Drawing.Point(656, 120)
           Me.Slideshow_LayoutRadioButton1.Name = "Slideshow_LayoutRadioButton1"
           Me.Slideshow_LayoutRadioButton1.Size = New System.Drawing.Size(80, 30)
           Me.Slideshow_LayoutRadioButton1.TabIndex = 3
           Me.Slideshow_LayoutRadioButton1.Text = "Slide Show"
           Me.Slideshow_LayoutRadioButton1.Visible = False
           '
           'PictureBox3
           '
           Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
           Me.PictureBox3.Location = New System.Drawing.Point(536, 112)
           Me.PictureBox3.Name = "PictureBox3"
           Me.PictureBox3.Size = New System.Drawing.Size(87, 80)
           Me.PictureBox3.TabIndex = 12
           Me.PictureBox3.TabStop = False
           Me.PictureBox3.Visible = False
           '
           'PictureBox2
           '
           Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
           Me.PictureBox2.Location = New System.Drawing.Point(648, 32)
           Me.PictureBox2.Name = "PictureBox2"
           Me.PictureBox2.Size = New System.Drawing.Size(87, 80)
           Me.PictureBox2.TabIndex = 11
           Me.PictureBox2.TabStop = False
           Me.PictureBox2.Visible = False
           '
           'LayoutPictureBox5
           '
           Me.LayoutPictureBox5.Image = CType(resources.GetObject("LayoutPictureBox5.Image"), System.Drawing.Image)
           Me.LayoutPictureBox5.Location = New System.Drawing.Point(48, 64)
           Me.LayoutPictureBox5.Name = "LayoutPictureBox5"
           Me.LayoutPictureBox5.Size = New System.Drawing.Size(87, 80)
           Me.LayoutPictureBox5.TabIndex = 8
           Me.LayoutPictureBox5.TabStop = False
           '
           'Webtvportal_LayoutRadioButton1
           '
           Me.Webtvportal_LayoutRadioButton1.BackColor = System.Drawing.Color.Transparent
           Me.Webtvportal_LayoutRadioButton1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.Webtvportal_LayoutRadioButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.Webtvportal_LayoutRadioButton1.Location = New System.Drawing.Point(56, 136)
           Me.Webtvportal_LayoutRadioButton1.Name = "Webtvportal_LayoutRadioButton1"
           Me.Webtvportal_LayoutRadioButton1.Size = New System.Drawing.Size(112, 40)
           Me.Webtvportal_LayoutRadioButton1.TabIndex = 0
           Me.Webtvportal_LayoutRadioButton1.Text = CType(configurationAppSettings.GetValue("Webtvportal_LayoutRadioButton1.Text", GetType(System.String)), String)
           '
           'LayoutPictureBox4
           '
           Me.LayoutPictureBox4.Image = CType(resources.GetObject("LayoutPictureBox4.Image"), System.Drawing.Image)
           Me.LayoutPictureBox4.Location = New System.Drawing.Point(184, 64)
           Me.LayoutPictureBox4.Name = "LayoutPictureBox4"
           Me.LayoutPictureBox4.Size = New System.Drawing.Size(87, 80)
           Me.LayoutPictureBox4.TabIndex = 6
           Me.LayoutPictureBox4.TabStop = False
           '
           'Videoblog_LayoutRadioButton3
           '
           Me.Videoblog_LayoutRadioButton3.BackColor = System.Drawing.Color.Transparent
           Me.Videoblog_LayoutRadioButton3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.Videoblog_LayoutRadioButton3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.Videoblog_LayoutRadioButton3.Location = New System.Drawing.Point(192, 136)
           Me.Videoblog_LayoutRadioButton3.Name = "Videoblog_LayoutRadioButton3"
           Me.Videoblog_LayoutRadioButton3.Size = New System.Drawing.Size(104, 40)
           Me.Videoblog_LayoutRadioButton3.TabIndex = 2
           Me.Videoblog_LayoutRadioButton3.Text = CType(configurationAppSettings.GetValue("Videoblog_LayoutRadioButton3.Text", GetType(System.String)), String)
           '
           'LayoutPictureBox3
           '
           Me.LayoutPictureBox3.Image = CType(resources.GetObject("LayoutPictureBox3.Image"), System.Drawing.Image)
           Me.LayoutPictureBox3.Location = New System.Drawing.Point(320, 64)
           Me.LayoutPictureBox3.Name = "LayoutPictureBox3"
           Me.LayoutPictureBox3.Size = New System.Drawing.Size(87, 80)
           Me.LayoutPictureBox3.TabIndex = 4
           Me.LayoutPictureBox3.TabStop = False
           '
           'Webtvsite_LayoutRadioButton2
           '
           Me.Webtvsite_LayoutRadioButton2.BackColor = System.Drawing.Color.Transparent
           Me.Webtvsite_LayoutRadioButton2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.Webtvsite_LayoutRadioButton2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.Webtvsite_LayoutRadioButton2.Location = New System.Drawing.Point(328, 136)
           Me.Webtvsite_LayoutRadioButton2.Name = "Webtvsite_LayoutRadioButton2"
           Me.Webtvsite_LayoutRadioButton2.Size = New System.Drawing.Size(88, 40)
           Me.Webtvsite_LayoutRadioButton2.TabIndex = 1
           Me.Webtvsite_LayoutRadioButton2.Text = CType(configurationAppSettings.GetValue("Webtvsite_LayoutRadioButton2.Text", GetType(System.String)), String)
           '
           'PictureBox6
           '
           Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
           Me.PictureBox6.Location = New System.Drawing.Point(24, 230)
           Me.PictureBox6.Name = "PictureBox6"
           Me.PictureBox6.Size = New System.Drawing.Size(360, 23)
           Me.PictureBox6.TabIndex = 21
           Me.PictureBox6.TabStop = False
           '
           'PictureBox5
           '
           Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
           Me.PictureBox5.Location = New System.Drawing.Point(24, 8)
           Me.PictureBox5.Name = "PictureBox5"
           Me.PictureBox5.Size = New System.Drawing.Size(360, 23)
           Me.PictureBox5.TabIndex = 20
           Me.PictureBox5.TabStop = False
           '
           'TwoPassCheckBox
           '
           Me.TwoPassCheckBox.Location = New System.Drawing.Point(520, 320)
           Me.TwoPassCheckBox.Name = "TwoPassCheckBox"
           Me.TwoPassCheckBox.Size = New System.Drawing.Size(80, 24)
           Me.TwoPassCheckBox.TabIndex = 17
           Me.TwoPassCheckBox.Text = "2-Pass"
           '
           'SaveFileDialog1
           '
           Me.SaveFileDialog1.FileName = "doc1"
           '
           'StatusLabel
           '
           Me.StatusLabel.Location = New System.Drawing.Point(160, 624)
           Me.StatusLabel.Name = "StatusLabel"
           Me.StatusLabel.Size = New System.Drawing.Size(616, 16)
           Me.StatusLabel.TabIndex = 3
           '
           'Step1Panel
           '
           Me.Step1Panel.BackColor = System.Drawing.Color.Transparent
           Me.Step1Panel.BackgroundImage = CType(resources.GetObject("Step1Panel.BackgroundImage"), System.Drawing.Image)
           Me.Step1Panel.Controls.Add(Me.Panel2)
           Me.Step1Panel.Controls.Add(Me.Next_Step2Button)
           Me.Step1Panel.Controls.Add(Me.LayoutPictureBox3)
           Me.Step1Panel.Controls.Add(Me.Webtvsite_LayoutRadioButton2)
           Me.Step1Panel.Controls.Add(Me.Basicrichmedia_LayoutRadioButton2)
           Me.Step1Panel.Controls.Add(Me.Slideshow_LayoutRadioButton1)
           Me.Step1Panel.Controls.Add(Me.PictureBox3)
           Me.Step1Panel.Controls.Add(Me.PictureBox2)
           Me.Step1Panel.Controls.Add(Me.LayoutPictureBox5)
           Me.Step1Panel.Controls.Add(Me.Webtvportal_LayoutRadioButton1)
           Me.Step1Panel.Controls.Add(Me.LayoutPictureBox4)
           Me.Step1Panel.Controls.Add(Me.Videoblog_LayoutRadioButton3)
           Me.Step1Panel.Location = New System.Drawing.Point(100, 40)
           Me.Step1Panel.Name = "Step1Panel"
           Me.Step1Panel.Size = New System.Drawing.Size(692, 354)
           Me.Step1Panel.TabIndex = 1
           Me.Step1Panel.Text = "1 - Set presentation layout"
           '
           'Panel2
           '
           Me.Panel2.Controls.Add(Me.x1280x1024_LayoutRadioButton)
           Me.Panel2.Controls.Add(Me.x800x600_LayoutRadioButton)
           Me.Panel2.Controls.Add(Me.x1024x768_LayoutRadioButton)
           Me.Panel2.Location = New System.Drawing.Point(64, 272)
           Me.Panel2.Name = "Panel2"
           Me.Panel2.Size = New System.Drawing.Size(360, 64)
           Me.Panel2.TabIndex = 17
           '
           'x1280x1024_LayoutRadioButton
           '
           Me.x1280x1024_LayoutRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.x1280x1024_LayoutRadioButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.x1280x1024_LayoutRadioButton.Location = New System.Drawing.Point(248, 24)
           Me.x1280x1024_LayoutRadioButton.Name = "x1280x1024_LayoutRadioButton"
           Me.x1280x1024_LayoutRadioButton.Size = New System.Drawing.Size(104, 32)
           Me.x1280x1024_LayoutRadioButton.TabIndex = 7
           Me.x1280x1024_LayoutRadioButton.Text = "1280x1024"
           '
           'Next_Step2Button
           '
           Me.Next_Step2Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Next_Step2Button.Image = CType(resources.GetObject("Next_Step2Button.Image"), System.Drawing.Image)
           Me.Next_Step2Button.Location = New System.Drawing.Point(582, 320)
           Me.Next_Step2Button.Name = "Next_Step2Button"
           Me.Next_Step2Button.Size = New System.Drawing.Size(88, 24)
           Me.Next_Step2Button.TabIndex = 16
           '
           'Step2Panel
           '
           Me.Step2Panel.BackColor = System.Drawing.Color.Transparent
           Me.Step2Panel.Controls.Add(Me.Next_Step3Button)
           Me.Step2Panel.Controls.Add(Me.Panel1)
           Me.Step2Panel.Controls.Add(Me.VideoGroupBox1)
           Me.Step2Panel.Location = New System.Drawing.Point(8, 40)
           Me.Step2Panel.Name = "Step2Panel"
           Me.Step2Panel.Size = New System.Drawing.Size(790, 352)
           Me.Step2Panel.TabIndex = 5
           Me.Step2Panel.Tag = ""
           Me.Step2Panel.Text = "2 - Select video source"
           Me.Step2Panel.Visible = False
           '
           'Next_Step3Button
           '
           Me.Next_Step3Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Next_Step3Button.Image = CType(resources.GetObject("Next_Step3Button.Image"), System.Drawing.Image)
           Me.Next_Step3Button.Location = New System.Drawing.Point(684, 320)
           Me.Next_Step3Button.Name = "Next_Step3Button"
           Me.Next_Step3Button.Size = New System.Drawing.Size(88, 24)
           Me.Next_Step3Button.TabIndex = 9
           '
           'Panel1
           '
           Me.Panel1.BackColor = System.Drawing.Color.Transparent
           Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
           Me.Panel1.Controls.Add(Me.Browse_PersonalizedButton)
           Me.Panel1.Controls.Add(Me.VideoTextBox1)
           Me.Panel1.Controls.Add(Me.VideoFileTextBox)
           Me.Panel1.Controls.Add(Me.VideoLabel1)
           Me.Panel1.Controls.Add(Me.VideoLabel2)
           Me.Panel1.Controls.Add(Me.VideoLabel3)
           Me.Panel1.Controls.Add(Me.VideoTextBox2)
           Me.Panel1.Controls.Add(Me.VideoCheckBox1)
           Me.Panel1.Controls.Add(Me.Audience_ComboBox)
           Me.Panel1.Location = New System.Drawing.Point(16, 32)
           Me.Panel1.Name = "Panel1"
           Me.Panel1.Size = New System.Drawing.Size(448, 248)
           Me.Panel1.TabIndex = 8
           '
           'VideoFileTextBox
           '
           Me.VideoFileTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(209, Byte), Integer))
           Me.VideoFileTextBox.Location = New System.Drawing.Point(32, 40)
           Me.VideoFileTextBox.Name = "VideoFileTextBox"
           Me.VideoFileTextBox.ReadOnly = True
           Me.VideoFileTextBox.Size = New System.Drawing.Size(208, 20)
           Me.VideoFileTextBox.TabIndex = 5
           Me.VideoFileTextBox.Text = ""
           '
           'Audience_ComboBox
           '
           Me.Audience_ComboBox.Location = New System.Drawing.Point(32, 128)
           Me.Audience_ComboBox.Name = "Audience_ComboBox"
           Me.Audience_ComboBox.Size = New System.Drawing.Size(232, 21)
           Me.Audience_ComboBox.TabIndex = 10
           Me.Audience_ComboBox.Text = "ComboBox1"
           '
           'VideoGroupBox1
           '
           Me.VideoGroupBox1.BackColor = System.Drawing.Color.Transparent
           Me.VideoGroupBox1.BackgroundImage = CType(resources.GetObject("VideoGroupBox1.BackgroundImage"), System.Drawing.Image)
           Me.VideoGroupBox1.Controls.Add(Me.VideoVideoPlane)
           Me.VideoGroupBox1.Controls.Add(Me.VideoButton_Stop)
           Me.VideoGroupBox1.Controls.Add(Me.VideoButton_Play)
           Me.VideoGroupBox1.Controls.Add(Me.VideoButton_Pause)
           Me.VideoGroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoGroupBox1.Location = New System.Drawing.Point(500, 30)
           Me.VideoGroupBox1.Name = "VideoGroupBox1"
           Me.VideoGroupBox1.Size = New System.Drawing.Size(252, 249)
           Me.VideoGroupBox1.TabIndex = 6
           Me.VideoGroupBox1.Text = "Video Source"
           '
           'VideoVideoPlane
           '
           Me.VideoVideoPlane.BackColor = System.Drawing.Color.Black
           Me.VideoVideoPlane.fileName = Nothing
           Me.VideoVideoPlane.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoVideoPlane.height = 162
           Me.VideoVideoPlane.Location = New System.Drawing.Point(16, 32)
           Me.VideoVideoPlane.Name = "VideoVideoPlane"
           Me.VideoVideoPlane.Size = New System.Drawing.Size(216, 162)
           Me.VideoVideoPlane.TabIndex = 6
           Me.VideoVideoPlane.width = 216
           '
           'VideoButton_Stop
           '
           Me.VideoButton_Stop.BackColor = System.Drawing.Color.Transparent
           Me.VideoButton_Stop.Cursor = System.Windows.Forms.Cursors.Hand
           Me.VideoButton_Stop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.VideoButton_Stop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoButton_Stop.ForeColor = System.Drawing.Color.Transparent
           Me.VideoButton_Stop.Image = CType(resources.GetObject("VideoButton_Stop.Image"), System.Drawing.Image)
           Me.VideoButton_Stop.Location = New System.Drawing.Point(160, 203)
           Me.VideoButton_Stop.Name = "VideoButton_Stop"
           Me.VideoButton_Stop.Size = New System.Drawing.Size(48, 24)
           Me.VideoButton_Stop.TabIndex = 4
           '
           'VideoButton_Play
           '
           Me.VideoButton_Play.BackColor = System.Drawing.Color.Transparent
           Me.VideoButton_Play.Cursor = System.Windows.Forms.Cursors.Hand
           Me.VideoButton_Play.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.VideoButton_Play.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoButton_Play.ForeColor = System.Drawing.Color.Transparent
           Me.VideoButton_Play.Image = CType(resources.GetObject("VideoButton_Play.Image"), System.Drawing.Image)
           Me.VideoButton_Play.Location = New System.Drawing.Point(32, 203)
           Me.VideoButton_Play.Name = "VideoButton_Play"
           Me.VideoButton_Play.Size = New System.Drawing.Size(48, 24)
           Me.VideoButton_Play.TabIndex = 3
           '
           'VideoButton_Pause
           '
           Me.VideoButton_Pause.BackColor = System.Drawing.Color.Transparent
           Me.VideoButton_Pause.Cursor = System.Windows.Forms.Cursors.Hand
           Me.VideoButton_Pause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.VideoButton_Pause.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.VideoButton_Pause.ForeColor = System.Drawing.Color.Transparent
           Me.VideoButton_Pause.Image = CType(resources.GetObject("VideoButton_Pause.Image"), System.Drawing.Image)
           Me.VideoButton_Pause.Location = New System.Drawing.Point(96, 203)
           Me.VideoButton_Pause.Name = "VideoButton_Pause"
           Me.VideoButton_Pause.Size = New System.Drawing.Size(48, 24)
           Me.VideoButton_Pause.TabIndex = 5
           '
           'Step3Panel
           '
           Me.Step3Panel.BackColor = System.Drawing.Color.Transparent
           Me.Step3Panel.BackgroundImage = CType(resources.GetObject("Step3Panel.BackgroundImage"), System.Drawing.Image)
           Me.Step3Panel.Controls.Add(Me.VideoPanel2)
           Me.Step3Panel.Controls.Add(Me.Next_Step4Button)
           Me.Step3Panel.Controls.Add(Me.FastPreview_CheckBox)
           Me.Step3Panel.Controls.Add(Me.ZoomIn_Button)
           Me.Step3Panel.Controls.Add(Me.ZoomOut_Button)
           Me.Step3Panel.Controls.Add(Me.BrowserVideo1)
           Me.Step3Panel.Controls.Add(Me.HideEvent_Button)
           Me.Step3Panel.Controls.Add(Me.EditEvent_Button)
           Me.Step3Panel.Controls.Add(Me.DeleteEvent_Button)
           Me.Step3Panel.Controls.Add(Me.AddEvent_Button)
           Me.Step3Panel.Controls.Add(Me.PreviewEvent_Button)
           Me.Step3Panel.Controls.Add(Me.VideoPanel1)
           Me.Step3Panel.Controls.Add(Me.EventListGrid1)
           Me.Step3Panel.Location = New System.Drawing.Point(6, 30)
           Me.Step3Panel.Name = "Step3Panel"
           Me.Step3Panel.Size = New System.Drawing.Size(800, 382)
           Me.Step3Panel.TabIndex = 6
           Me.Step3Panel.Text = "3 - Add events"
           Me.Step3Panel.Visible = False
           '
           'VideoPanel2
           '
           Me.VideoPanel2.BackColor = System.Drawing.Color.Transparent
           Me.VideoPanel2.BackgroundImage = CType(resources.GetObject("VideoPanel2.BackgroundImage"), System.Drawing.Image)
           Me.VideoPanel2.Controls.Add(Me.LayoutDisplayer3)
           Me.VideoPanel2.Controls.Add(Me.Stop_Button1)
           Me.VideoPanel2.Controls.Add(Me.Pause_Button1)
           Me.VideoPanel2.Controls.Add(Me.Play_Button1)
           Me.VideoPanel2.Controls.Add(Me.LayoutTab_Button)
           Me.VideoPanel2.Controls.Add(Me.VideoTab_Button)
           Me.VideoPanel2.Location = New System.Drawing.Point(554, -4)
           Me.VideoPanel2.Name = "VideoPanel2"
           Me.VideoPanel2.Size = New System.Drawing.Size(252, 249)
           Me.VideoPanel2.TabIndex = 19
           Me.VideoPanel2.Visible = False
           '
           'LayoutDisplayer3
           '
           Me.LayoutDisplayer3.BackColor = System.Drawing.Color.Black
           Me.LayoutDisplayer3.Location = New System.Drawing.Point(15, 32)
           Me.LayoutDisplayer3.Name = "LayoutDisplayer3"
           Me.LayoutDisplayer3.Size = New System.Drawing.Size(218, 162)
           Me.LayoutDisplayer3.TabIndex = 0
           '
           'Stop_Button1
           '
           Me.Stop_Button1.BackColor = System.Drawing.Color.Transparent
           Me.Stop_Button1.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Stop_Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Stop_Button1.ForeColor = System.Drawing.Color.Transparent
           Me.Stop_Button1.Image = CType(resources.GetObject("Stop_Button1.Image"), System.Drawing.Image)
           Me.Stop_Button1.Location = New System.Drawing.Point(160, 203)
           Me.Stop_Button1.Name = "Stop_Button1"
           Me.Stop_Button1.Size = New System.Drawing.Size(48, 24)
           Me.Stop_Button1.TabIndex = 23
           '
           'Pause_Button1
           '
           Me.Pause_Button1.BackColor = System.Drawing.Color.Transparent
           Me.Pause_Button1.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Pause_Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Pause_Button1.ForeColor = System.Drawing.Color.Transparent
           Me.Pause_Button1.Image = CType(resources.GetObject("Pause_Button1.Image"), System.Drawing.Image)
           Me.Pause_Button1.Location = New System.Drawing.Point(96, 203)
           Me.Pause_Button1.Name = "Pause_Button1"
           Me.Pause_Button1.Size = New System.Drawing.Size(48, 24)
           Me.Pause_Button1.TabIndex = 22
           '
           'Play_Button1
           '
           Me.Play_Button1.BackColor = System.Drawing.Color.Transparent
           Me.Play_Button1.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Play_Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Play_Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.25!)
           Me.Play_Button1.ForeColor = System.Drawing.Color.Transparent
           Me.Play_Button1.Image = CType(resources.GetObject("Play_Button1.Image"), System.Drawing.Image)
           Me.Play_Button1.Location = New System.Drawing.Point(32, 203)
           Me.Play_Button1.Name = "Play_Button1"
           Me.Play_Button1.Size = New System.Drawing.Size(48, 24)
           Me.Play_Button1.TabIndex = 21
           '
           'LayoutTab_Button
           '
           Me.LayoutTab_Button.BackColor = System.Drawing.Color.Transparent
           Me.LayoutTab_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.LayoutTab_Button.ForeColor = System.Drawing.Color.Transparent
           Me.LayoutTab_Button.Location = New System.Drawing.Point(5, 4)
           Me.LayoutTab_Button.Name = "LayoutTab_Button"
           Me.LayoutTab_Button.Pushed = False
           Me.LayoutTab_Button.Size = New System.Drawing.Size(60, 16)
           Me.LayoutTab_Button.TabIndex = 17
           Me.Help_ToolTip.SetToolTip(Me.LayoutTab_Button, "Display the states of the layout at the current time")
           '
           'VideoTab_Button
           '
           Me.VideoTab_Button.BackColor = System.Drawing.Color.Transparent
           Me.VideoTab_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.VideoTab_Button.ForeColor = System.Drawing.Color.Transparent
           Me.VideoTab_Button.Location = New System.Drawing.Point(65, 4)
           Me.VideoTab_Button.Name = "VideoTab_Button"
           Me.VideoTab_Button.Pushed = False
           Me.VideoTab_Button.Size = New System.Drawing.Size(60, 16)
           Me.VideoTab_Button.TabIndex = 16
           Me.Help_ToolTip.SetToolTip(Me.VideoTab_Button, "Display video screen at current time")
           '
           'Next_Step4Button
           '
           Me.Next_Step4Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Next_Step4Button.Image = CType(resources.GetObject("Next_Step4Button.Image"), System.Drawing.Image)
           Me.Next_Step4Button.Location = New System.Drawing.Point(688, 330)
           Me.Next_Step4Button.Name = "Next_Step4Button"
           Me.Next_Step4Button.Size = New System.Drawing.Size(88, 24)
           Me.Next_Step4Button.TabIndex = 23
           '
           'FastPreview_CheckBox
           '
           Me.FastPreview_CheckBox.Location = New System.Drawing.Point(456, 224)
           Me.FastPreview_CheckBox.Name = "FastPreview_CheckBox"
           Me.FastPreview_CheckBox.Size = New System.Drawing.Size(96, 16)
           Me.FastPreview_CheckBox.TabIndex = 24
           Me.FastPreview_CheckBox.Text = CType(configurationAppSettings.GetValue("FastPreview_CheckBox.Text", GetType(System.String)), String)
           '
           'ZoomIn_Button
           '
           Me.ZoomIn_Button.BackColor = System.Drawing.Color.Transparent
           Me.ZoomIn_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.ZoomIn_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.ZoomIn_Button.ForeColor = System.Drawing.Color.Transparent
           Me.ZoomIn_Button.Image = CType(resources.GetObject("ZoomIn_Button.Image"), System.Drawing.Image)
           Me.ZoomIn_Button.Location = New System.Drawing.Point(56, 218)
           Me.ZoomIn_Button.Name = "ZoomIn_Button"
           Me.ZoomIn_Button.Size = New System.Drawing.Size(37, 32)
           Me.ZoomIn_Button.TabIndex = 22
           '
           'ZoomOut_Button
           '
           Me.ZoomOut_Button.BackColor = System.Drawing.Color.Transparent
           Me.ZoomOut_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.ZoomOut_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.ZoomOut_Button.ForeColor = System.Drawing.Color.Transparent
           Me.ZoomOut_Button.Image = CType(resources.GetObject("ZoomOut_Button.Image"), System.Drawing.Image)
           Me.ZoomOut_Button.Location = New System.Drawing.Point(16, 218)
           Me.ZoomOut_Button.Name = "ZoomOut_Button"
           Me.ZoomOut_Button.Size = New System.Drawing.Size(37, 32)
           Me.ZoomOut_Button.TabIndex = 21
           '
           'HideEvent_Button
           '
           Me.HideEvent_Button.BackColor = System.Drawing.Color.Transparent
           Me.HideEvent_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.HideEvent_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.HideEvent_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.HideEvent_Button.ForeColor = System.Drawing.Color.Transparent
           Me.HideEvent_Button.Image = CType(resources.GetObject("HideEvent_Button.Image"), System.Drawing.Image)
           Me.HideEvent_Button.Location = New System.Drawing.Point(272, 192)
           Me.HideEvent_Button.Name = "HideEvent_Button"
           Me.HideEvent_Button.Size = New System.Drawing.Size(82, 20)
           Me.HideEvent_Button.TabIndex = 20
           '
           'VideoPanel1
           '
           Me.VideoPanel1.BackColor = System.Drawing.Color.Transparent
           Me.VideoPanel1.BackgroundImage = CType(resources.GetObject("VideoPanel1.BackgroundImage"), System.Drawing.Image)
           Me.VideoPanel1.Controls.Add(Me.EventVideoPlane)
           Me.VideoPanel1.Controls.Add(Me.Play_Button)
           Me.VideoPanel1.Controls.Add(Me.Pause_Button)
           Me.VideoPanel1.Controls.Add(Me.Stop_Button)
           Me.VideoPanel1.Controls.Add(Me.LayoutTab_Button1)
           Me.VideoPanel1.Controls.Add(Me.VideoTab_Button1)
           Me.VideoPanel1.Location = New System.Drawing.Point(554, -4)
           Me.VideoPanel1.Name = "VideoPanel1"
           Me.VideoPanel1.Size = New System.Drawing.Size(252, 249)
           Me.VideoPanel1.TabIndex = 18
           '
           'LayoutTab_Button1
           '
           Me.LayoutTab_Button1.BackColor = System.Drawing.Color.Transparent
           Me.LayoutTab_Button1.Cursor = System.Windows.Forms.Cursors.Hand
           Me.LayoutTab_Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.LayoutTab_Button1.ForeColor = System.Drawing.Color.Transparent
           Me.LayoutTab_Button1.Location = New System.Drawing.Point(5, 4)
           Me.LayoutTab_Button1.Name = "LayoutTab_Button1"
           Me.LayoutTab_Button1.Pushed = False
           Me.LayoutTab_Button1.Size = New System.Drawing.Size(60, 16)
           Me.LayoutTab_Button1.TabIndex = 22
           Me.Help_ToolTip.SetToolTip(Me.LayoutTab_Button1, "Display the states of the layout at the current time")
           '
           'VideoTab_Button1
           '
           Me.VideoTab_Button1.BackColor = System.Drawing.Color.Transparent
           Me.VideoTab_Button1.Cursor = System.Windows.Forms.Cursors.Hand
           Me.VideoTab_Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.VideoTab_Button1.ForeColor = System.Drawing.Color.Transparent
           Me.VideoTab_Button1.Location = New System.Drawing.Point(65, 4)
           Me.VideoTab_Button1.Name = "VideoTab_Button1"
           Me.VideoTab_Button1.Pushed = False
           Me.VideoTab_Button1.Size = New System.Drawing.Size(60, 16)
           Me.VideoTab_Button1.TabIndex = 21
           Me.Help_ToolTip.SetToolTip(Me.VideoTab_Button1, "Display video screen at current time")
           '
           'Step4Panel
           '
           Me.Step4Panel.BackColor = System.Drawing.Color.Transparent
           Me.Step4Panel.Controls.Add(Me.AxHelixProducer1)
           Me.Step4Panel.Controls.Add(Me.TwoPassCheckBox)
           Me.Step4Panel.Controls.Add(Me.Publish_PersonalizedButton)
           Me.Step4Panel.Controls.Add(Me.DestinationAndClipInfoPanel)
           Me.Step4Panel.Location = New System.Drawing.Point(80, 40)
           Me.Step4Panel.Name = "Step4Panel"
           Me.Step4Panel.Size = New System.Drawing.Size(704, 368)
           Me.Step4Panel.TabIndex = 7
           Me.Step4Panel.Text = "4 - Publish"
           Me.Step4Panel.Visible = False
           '
           'AxHelixProducer1
           '
           Me.AxHelixProducer1.ContainingControl = Me
           Me.AxHelixProducer1.Enabled = True
           Me.AxHelixProducer1.Location = New System.Drawing.Point(232, 304)
           Me.AxHelixProducer1.Name = "AxHelixProducer1"
           Me.AxHelixProducer1.OcxState = CType(resources.GetObject("AxHelixProducer1.OcxState"), System.Windows.Forms.AxHost.State)
           Me.AxHelixProducer1.Size = New System.Drawing.Size(192, 192)
           Me.AxHelixProducer1.TabIndex = 5
           Me.AxHelixProducer1.TabStop = False
           Me.AxHelixProducer1.Visible = False
           '
           'Publish_PersonalizedButton
           '
           Me.Publish_PersonalizedButton.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Publish_PersonalizedButton.Image = CType(resources.GetObject("Publish_PersonalizedButton.Image"), System.Drawing.Image)
           Me.Publish_PersonalizedButton.Location = New System.Drawing.Point(612, 320)
           Me.Publish_PersonalizedButton.Name = "Publish_PersonalizedButton"
           Me.Publish_PersonalizedButton.Size = New System.Drawing.Size(96, 24)
           Me.Publish_PersonalizedButton.TabIndex = 9
           '
           'DestinationAndClipInfoPanel
           '
           Me.DestinationAndClipInfoPanel.BackgroundImage = CType(resources.GetObject("DestinationAndClipInfoPanel.BackgroundImage"), System.Drawing.Image)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.Settings_PersonalizedButton)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishLabel5)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishLabel4)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishLabel3)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishLabel2)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishLabel1)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishTextBox1)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishTextBox5)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishTextBox4)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishTextBox3)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishTextBox2)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishLabel6)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishDestinationFolderTextBox)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishRadioButton2)
           Me.DestinationAndClipInfoPanel.Controls.Add(Me.PublishRadioButton1)
           Me.DestinationAndClipInfoPanel.Location = New System.Drawing.Point(8, 8)
           Me.DestinationAndClipInfoPanel.Name = "DestinationAndClipInfoPanel"
           Me.DestinationAndClipInfoPanel.Size = New System.Drawing.Size(624, 296)
           Me.DestinationAndClipInfoPanel.TabIndex = 3
           '
           'Settings_PersonalizedButton
           '
           Me.Settings_PersonalizedButton.BackColor = System.Drawing.Color.Transparent
           Me.Settings_PersonalizedButton.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Settings_PersonalizedButton.Image = CType(resources.GetObject("Settings_PersonalizedButton.Image"), System.Drawing.Image)
           Me.Settings_PersonalizedButton.Location = New System.Drawing.Point(264, 75)
           Me.Settings_PersonalizedButton.Name = "Settings_PersonalizedButton"
           Me.Settings_PersonalizedButton.Size = New System.Drawing.Size(80, 24)
           Me.Settings_PersonalizedButton.TabIndex = 3
           '
           'MainPanel
           '
           Me.MainPanel.BackColor = System.Drawing.Color.Transparent
           Me.MainPanel.BackgroundImage = CType(resources.GetObject("MainPanel.BackgroundImage"), System.Drawing.Image)
           Me.MainPanel.Controls.Add(Me.Step4Button)
           Me.MainPanel.Controls.Add(Me.Step3Button)
           Me.MainPanel.Controls.Add(Me.Step2Button)
           Me.MainPanel.Controls.Add(Me.Step1Button)
           Me.MainPanel.Controls.Add(Me.Step4Panel)
           Me.MainPanel.Controls.Add(Me.Step3Panel)
           Me.MainPanel.Controls.Add(Me.Step2Panel)
           Me.MainPanel.Controls.Add(Me.mProgressBar)
           Me.MainPanel.Controls.Add(Me.Step1Panel)
           Me.MainPanel.Location = New System.Drawing.Point(-5, 59)
           Me.MainPanel.Name = "MainPanel"
           Me.MainPanel.Size = New System.Drawing.Size(944, 424)
           Me.MainPanel.TabIndex = 5
           '
           'mProgressBar
           '
           Me.mProgressBar.BackColor = System.Drawing.Color.Black
           Me.mProgressBar.BackgroundImage = CType(resources.GetObject("mProgressBar.BackgroundImage"), System.Drawing.Image)
           Me.mProgressBar.Cursor = System.Windows.Forms.Cursors.WaitCursor
           Me.mProgressBar.Location = New System.Drawing.Point(90, 180)
           Me.mProgressBar.Name = "mProgressBar"
           Me.mProgressBar.Size = New System.Drawing.Size(623, 46)
           Me.mProgressBar.TabIndex = 0
           Me.mProgressBar.Visible = False
           '
           'Quit_PButton
           '
           Me.Quit_PButton.BackColor = System.Drawing.Color.Transparent
           Me.Quit_PButton.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Quit_PButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Quit_PButton.ForeColor = System.Drawing.Color.Transparent
           Me.Quit_PButton.Image = CType(resources.GetObject("Quit_PButton.Image"), System.Drawing.Image)
           Me.Quit_PButton.Location = New System.Drawing.Point(775, 4)
           Me.Quit_PButton.Name = "Quit_PButton"
           Me.Quit_PButton.Size = New System.Drawing.Size(23, 52)
           Me.Quit_PButton.TabIndex = 12
           '
           'PictureBox9
           '
           Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
           Me.PictureBox9.Location = New System.Drawing.Point(24, 320)
           Me.PictureBox9.Name = "PictureBox9"
           Me.PictureBox9.Size = New System.Drawing.Size(32, 24)
           Me.PictureBox9.TabIndex = 15
           Me.PictureBox9.TabStop = False
           Me.PictureBox9.Visible = False
           '
           'PictureBox8
           '
           Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
           Me.PictureBox8.Location = New System.Drawing.Point(64, 368)
           Me.PictureBox8.Name = "PictureBox8"
           Me.PictureBox8.Size = New System.Drawing.Size(72, 64)
           Me.PictureBox8.TabIndex = 14
           Me.PictureBox8.TabStop = False
           Me.PictureBox8.Visible = False
           '
           'PictureBox7
           '
           Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
           Me.PictureBox7.Location = New System.Drawing.Point(24, 368)
           Me.PictureBox7.Name = "PictureBox7"
           Me.PictureBox7.Size = New System.Drawing.Size(72, 64)
           Me.PictureBox7.TabIndex = 13
           Me.PictureBox7.TabStop = False
           Me.PictureBox7.Visible = False
           '
           'NewProject_Button
           '
           Me.NewProject_Button.BackColor = System.Drawing.Color.Transparent
           Me.NewProject_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.NewProject_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.NewProject_Button.ForeColor = System.Drawing.Color.Transparent
           Me.NewProject_Button.Image = CType(resources.GetObject("NewProject_Button.Image"), System.Drawing.Image)
           Me.NewProject_Button.Location = New System.Drawing.Point(239, 4)
           Me.NewProject_Button.Name = "NewProject_Button"
           Me.NewProject_Button.Size = New System.Drawing.Size(127, 52)
           Me.NewProject_Button.TabIndex = 6
           '
           'LoadProject_Button
           '
           Me.LoadProject_Button.BackColor = System.Drawing.Color.Transparent
           Me.LoadProject_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.LoadProject_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.LoadProject_Button.ForeColor = System.Drawing.Color.Transparent
           Me.LoadProject_Button.Image = CType(resources.GetObject("LoadProject_Button.Image"), System.Drawing.Image)
           Me.LoadProject_Button.Location = New System.Drawing.Point(369, 4)
           Me.LoadProject_Button.Name = "LoadProject_Button"
           Me.LoadProject_Button.Size = New System.Drawing.Size(127, 52)
           Me.LoadProject_Button.TabIndex = 7
           '
           'SaveProject_Button
           '
           Me.SaveProject_Button.BackColor = System.Drawing.Color.Transparent
           Me.SaveProject_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.SaveProject_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.SaveProject_Button.ForeColor = System.Drawing.Color.Transparent
           Me.SaveProject_Button.Image = CType(resources.GetObject("SaveProject_Button.Image"), System.Drawing.Image)
           Me.SaveProject_Button.Location = New System.Drawing.Point(499, 4)
           Me.SaveProject_Button.Name = "SaveProject_Button"
           Me.SaveProject_Button.Size = New System.Drawing.Size(127, 52)
           Me.SaveProject_Button.TabIndex = 8
           '
           'HelpProject_Button
           '
           Me.HelpProject_Button.BackColor = System.Drawing.Color.Transparent
           Me.HelpProject_Button.Cursor = System.Windows.Forms.Cursors.Hand
           Me.HelpProject_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.HelpProject_Button.ForeColor = System.Drawing.Color.Transparent
           Me.HelpProject_Button.Image = CType(resources.GetObject("HelpProject_Button.Image"), System.Drawing.Image)
           Me.HelpProject_Button.Location = New System.Drawing.Point(629, 4)
           Me.HelpProject_Button.Name = "HelpProject_Button"
           Me.HelpProject_Button.Size = New System.Drawing.Size(77, 52)
           Me.HelpProject_Button.TabIndex = 9
           '
           'MainMenu1
           '
           Me.MainMenu1.BackColor = System.Drawing.Color.White
           Me.MainMenu1.Location = New System.Drawing.Point(0, -24)
           Me.MainMenu1.Name = "MainMenu1"
           Me.MainMenu1.Size = New System.Drawing.Size(56, 24)
           Me.MainMenu1.TabIndex = 13
           '
           'MainMenu2
           '
           Me.MainMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenuItem, Me.HelpMenuItem})
           '
           'FileMenuItem
           '
           Me.FileMenuItem.Index = 0
           Me.FileMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.NewItem, Me.OpenItem, Me.SaveItem, Me.SaveAsItem, Me.ExitItem})
           Me.FileMenuItem.Text = CType(configurationAppSettings.GetValue("FileMenuItem.Text", GetType(System.String)), String)
           '
           'NewItem
           '
           Me.NewItem.Index = 0
           Me.NewItem.Shortcut = System.Windows.Forms.Shortcut.CtrlN
           Me.NewItem.Text = CType(configurationAppSettings.GetValue("NewItem.Text", GetType(System.String)), String)
           '
           'OpenItem
           '
           Me.OpenItem.Index = 1
           Me.OpenItem.Shortcut = System.Windows.Forms.Shortcut.CtrlO
           Me.OpenItem.Text = CType(configurationAppSettings.GetValue("OpenItem.Text", GetType(System.String)), String)
           '
           'SaveItem
           '
           Me.SaveItem.Index = 2
           Me.SaveItem.Shortcut = System.Windows.Forms.Shortcut.CtrlS
           Me.SaveItem.Text = CType(configurationAppSettings.GetValue("SaveItem.Text", GetType(System.String)), String)
           '
           'SaveAsItem
           '
           Me.SaveAsItem.Index = 3
           Me.SaveAsItem.Shortcut = System.Windows.Forms.Shortcut.CtrlW
           Me.SaveAsItem.Text = CType(configurationAppSettings.GetValue("SaveAsItem.Text", GetType(System.String)), String)
           '
           'ExitItem
           '
           Me.ExitItem.Index = 4
           Me.ExitItem.Shortcut = System.Windows.Forms.Shortcut.CtrlE
           Me.ExitItem.Text = CType(configurationAppSettings.GetValue("ExitItem.Text", GetType(System.String)), String)
           '
           'HelpMenuItem
           '
           Me.HelpMenuItem.Index = 1
           Me.HelpMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HelpItem, Me.AboutItem})
           Me.HelpMenuItem.Text = CType(configurationAppSettings.GetValue("HelpMenuItem.Text", GetType(System.String)), String)
           '
           'HelpItem
           '
           Me.HelpItem.Index = 0
           Me.HelpItem.Text = CType(configurationAppSettings.GetValue("HelpItem.Text", GetType(System.String)), String)
           '
           'AboutItem
           '
           Me.AboutItem.Index = 1
           Me.AboutItem.Text = CType(configurationAppSettings.GetValue("AboutItem.Text", GetType(System.String)), String)
           '
           'Minimize_PersonalizedButton
           '
           Me.Minimize_PersonalizedButton.BackColor = System.Drawing.Color.Transparent
           Me.Minimize_PersonalizedButton.Cursor = System.Windows.Forms.Cursors.Hand
           Me.Minimize_PersonalizedButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.Minimize_PersonalizedButton.Image = CType(resources.GetObject("Minimize_PersonalizedButton.Image"), System.Drawing.Image)
           Me.Minimize_PersonalizedButton.Location = New System.Drawing.Point(751, 4)
           Me.Minimize_PersonalizedButton.Name = "Minimize_PersonalizedButton"
           Me.Minimize_PersonalizedButton.Size = New System.Drawing.Size(23, 52)
           Me.Minimize_PersonalizedButton.TabIndex = 14
           '
           'ShowHideBar_PersonalizedButton
           '
           Me.ShowHideBar_PersonalizedButton.BackColor = System.Drawing.Color.Transparent
           Me.ShowHideBar_PersonalizedButton.Cursor = System.Windows.Forms.Cursors.Hand
           Me.ShowHideBar_PersonalizedButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.ShowHideBar_PersonalizedButton.ForeColor = System.Drawing.Color.Black
           Me.ShowHideBar_PersonalizedButton.Image = CType(resources.GetObject("ShowHideBar_PersonalizedButton.Image"), System.Drawing.Image)
           Me.ShowHideBar_PersonalizedButton.Location = New System.Drawing.Point(727, 4)
           Me.ShowHideBar_PersonalizedButton.Name = "ShowHideBar_PersonalizedButton"
           Me.ShowHideBar_PersonalizedButton.Size = New System.Drawing.Size(23, 52)
           Me.ShowHideBar_PersonalizedButton.TabIndex = 15
           '
           'MainWindow
           '
           Me.AutoScale = False
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.BackColor = System.Drawing.SystemColors.Window
           Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
           Me.ClientSize = New System.Drawing.Size(798, 493)
           Me.Controls.Add(Me.ShowHideBar_PersonalizedButton)
           Me.Controls.Add(Me.Minimize_PersonalizedButton)
           Me.Controls.Add(Me.MainMenu1)
           Me.Controls.Add(Me.HelpProject_Button)
           Me.Controls.Add(Me.SaveProject_Button)
           Me.Controls.Add(Me.LoadProject_Button)
           Me.Controls.Add(Me.NewProject_Button)
           Me.Controls.Add(Me.MainPanel)
           Me.Controls.Add(Me.StatusLabel)
           Me.Controls.Add(Me.Quit_PButton)
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
           Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
           Me.MaximizeBox = False
           Me.Menu = Me.MainMenu2
           Me.Name = "MainWindow"
           Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
           Me.Text = System.Windows.Forms.Application.ProductName
           Me.Step1Panel.ResumeLayout(False)
           Me.Panel2.ResumeLayout(False)
           Me.Step2Panel.ResumeLayout(False)
           Me.Panel1.ResumeLayout(False)
           Me.VideoGroupBox1.ResumeLayout(False)
           Me.Step3Panel.ResumeLayout(False)
           Me.VideoPanel2.ResumeLayout(False)
           Me.VideoPanel1.ResumeLayout(False)
           Me.Step4Panel.ResumeLayout(False)
           CType(Me.AxHelixProducer1, System.ComponentModel.ISupportInitialize).EndInit()
           Me.DestinationAndClipInfoPanel.ResumeLayout(False)
           Me.MainPanel.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub

#End Region

#End Region

   End Class
