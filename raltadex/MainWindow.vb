' Defines the state of the program's main form. The form implements the application's Observer
' interface and holds its dialog windows and controls as WithEvents fields, so Handles clauses in
' the class can bind to their events. It also keeps plain fields for tracking a window drag, plus
' relative folder names, file-name suffixes and an extension for the interface images and the help
' page. The parameterless constructor does no setup of its own: it chains to another constructor,
' so building the form this way always goes through that constructor. Option Strict Off allows
' late binding and implicit narrowing conversions, so type mismatches in such code surface only at
' run time.
Option Strict Off
Option Explicit On 
Imports raltadex.utility
Imports System.Runtime.Remoting
Imports System.Windows.Forms
Imports raltadex.Video
Imports raltadex.EventList
Imports raltadex.Project

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements raltadex.Application.Observer

    ''' <summary>
    ''' Each dialog field is WithEvents. Assigning a new instance detaches any Handles-bound handler
    ''' from the old object and attaches it to the new one. While a field is Nothing, no such
    ''' handler runs.
    ''' </summary>
    Private WithEvents mEventChooser As raltadex.EventChooser
    Private WithEvents mLoadURLDialog As LoadURLDialog
    Private WithEvents mCallJavascriptDialog As CallJavascriptDialog
    Private WithEvents mLoadEmbedDialog As LoadEmbedDialog
    Private WithEvents mLoadTextDialog As LoadTextDialog
    Private WithEvents mIncrustImageDialog As IncrustImageDialog
    Private WithEvents mHilightTextEventDialog As TextHilightDialog
    Private WithEvents mPointImageEventDialog As PointImageDialog
    Private WithEvents mIncrustTextEventDialog As IncrustTextDialog
    ''' <summary>
    ''' FolderBrowserDialog is the standard Windows Forms folder picker. Its selection is read from
    ''' SelectedPath after ShowDialog returns OK.
    ''' </summary>
    Private WithEvents mDirectoryChooser As FolderBrowserDialog

    ''' <summary>
    ''' Unlike the dialogs above, this field is declared without WithEvents. No Handles clause can
    ''' bind to its events, so any event handling for it would have to use AddHandler.
    ''' </summary>
    Private mDestinationDialog As DestinationDialog
    ''' <summary>
    ''' AppSettingsReader reads entries from the appSettings section of the application's
    ''' configuration file. GetValue converts each entry to the requested type and throws if the key
    ''' is absent.
    ''' </summary>
    Private mAppConfiguration As System.Configuration.AppSettingsReader

    ''' <summary>
    ''' Initialised to -1 rather than left at the Double default of zero.
    ''' </summary>
    Private timeBeforeMove As Double = -1
    ''' <summary>
    ''' As a Const, this value is fixed at compile time and substituted at each use, so changing it
    ''' means rebuilding.
    ''' </summary>
    Private Const WINDOW_TO_MENU_TIME As Integer = 500
    Private Const WEBTVPRODUCER_DEFAULTPATH As String = "WebTvProducer"
    Private moveWindow As Boolean

    ''' <summary>
    ''' timeBeforeMove, moveWindow, oldPos and clickPoint are ordinary instance fields shared by
    ''' every method of the form. Point is a structure, so oldPos and clickPoint start at (0,0) and
    ''' are copied, not shared, on assignment.
    ''' </summary>
    Private oldPos As Point
    Private clickPoint As Point

    ' ----------------------------------------------------------
    '   Graphics constants
    ' ----------------------------------------------------------

    ' path
    Private Const GRAPHICS_PATH As String = ".\Graphics\"
    ''' <summary>
    ''' Every folder constant ends with a backslash, and GRAPHICS_PATH both starts with ".\" and
    ''' ends with one. Any folder can therefore be appended directly: GRAPHICS_PATH &amp;
    ''' GRAPHICS_BUTTONS_PATH gives ".\Graphics\Boutons\". The result is relative, so it resolves
    ''' against the process's current directory, which need not be the executable's folder.
    ''' </summary>
    Private Const GRAPHICS_BUTTONS_PATH As String = "Boutons\"
    Private Const GRAPHICS_TIMELINE_PATH As String = "Timeline\"
    Private Const GRAPHICS_TABS_PATH As String = "Onglets\"
    Private Const GRAPHICS_MAINWINDOW_PATH As String = "Interface\"
    Private Const GRAPHICS_SCREEN1_PATH As String = "Screen01\"
    Private Const GRAPHICS_SCREEN2_PATH As String = "Screen02\"
    Private Const GRAPHICS_SCREEN3_PATH As String = "Screen03\"
    Private Const GRAPHICS_EVENTCHOOSER_PATH As String = "EventChooser\"
    Private Const GRAPHICS_SCREEN4_PATH As String = "Screen04\"
    Private Const GRAPHICS_VIDEOPLAYER_PATH As String = "Player\"

    ' extension
    Private Const GRAPHICS_EXTENSION As String = ".png"

    ' global states for the button images
    Private Const GRAPHICS_BUTTON_STATE_OFF As String = "_OFF"
    ''' <summary>
    ''' Each state suffix begins with an underscore. Joining a base name such as "Play" with
    ''' GRAPHICS_BUTTON_STATE_ON and GRAPHICS_EXTENSION gives "Play_ON.png". Renaming an image file
    ''' on disk without changing these strings would break that match.
    ''' </summary>
    Private Const GRAPHICS_BUTTON_STATE_ON As String = "_ON"
    Private Const GRAPHICS_BUTTON_STATE_OVER As String = "_OVER"
    Private Const GRAPHICS_BUTTON_STATE_CLICK As String = "_CLICK"
    Private Const GRAPHICS_BUTTON_STATE_NO_QUALIFIER As String = ""

    ''' <summary>
    ''' This path is relative like the graphics folders. Anything that changes the current
    ''' directory, for example a file dialog run without RestoreDirectory, changes which file it
    ''' points to.
    ''' </summary>
    Private Const HELP_INDEX_FILE_PATH As String = ".\Help\help_index.html"

    ''' <summary>
    ''' Friend makes these controls reachable from any type in the same assembly, not just this
    ''' form. WithEvents lets Handles clauses attach to them.
    ''' </summary>
    Friend WithEvents Next_Step3Button As raltadex.PersonalizedButton
    Friend WithEvents AddEvent_Button As raltadex.PersonalizedButton
    Friend WithEvents Minimize_PersonalizedButton As PersonalizedButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainMenu2 As System.Windows.Forms.MainMenu
    Friend WithEvents DeleteEvent_Button As raltadex.PersonalizedButton
    Friend WithEvents HideEvent_Button As raltadex.PersonalizedButton
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents EditEvent_Button As raltadex.PersonalizedButton
    Friend WithEvents Pause_Button As raltadex.PersonalizedButton
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents LayoutDisplayer3 As raltadex.LayoutDisplayer
    Friend WithEvents VideoPanel2 As System.Windows.Forms.Panel
    Friend WithEvents NewProject_Button As raltadex.PersonalizedButton
    Friend WithEvents VideoPanel1 As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ZoomIn_Button As raltadex.PersonalizedButton
    Friend WithEvents Step4Panel As System.Windows.Forms.Panel
    Friend WithEvents Step3Panel As System.Windows.Forms.Panel
    Friend WithEvents Play_Button As raltadex.PersonalizedButton
    Friend WithEvents ZoomOut_Button As raltadex.PersonalizedButton
    Friend WithEvents Step2Panel As System.Windows.Forms.Panel
    Friend WithEvents Step1Panel As System.Windows.Forms.Panel
    Friend WithEvents LayoutPictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents VideoGroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents LayoutPictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents VideoButton_Pause As raltadex.PersonalizedButton
    Friend WithEvents LayoutPictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Step buttons use the two-state button type while most other buttons here use
    ''' PersonalizedButton. Code that treats them alike must allow for the different types.
    ''' </summary>
    Friend WithEvents Step4Button As raltadex.Personalized2StateButton
    Friend WithEvents LoadProject_Button As raltadex.PersonalizedButton
    Friend WithEvents Step3Button As raltadex.Personalized2StateButton
    Friend WithEvents VideoButton_Play As raltadex.PersonalizedButton
    Friend WithEvents Play_Button1 As raltadex.PersonalizedButton
    Friend WithEvents Step2Button As raltadex.Personalized2StateButton
    Friend WithEvents Step1Button As raltadex.Personalized2StateButton
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents TwoPassCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EventVideoPlane As raltadex.Video.VideoPlane
    Friend WithEvents PublishLabel6 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents VideoButton_Stop As raltadex.PersonalizedButton
    ''' <summary>
    ''' The event list grid and the video planes are the project's own control types, so their
    ''' events and members come from those types rather than from Windows Forms.
    ''' </summary>
    Friend WithEvents EventListGrid1 As raltadex.EventList.EventListGrid
    Friend WithEvents SaveProject_Button As raltadex.PersonalizedButton
    Friend WithEvents MainMenu1 As PersonalizedMainMenu
    Friend WithEvents Pause_Button1 As raltadex.PersonalizedButton
    Friend WithEvents BrowserVideo1 As raltadex.BrowserVideo.BrowserVideo
    Friend WithEvents PublishLabel5 As System.Windows.Forms.Label
    Friend WithEvents PublishLabel4 As System.Windows.Forms.Label
    Friend WithEvents PublishLabel3 As System.Windows.Forms.Label
    Friend WithEvents PublishLabel2 As System.Windows.Forms.Label
    Friend WithEvents PublishLabel1 As System.Windows.Forms.Label
    Friend WithEvents PublishTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PublishTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents PublishTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents VideoVideoPlane As raltadex.Video.VideoPlane
    Friend WithEvents PublishTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents HelpProject_Button As raltadex.PersonalizedButton
    Friend WithEvents PublishTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PublishRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Basicrichmedia_LayoutRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Slideshow_LayoutRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Webtvportal_LayoutRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Videoblog_LayoutRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Webtvsite_LayoutRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents VideoFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Help_ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FileMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents VideoTab_Button1 As raltadex.Personalized2StateButton
    Friend WithEvents ExitItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewItem As System.Windows.Forms.MenuItem
    Friend WithEvents OpenItem As System.Windows.Forms.MenuItem
    Friend WithEvents SaveItem As System.Windows.Forms.MenuItem
    Friend WithEvents SaveAsItem As System.Windows.Forms.MenuItem
    Friend WithEvents Quit_PButton As PersonalizedButton
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpItem As System.Windows.Forms.MenuItem
    Friend WithEvents AboutItem As System.Windows.Forms.MenuItem
    Friend WithEvents DestinationAndClipInfoPanel As System.Windows.Forms.Panel
    Friend WithEvents InterfaceButtons_ImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Although named like the private m-prefixed fields, this progress control is Friend and
    ''' WithEvents like the designer controls around it.
    ''' </summary>
    Friend WithEvents mProgressBar As Progress
    Friend WithEvents LayoutTab_Button1 As raltadex.Personalized2StateButton
    Friend WithEvents ShowHideBar_PersonalizedButton As raltadex.PersonalizedButton
    Friend WithEvents Stop_Button As raltadex.PersonalizedButton
    Friend WithEvents Next_Step2Button As raltadex.PersonalizedButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Settings_PersonalizedButton As raltadex.PersonalizedButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Publish_PersonalizedButton As raltadex.PersonalizedButton
    Friend WithEvents Next_Step4Button As raltadex.PersonalizedButton
    Friend WithEvents FastPreview_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents x800x600_LayoutRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents x1024x768_LayoutRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Audience_ComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The control's type comes from the AxHelixProducerLib namespace rather than Windows Forms or
    ''' the program's own namespaces.
    ''' </summary>
    Friend WithEvents AxHelixProducer1 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents VideoTab_Button As raltadex.Personalized2StateButton
    Friend WithEvents PublishDestinationFolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PreviewEvent_Button As raltadex.PersonalizedButton
    Friend WithEvents Browse_PersonalizedButton As raltadex.PersonalizedButton
    Friend WithEvents x1280x1024_LayoutRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Stop_Button1 As raltadex.PersonalizedButton
    Friend WithEvents PublishRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents LayoutTab_Button As raltadex.Personalized2StateButton
    Friend WithEvents VideoLabel1 As System.Windows.Forms.Label
    Friend WithEvents EventBrowserVideo As raltadex.BrowserVideo.BrowserVideo
    Friend WithEvents VideoTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents VideoLabel2 As System.Windows.Forms.Label
    Friend WithEvents VideoLabel3 As System.Windows.Forms.Label
    Friend WithEvents VideoTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents VideoCheckBox1 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Typed as the IContainer interface, so any component container implementation can be
    ''' assigned. It is Private, unlike the controls, so only this class can reach it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Builds the window as the program's start does, with no project to open.
    ''' </summary>
    Public Sub New()
        ' Me.New must be the first statement of a constructor, so nothing can run before the
        ' chained constructor. It receives a new FirstProgress instance and a one-element string
        ' array, so the array argument is never Nothing and its Length is 1.
        Me.New(New FirstProgress, New String() {""})
    End Sub

End Class
