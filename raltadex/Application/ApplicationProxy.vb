' Keeps the one open Project and the ApplicationState that views follow, and routes every UI
' request about the project through a single shared object. Most setters write a value into the
' project and then move the matching ApplicationState item to a new state, which is how other
' parts learn that something changed. Saving and loading use the XML reader and writer with a
' format-version check. Event editing adds a same-layer time check and groups composed events
' whose begin times lie close together. Publishing builds a publisher for the chosen target and
' hands it the producer control, so SetProducer must be called before Preview or Publish.
Option Explicit On 
Imports System.Configuration
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing

Imports raltadex.Output.Transfer
Imports raltadex.Events
Imports raltadex.Layout
Imports raltadex.CollectionUtil
Imports raltadex.Exceptions
Imports raltadex.Strategies
Imports raltadex.WebTvProducerFileIOManager
Imports raltadex.Job
Imports raltadex.Strategies.Xml
Namespace Application
''' <summary>
''' Classe Fcade  la couche de donnes. 
''' Elle cre un projet vide, et expose toutes les mthodes ncessaires  la cration d'un projet.
''' </summary>
Public Class ApplicationProxy

#Region " Fields "

    ''' <summary>
    ''' Declared WithEvents so that AddEvent handles this project's LoadEvent. When NewProject or
    ''' LoadProject assigns a new Project here, Visual Basic moves that handler to the new object on
    ''' its own.
    ''' </summary>
    Private WithEvents mProject As Project

    Public Event VideoLoadedEvent()


    ''' <summary>
    ''' Created once in the constructor and never replaced, so views keep the same state object
    ''' across new, loaded and closed projects.
    ''' </summary>
    Private mAppState As ApplicationState
    ''' <summary>
    ''' Path of the last save or load. NewProject and CloseProject set it to Nothing, and
    ''' SaveProject writes to whatever it holds.
    ''' </summary>
    Private mFilename As String
    ''' <summary>
    ''' Holds the five layouts registered in InitializeLayout. The Layout setter chooses the current
    ''' one, and ResizeVideoLayer changes the video layer of that current layout.
    ''' </summary>
    Private mDefaultLayout As DefaultLayout
    ''' <summary>
    ''' Stays Nothing until PresentationSize is set or a project is loaded. Both take it again from
    ''' the project.
    ''' </summary>
    Private mLayoutBuilder As LayoutBuilder

    ''' <summary>
    ''' Timeline position, written by CurrentPosition, UpdateEventChooserState and
    ''' UpdateEditEventCurrentPosition.
    ''' </summary>
    Private mCurrentPosition As Double

    ''' <summary>
    ''' Root folder of the publish directory when the target is Online.
    ''' </summary>
    Private mAppDirectory As String
    Private mProgressTitle As String
    Private mProgressMessage As String
    ''' <summary>
    ''' Only setting this ratio moves the Progress state. Title and message are plain fields.
    ''' </summary>
    Private mProgressRatio As Double

    ''' <summary>
    ''' The publisher last built by Preview or Publish. Cancel acts on it, so it is Nothing until
    ''' one of those has run.
    ''' </summary>
    Private mPublisher As Publisher

    'flag de gestion de raffrachissement des images lors du dplacement d'vnements image
    Private mImageEventsDoResize As Boolean



    ''' <summary>
    ''' Name of the layer searched for in each layout when the video region is read or resized.
    ''' </summary>
    Public Const VIDEO_REGION_NAME As String = "Audio/Video"

    ''' <summary>
    ''' Written into each saved file and compared with the version read back in LoadProject.
    ''' </summary>
    Private Const CURRENT_FILE_FORMAT_VERSION As String = "1.0"

    ''' <summary>
    ''' Largest gap, in the same units as event begin times, at which MakeComposed still joins an
    ''' event to a key. For example, keys 0.6 away qualify and keys 1.0 away do not.
    ''' </summary>
    Public Const encodingDelaiBetween2Events As Double = 1

#End Region


    ''' <summary>
    ''' Filled on the first GetInstance call. Members that call GetInstance internally resolve to
    ''' this same object.
    ''' </summary>
    Private Shared mInstance As ApplicationProxy = Nothing

    ''' <summary>
    ''' Creates the instance on first use and returns that same instance on every later call. The
    ''' constructor is private, so this is the only way to get one.
    ''' </summary>
    Public Shared Function GetInstance() As ApplicationProxy

        If IsNothing(mInstance) Then
            mInstance = New ApplicationProxy
        End If

        Return mInstance

    End Function


    ''' <summary>
    ''' Builds the state and an empty Project before the directory and layouts are set up.
    ''' mLayoutBuilder is left Nothing here.
    ''' </summary>
    Private Sub New()

        mAppState = New ApplicationState
        mProject = New Project

        InitializeAppDirectory()
        InitializeLayout()

    End Sub

    Private Sub InitializeAppDirectory()
        ' Captures the working directory at the moment of the first GetInstance call. Later
        ' changes to the working directory are not seen.
        mAppDirectory = Directory.GetCurrentDirectory
    End Sub

    Private Sub InitializeLayout()

        ' The 2x2 layout is registered first. The Layout setter can only make current a type
        ' registered here.
        mDefaultLayout = New DefaultLayout

        mDefaultLayout.AddLayout(LayoutCollection.getCollection(LayoutCollection.LayoutType._2_2))

        mDefaultLayout.AddLayout(LayoutCollection.getCollection(LayoutCollection.LayoutType._h1_1))
        mDefaultLayout.AddLayout(LayoutCollection.getCollection(LayoutCollection.LayoutType._h1_2))
        mDefaultLayout.AddLayout(LayoutCollection.getCollection(LayoutCollection.LayoutType._h2_1))

        mDefaultLayout.AddLayout(LayoutCollection.getCollection(LayoutCollection.LayoutType._v2_1))

    End Sub

    Public Property LocalFolderName() As String
        Get
            Return mProject.LocalFolderName

        End Get
        Set(ByVal Value As String)

            mProject.LocalFolderName = Value


        End Set
    End Property

    ''' <summary>
    ''' The same name is used in the saved file's root element, in the publish directory and, with a
    ''' suffix, during Preview.
    ''' </summary>
    Public Property ProjectName() As String
        Get
            Return mProject.ProjectName

        End Get
        Set(ByVal Value As String)

            mProject.ProjectName = Value


        End Set
    End Property

    Public ReadOnly Property EncodingJobProxy() As raltadex.Job.EncodingJobProxy
        Get
            Return mProject.EncodingJobProxy
        End Get
    End Property

    Public ReadOnly Property ApplicationDirectory() As String
        Get

            Return mAppDirectory
        End Get

    End Property

    Public ReadOnly Property ApplicationState() As ApplicationState
        Get
            Return mAppState
        End Get
    End Property

    Public ReadOnly Property DefaultLayout() As DefaultLayout
        Get
            Return mDefaultLayout
        End Get
    End Property

    Public ReadOnly Property LayoutBuilder() As LayoutBuilder
        Get
            Return mLayoutBuilder
        End Get
    End Property

    ''' <summary>
    ''' Replaces the project and applies defaults. Layout and PresentationSize go through this
    ''' class's own setters, so the current default layout and the layout builder follow.
    ''' PresentationUse is written straight to the project, so it causes no state move of its own.
    ''' </summary>
    Public Sub NewProject()

        mProject = New Project

        mProject.PresentationUse = Project.PresentationType.WebBrowser
        Me.Layout = LayoutCollection.LayoutType._2_2
        PresentationSize = Project.PresentationSizeType._800x600
        mProject.EncodingJobProxy.Audience = EncodingJobProxy.AudienceType._ADSL1024
        mProject.PublicationTarget = Project.PublicationType.Local


        mProject.ProjectName = "MyPresentation"

        ' Clears the target, so a SaveProjectAs is needed before SaveProject has a file to write
        ' to.
        mFilename = Nothing

        mAppState.GotoState(ApplicationState.ItemType.Menu1, Menu1State.Menu1StateType.Loaded)

    End Sub

    ''' <summary>
    ''' Writes a root element, then the version, then an "mProject" element around Project.Save.
    ''' Each WriteStart needs its WriteEnd for the nesting to close. For example, ProjectName
    ''' "MyPresentation" gives the root "Project_MyPresentation".
    ''' </summary>
    Public Sub SaveProjectAs(ByVal filename As String)

        Dim f As FileIOWriter = New WebTvProducerXmlFileIOWriter(filename)

        f.WriteStart("Project_" & ProjectName, "", "")

        f.Write("FileFormatVersion", CURRENT_FILE_FORMAT_VERSION)

        f.WriteStart("mProject", "", "")
        mProject.Save(f)
        f.WriteEnd()

        f.WriteEnd()

        f.Close()

        ' Updated only after Close returns, so a write that throws leaves the previous filename in
        ' place.
        mFilename = filename

    End Sub

    ''' <summary>
    ''' Reuses the path kept by the last SaveProjectAs or LoadProject.
    ''' </summary>
    Public Sub SaveProject()
        SaveProjectAs(mFilename)
    End Sub

    Public Sub LoadProject(ByVal filename As String)
        Dim fileChecker As FileChecker

        Dim f As FileIOReader = New WebTvProducerXmlFileIOReader(filename)

        ' Only files whose version is not above CURRENT_FILE_FORMAT_VERSION are read into a new
        ' Project. Otherwise the load fails and the current project keeps its filename.
        If f.ReadProperty("FileFormatVersion") <= CURRENT_FILE_FORMAT_VERSION Then


            ' The new Project replaces the old one before anything is read. From here on its
            ' LoadEvent is routed to AddEvent, so any events it raises pass through AddEvent's
            ' checks and grouping.
            mProject = New Project
            ' Moves the reader into the "mProject" element. SetReadParentElement after
            ' Project.Load steps back out before the reader is closed.
            f.SetReadElement("mProject")
            ' The events are shown on the timeline rows as they load, so the project's layout
            ' must be the current one first.
            Me.Layout = CType(CInt(f.ReadProperty("mLayout")), LayoutCollection.LayoutType)
            mProject.Load(f)
            f.SetReadParentElement()
            f.Close()

        Else
            ' The reader is closed before the exception, so the file is not left open when the
            ' load is refused.
            f.Close()
            Throw New NotSupportedException(filename)
        End If


        'récupère le fichier depuis la classe projet
        mFilename = filename

        'set mLayoutBuilder
        mLayoutBuilder = mProject.GetLayoutBuilder
        ' The video layer takes the saved output size again, as SetVideoFile gave it.
        If VideoFileName <> "" Then ResizeVideoLayer()

        Me.mProject.Events.CollectionModified = True

        ' Puts the menu into the same Loaded state that NewProject uses.
        mAppState.GotoState(ApplicationState.ItemType.Menu1, Menu1State.Menu1StateType.Loaded)

        fileChecker = New FileChecker
        fileChecker.Check()

    End Sub

    Public Sub CloseProject()

        ' Until NewProject or LoadProject runs again, every member that reaches through mProject
        ' fails with a NullReferenceException.
        mProject = Nothing
        mFilename = Nothing
        mAppState.GotoState(ApplicationState.ItemType.Menu1, Menu1State.Menu1StateType.Initial)

    End Sub

    Public ReadOnly Property Filename() As String
        Get
            Return mFilename
        End Get
    End Property

    Public Property PresentationUse() As Project.PresentationType
        Get
            Return mProject.PresentationUse
        End Get

        Set(ByVal Value As Project.PresentationType)


            ' Like the other layout-related setters, this moves LayoutSettings back to Initial
            ' after storing the value.
            mProject.PresentationUse = Value

            mAppState.GotoState(ApplicationState.ItemType.LayoutSettings, LayoutSettingsState.LayoutSettingsStateType.Initial)

        End Set
    End Property

    Public Property Layout() As LayoutCollection.LayoutType

        Get
            Return mProject.Layout

        End Get

        Set(ByVal Value As LayoutCollection.LayoutType)

            mProject.Layout = Value
            ' Makes the registered layout of this type current. ResizeVideoLayer works on that
            ' current layout.
            mDefaultLayout.SetCurrent(mProject.Layout)
            mAppState.GotoState(ApplicationState.ItemType.LayoutSettings, LayoutSettingsState.LayoutSettingsStateType.Initial)

        End Set

    End Property

    Public Property PresentationSize() As Project.PresentationSizeType
        Get
            Return mProject.PresentationSize
        End Get

        Set(ByVal Value As Project.PresentationSizeType)


            mProject.PresentationSize = Value

            ' Taken again only after the new size is stored on the project.
            mLayoutBuilder = mProject.GetLayoutBuilder

            mAppState.GotoState(ApplicationState.ItemType.LayoutSettings, LayoutSettingsState.LayoutSettingsStateType.Initial)

        End Set
    End Property

    ''' <summary>
    ''' Pixel size of the presentation, read from the project each time.
    ''' </summary>
    Public ReadOnly Property GetPresentationSize() As Size
        Get
            Return mProject.GetLayoutSize()
        End Get
    End Property

    Public Property TargetAudience() As EncodingJobProxy.AudienceType
        Get
            Return mProject.EncodingJobProxy.Audience
        End Get
        Set(ByVal Value As EncodingJobProxy.AudienceType)
            ' Changing the audience also returns LayoutSettings to Initial.
            mProject.EncodingJobProxy.Audience = Value
            mAppState.GotoState(ApplicationState.ItemType.LayoutSettings, LayoutSettingsState.LayoutSettingsStateType.Initial)
        End Set
    End Property

    Public ReadOnly Property VideoFileName() As String
        Get
            ' An empty name means no video is set; LoadProject relies on this to decide whether to
            ' resize the video layer.
            Return mProject.VideoFile.Filename
        End Get
    End Property

    Public ReadOnly Property VideoFileWidth() As Integer
        Get
            Return mProject.VideoFile.Width
        End Get
    End Property

    Public ReadOnly Property VideoFileHeight() As Integer
        Get
            Return mProject.VideoFile.Height
        End Get
    End Property

    Public ReadOnly Property VideoFileLength() As Double
        Get
            Return mProject.VideoFile.Length
        End Get
    End Property

    'return false si pas ok.
    Public Function SetVideoFile(ByVal filename As String, ByVal width As Integer, ByVal height As Integer, ByVal length As Double, ByVal audioOnly As Boolean) As Boolean


        ' Fails before anything is written, so a refused video leaves the project as it was.
        If Not checkLastEventAgainstVideoLength(length) Then
            SetError("Video duration too small, please delete out of range events.")
            Return False
        End If


        mProject.VideoFile.Filename = filename
        mProject.VideoFile.Width = width
        mProject.VideoFile.Height = height
        mProject.VideoFile.Length = length
        ' Input file and output size start from the source itself. The resize below may replace
        ' the output size.
        mProject.EncodingJobProxy.InputFile = filename

        mProject.EncodingJobProxy.OutputWidth = width
        mProject.EncodingJobProxy.OutputHeight = height

        ' The layer's region is in percent of the presentation. For example, a 50 by 50 region in
        ' 800x600 gives presW 400 and presH 300.
        Dim region As Drawing.Rectangle = LayoutCollection.getCollection( _
            GetInstance.DefaultLayout.current().Type) _
            .GetLayerByName(VIDEO_REGION_NAME).Region

        Dim presW As Integer
        Dim presH As Integer

        With Project.Size(GetInstance.PresentationSize)
            presW = CInt(region.Width / 100 * .Width)
            presH = CInt(region.Height / 100 * .Height)
        End With

        ' Only shrinks. A video that already fits keeps its size, and one that is too large is
        ' fitted with its aspect ratio kept, e.g. 640 / 480 = 1.333. A video of a wider ratio than
        ' the region takes the region's width, any other its height.
        If width > presW Or height > presH Then
            ' For a 720x576 source in a 400x300 region: 720 > 400, and the ratio 1.25 is not above
            ' 1.333, so keepWidth is False and the height of 300 governs.
            mProject.EncodingJobProxy.SetResizeMode(presW, presH, True, width / height, width / height > presW / presH)
        End If

        ' Runs even when no resize was needed, so the layer always follows the output size. That
        ' size equals the source size when the video fits.
        ResizeVideoLayer()

        ' An audio-only file gets the LoadedAudio state; anything else gets Loaded.
        If audioOnly = True Then
            'c'est du audio pure
            mAppState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.LoadedAudio)
        Else
            'c'est de la video
            mAppState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.Loaded)
        End If
        Return True
    End Function

    'return false if the video is too small for the last event
    ' (since the video load la presentation duration du preview, les evenement out of range ya plus lieu d'exister)
    Private Function checkLastEventAgainstVideoLength(ByVal length As Double) As Boolean
        ' Only the event returned by Last is tested, and a begin equal to the length counts as out
        ' of range. For example, length 60 with a last begin of 60 returns False. An empty
        ' collection always passes.
        If Events.Count > 0 Then

            If Events.Last().Begin >= length Then
                Return False
            Else
                Return True
            End If

        Else
            'no event, no pb with small video
            Return True
        End If


    End Function

    Public Property OutputVideoFile() As String

        Get
            Return mProject.EncodingJobProxy.OutputFile
        End Get

        Set(ByVal Value As String)


            mProject.EncodingJobProxy.OutputFile = Value

        End Set
    End Property

    Public ReadOnly Property OutputVideoWidth() As Integer
        Get
            Return mProject.EncodingJobProxy.OutputWidth
        End Get
    End Property

    Public ReadOnly Property OutputVideoHeight() As Integer
        Get
            Return mProject.EncodingJobProxy.OutputHeight
        End Get
    End Property

    Public ReadOnly Property OutputVideoMaintainAspectRatio() As Boolean
        Get
            Return mProject.EncodingJobProxy.MaintainAspectRatio
        End Get

    End Property

    ''' <summary>
    ''' Passes the settings to the encoding job and resizes the video layer. VideoSettings always
    ''' moves to Loaded here, whatever the audio-only choice was.
    ''' </summary>
    Public Sub SetResizeMode(ByVal Width As Integer, ByVal Height As Integer, ByVal MaintainAspectRatio As Boolean, ByVal AspectRatio As Double, ByVal keepWidth As Boolean)


        mProject.EncodingJobProxy.SetResizeMode(Width, Height, MaintainAspectRatio, AspectRatio, keepWidth)


        ResizeVideoLayer()

        mAppState.GotoState(ApplicationState.ItemType.VideoSettings, VideoSettingsState.VideoSettingsStateType.Loaded)

    End Sub


    ''' <summary>
    ''' Turns the output size into percent of the layout size and keeps the layer's X and Y. For
    ''' example, 400x300 output in an 800x600 layout gives 50 by 50. CInt rounds the percentages,
    ''' and a zero layout side makes them infinite, so CInt throws an OverflowException.
    ''' </summary>
    Private Sub ResizeVideoLayer()

        Dim width As Integer = mProject.EncodingJobProxy.OutputWidth
        Dim height As Integer = mProject.EncodingJobProxy.OutputHeight
        Dim size As Size = mProject.GetLayoutSize

        Dim pWidth As Double = width / size.Width * 100
        Dim pHeight As Double = height / size.Height * 100

        Dim region As Drawing.Rectangle = mDefaultLayout.current().GetLayerByName(VIDEO_REGION_NAME).Region

        ' Rectangle is a value type, so a whole new Rectangle is assigned rather than changing the
        ' width and height of a copy.
        mDefaultLayout.current().GetLayerByName(VIDEO_REGION_NAME).Region = New Drawing.Rectangle(region.X, region.Y, CInt(pWidth), CInt(pHeight))

    End Sub

    Public ReadOnly Property PublicationTarget() As Project.PublicationType
        Get
            Return mProject.PublicationTarget
        End Get
    End Property

    Public Sub SetPublicationTarget(ByVal T As Project.PublicationType)

        ' Changing the target resets PublicationSettings to Initial. GetPublishDirectory and
        ' Publish branch on this value.
        mProject.PublicationTarget = T

        mAppState.GotoState(ApplicationState.ItemType.PublicationSettings, PublicationSettingsState.PublicationSettingsStateType.Initial)

    End Sub

    Public Function GetClipInfo(ByVal T As EncodingJob.ClipInfoType) As String
        Return mProject.EncodingJobProxy.GetClipInfo(T)
    End Function

    Public Sub SetClipInfo(ByVal Title As String, ByVal Author As String, ByVal Copyright As String, ByVal Keywords As String, ByVal Description As String)


        ' Any exception is swallowed. Fields set before the failure stay set, and the state move
        ' is skipped.
        Try


            mProject.EncodingJobProxy.SetClipInfo(EncodingJob.ClipInfoType.Title, Title)
            mProject.EncodingJobProxy.SetClipInfo(EncodingJob.ClipInfoType.Author, Author)
            mProject.EncodingJobProxy.SetClipInfo(EncodingJob.ClipInfoType.Copyright, Copyright)
            mProject.EncodingJobProxy.SetClipInfo(EncodingJob.ClipInfoType.Keywords, Keywords)
            mProject.EncodingJobProxy.SetClipInfo(EncodingJob.ClipInfoType.Description, Description)

            mAppState.GotoState(ApplicationState.ItemType.PublicationSettings, PublicationSettingsState.PublicationSettingsStateType.Initial)

        Catch
        End Try

    End Sub

    Public Property BroadcastEnabled() As Boolean
        Get
            Return mProject.PublicationServerSettings.BroadcastEnabled
        End Get

        Set(ByVal Value As Boolean)
            ' Enabling broadcast selects WebAndBroadcast and disabling it selects WebServer, which
            ' decides which server settings the views offer.
            mProject.PublicationServerSettings.BroadcastEnabled = Value
            If Value Then
                mAppState.GotoState(ApplicationState.ItemType.PublicationServerSettings, PublicationServerSettingsState.PublicationServerSettingsStateType.WebAndBroadcast)
            Else
                mAppState.GotoState(ApplicationState.ItemType.PublicationServerSettings, PublicationServerSettingsState.PublicationServerSettingsStateType.WebServer)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike SetBroadcastServerSettings, this makes no state move.
    ''' </summary>
    Public Sub SetWebServerSettings(ByVal Host As String, ByVal port As Integer, ByVal Login As String, ByVal Password As String, ByVal RemoteDirectory As String, ByVal PresentationUrl As String)

        mProject.PublicationServerSettings.WebServer.Host = Host
        mProject.PublicationServerSettings.WebServer.Port = port
        mProject.PublicationServerSettings.WebServer.Password = Password
        mProject.PublicationServerSettings.WebServer.Login = Login
        mProject.PublicationServerSettings.WebServer.RemoteDirectory = RemoteDirectory
        mProject.PublicationServerSettings.WebServer.RemoteURL = PresentationUrl

    End Sub

    Public Sub SetBroadcastServerSettings(ByVal Host As String, ByVal port As Integer, ByVal Login As String, ByVal Password As String, ByVal RemoteDirectory As String, ByVal RemoteURL As String)

        mProject.PublicationServerSettings.BroadcastServer.Host = Host
        mProject.PublicationServerSettings.BroadcastServer.Port = port
        mProject.PublicationServerSettings.BroadcastServer.Password = Password
        mProject.PublicationServerSettings.BroadcastServer.Login = Login
        mProject.PublicationServerSettings.BroadcastServer.RemoteDirectory = RemoteDirectory
        mProject.PublicationServerSettings.BroadcastServer.RemoteURL = RemoteURL

        ' Storing broadcast settings always selects WebAndBroadcast, whatever BroadcastEnabled
        ' holds.
        mAppState.GotoState(ApplicationState.ItemType.PublicationServerSettings, PublicationServerSettingsState.PublicationServerSettingsStateType.WebAndBroadcast)

    End Sub

    ''' <summary>
    ''' These getters read straight from the current project, so they show values last set here or
    ''' loaded from file.
    ''' </summary>
    Public ReadOnly Property WebServerHost() As String
        Get
            Return mProject.PublicationServerSettings.WebServer.Host
        End Get
    End Property

    Public ReadOnly Property WebServerPort() As Integer
        Get
            Return mProject.PublicationServerSettings.WebServer.Port
        End Get
    End Property

    Public ReadOnly Property WebServerLogin() As String
        Get
            Return mProject.PublicationServerSettings.WebServer.Login
        End Get
    End Property

    Public ReadOnly Property WebServerPassword() As String
        Get
            Return mProject.PublicationServerSettings.WebServer.Password
        End Get
    End Property

    Public ReadOnly Property WebServerRemoteDirectory() As String
        Get
            Return mProject.PublicationServerSettings.WebServer.RemoteDirectory
        End Get
    End Property

    Public ReadOnly Property WebServerPresentationURL() As String
        Get
            Return mProject.PublicationServerSettings.WebServer.RemoteURL
        End Get
    End Property

    Public ReadOnly Property BroadcastHost() As String
        Get
            Return mProject.PublicationServerSettings.BroadcastServer.Host
        End Get
    End Property

    Public ReadOnly Property BroadcastPort() As Integer
        Get
            Return mProject.PublicationServerSettings.BroadcastServer.Port
        End Get
    End Property

    Public ReadOnly Property BroadcastLogin() As String
        Get
            Return mProject.PublicationServerSettings.BroadcastServer.Login
        End Get
    End Property

    Public ReadOnly Property BroadcastPassword() As String
        Get
            Return mProject.PublicationServerSettings.BroadcastServer.Password
        End Get
    End Property

    Public ReadOnly Property BroadcastRemoteDirectory() As String
        Get
            Return mProject.PublicationServerSettings.BroadcastServer.RemoteDirectory
        End Get
    End Property

    Public ReadOnly Property BroadcastURL() As String
        Get
            Return mProject.PublicationServerSettings.BroadcastServer.RemoteURL
        End Get
    End Property

    ''' <summary>
    ''' Also runs for every LoadEvent of the project. A URL or Hide event is refused when a URL
    ''' event on the same layer already begins at exactly the same time. A name clash raised by the
    ''' collection is shown with a configured prefix, and in both cases the event is not added.
    ''' Other exceptions propagate to the caller.
    ''' </summary>
    Public Sub AddEvent(ByVal e As BaseEvent) Handles mProject.LoadEvent
        Try

            If TypeOf e Is URLEvent Or TypeOf e Is HideEvent Then

                Dim tmpUrlEvent As URLEvent
                'on test sur le layer.

                If TypeOf e Is HideEvent Then

                    ' A Hide event is checked against the layer of the URL event named by its
                    ' first dependency.
                    Dim tmpList As System.Collections.IEnumerator = e.Dependencies.GetEnumerator
                    If tmpList.MoveNext Then
                        tmpUrlEvent = CType(Events.GetEventByName(CType(tmpList.Current, String)), URLEvent)
                    End If
                Else
                    tmpUrlEvent = CType(e, URLEvent)
                End If
                ' Nothing means no event begins at that time, so there is no conflict.
                Dim eventsAtTime() As BaseEvent = mProject.Events.GetEventByTime(e.Begin)
                If Not IsNothing(eventsAtTime) Then
                    Dim a As Integer = 0
                    While a <= eventsAtTime.Length - 1
                        If TypeOf eventsAtTime(a) Is URLEvent Then
                            If CType(eventsAtTime(a), URLEvent).Layer.Equals(tmpUrlEvent.Layer) Then
                                Throw New EventBeginExistsException(e.Begin)
                            End If
                        End If
                        a = a + 1

                    End While
                End If
            End If

            ' e is added before grouping, because IsPositionOk and MakeComposed search the
            ' collection and skip e by name.
            mProject.Events.AddEvent(e)

            AddComposedEvent(e)

            SetEventState()
        Catch ex As EventBeginExistsException
            MsgBox(ex.Message)
        Catch ex As EventNameExistsException
            ' The prefix is read from the application settings under the key shown.
            MsgBox(CType(New System.Configuration.AppSettingsReader().GetValue("addEventNameAlreadyExistError.Text", GetType(String)), String) & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Grouping runs only when another event, with a different name, begins near e and e is a
    ''' ComposedEvent. An event alone at its time stays ungrouped.
    ''' </summary>
    Private Sub AddComposedEvent(ByRef e As BaseEvent)

        If IsPositionOk(e) = False Then
            If TypeOf e Is ComposedEvent Then
                Me.MakeComposed(e)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Only EventNameExistsException is handled here. Other exceptions from the update reach the
    ''' caller.
    ''' </summary>
    Public Sub updateEvent(ByVal oldE As BaseEvent, ByVal newE As BaseEvent)

        Try

            'on devrait pouder espérer Update sans delete!!

            mProject.Events.UpdateEvent(oldE, newE)

            ' The dialog's copy still holds oldE's key and members. Once the collection has taken
            ' the copy, oldE leaves its group, the copy drops those links (KeyCreate empties its
            ' members) and is grouped again, as AddEvent does.
            If TypeOf oldE Is ComposedEvent AndAlso Not IsNothing(CType(oldE, ComposedEvent).Key) Then
                DelComposed(oldE)
                CType(newE, ComposedEvent).KeyCreate()
                CType(newE, ComposedEvent).Key = Nothing
                AddComposedEvent(newE)
            End If

            ' Called after regrouping so the state reflects the collection as it now stands.
            SetEventState()

        Catch ex As EventNameExistsException
            MsgBox(CType((New System.Configuration.AppSettingsReader().GetValue("addEventNameAlreadyExistError.Text", GetType(String))), String) & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Always acts on the collection's current event. The current event is moved next to e before e
    ''' is removed, so it never points at a deleted event. A composed e leaves its group before it
    ''' leaves the collection.
    ''' </summary>
    Public Sub DelEvent()

        Try

            Dim e As BaseEvent = mProject.Events.CurrentEvent

            mProject.Events.DelDependencies(e)

            mProject.Events.SetCurrentNextTo(e)

            If TypeOf e Is ComposedEvent Then
                If Not IsNothing(CType(e, ComposedEvent).Key) Then
                    DelComposed(e)
                End If
            End If

            mProject.Events.DelEvent(e)

            SetEventState()

        Catch ex As NoSuchEventException
            MsgBox(CType((New System.Configuration.AppSettingsReader().GetValue("NoSuchEventException.Text", GetType(String))), String) & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False at the first matching event whose name differs from e's, and True when only e,
    ''' or nothing, begins at that time. Names are what identify events here.
    ''' </summary>
    Public Function IsPositionOk(ByVal e As BaseEvent) As Boolean


        Dim enumerator As IEnumerator = GetInstance.Events.GetEnumeratorWithPredicate(New BeginsAtTimePredicate(New Predicate, e.Begin, 1))


        While enumerator.MoveNext
            If CType(enumerator.Current, BaseEvent).Name <> e.Name Then
                Return False
            End If
        End While

        Return True

    End Function

    ''' <summary>
    ''' First pass: among other composed events near e.Begin, it finds the key whose KeyBegin is
    ''' closest to e.Begin and less than encodingDelaiBetween2Events away. It also notes whether any
    ''' keyless neighbour exists. For example, at e.Begin 10, keys at 10.4 and 9.8 give gaps of 0.4
    ''' and 0.2, so 9.8 wins, and a key at 11.2 is ignored.
    ''' </summary>
    Private Sub MakeComposed(ByRef e As ComposedEvent)


        Dim isComposedInPosition As Boolean = False
        Dim matchedComposed As ComposedEvent


        'SUPER ALGO DE MERDE !!!

        Dim enumerator As IEnumerator = GetInstance.Events.GetEnumeratorWithPredicate(New BeginsAtTimePredicate(New InheritedTypePredicate(New ComposedEvent), e.Begin, 1))

        While enumerator.MoveNext

            'si l'event n'est pas celui qui est a cette position avec ce temps..
            If CType(enumerator.Current, ComposedEvent).Name <> e.Name Then

                Dim key As ComposedEvent = CType(enumerator.Current, ComposedEvent).Key

                'si l'event analis a une key.
                If Not IsNothing(key) Then
                    'si le temps de la clef est bien le meme que celui de la key potentielle que l'on va lier
                    If Math.Abs(key.KeyBegin - e.Begin) < encodingDelaiBetween2Events Then
                        'si on a deja trouv une key potentiellement matchante
                        If Not IsNothing(matchedComposed) Then
                            'on cherche le plus proche ( documentes vous et implementez un engin de recherche generique ce serait tellement plus simple)
                            '  on test si l'event analys est plus proche que l'event prcedemment selectionn
                            If Math.Abs(key.KeyBegin - e.Begin) < Math.Abs(matchedComposed.KeyBegin - e.Begin) Then
                                matchedComposed = key
                            End If
                        Else
                            'les truffes.
                            matchedComposed = key
                        End If
                    End If
                Else
                    'si un event est  a cette position, mais qui n'a pas de key, c'est un event destin  etre une key pas encore existante.
                    isComposedInPosition = True
                End If

            End If
        End While

        'si il y a une clef matchant avec une valeur.
        If Not IsNothing(matchedComposed) Then

            '(cest un cas ou le slider est bien inferieur a la key
            'si le event n'etait pas destin  matcher une key :  suppression dans les cls de l'event 
            If Not IsNothing(e.Key) Then
                e.Key.DelEvent(e)
                e.Key.Refresh()
            End If

            'ajout  la clef
            matchedComposed.AddEvent( _
                e _
                )

        ElseIf isComposedInPosition Then
            'proche du supernerveux.

            'ici on doit recrer une clef Mere.
            e.KeyCreate()

            Dim tmpCompo As ComposedEvent


            Dim enumerator_ As IEnumerator = GetInstance.Events.GetEnumeratorWithPredicate(New BeginsAtTimePredicate(New InheritedTypePredicate(New ComposedEvent), e.Begin, 1))

            While enumerator_.MoveNext

                tmpCompo = CType(enumerator_.Current, ComposedEvent)

                'pour chaque event sauf l'event complexe qui vient dtre cr
                If tmpCompo.Name <> e.Name Then

                    If Not IsNothing(tmpCompo.Key) Then
                        'si sa clef est mieux lie avec le nouvel event.
                        If Math.Abs(tmpCompo.Key.KeyBegin - tmpCompo.Begin) >= Math.Abs(e.KeyBegin - tmpCompo.Begin) Then
                            'on delie
                            tmpCompo.Key.DelEvent(tmpCompo)

                            'on le lie au nouvel event complexe cr et potentiellement mre
                            e.AddEvent( _
                                CType(enumerator_.Current, ComposedEvent) _
                            )
                        End If
                    Else
                        'si il n'a pas de key, mieux vaut delier et relier.
                        e.AddEvent( _
                            CType(enumerator_.Current, ComposedEvent) _
                        )

                    End If

                End If
            End While

        End If

        ' Refreshed on every path, including when e stays alone.
        e.Refresh()


    End Sub

    Private Sub DelComposed(ByRef e As ComposedEvent)

        e.DelEvent(e)

    End Sub

    ''' <summary>
    ''' e leaves its key and is placed again at its new time. The old key's other members are then
    ''' revisited, and the loop stops once the old key is left without a key.
    ''' </summary>
    Private Sub MoveComposed(ByRef e As ComposedEvent)

        ' Without a key, e is only regrouped at its new time.
        If Not IsNothing(e.Key) Then

            ' Kept because e.Key changes once e leaves it and is regrouped.
            Dim backupKey As ComposedEvent = e.Key

            e.Key.DelEvent(e)

            AddComposedEvent(e)

            Dim evTmp As ComposedEvent
            Dim i As Integer = 0
            ' Count is read again on each pass, since DelEvent can shrink the list inside the
            ' loop.
            While i < backupKey.EventList.Count

                Try
                    'liste les clefs potentielles
                    evTmp = CType(backupKey.EventList(i), ComposedEvent)

                    ' A member whose key begins no more than 1 from its own Begin is detached, the
                    ' key is refreshed, and the member is grouped again.
                    If Not System.Math.Abs(evTmp.Key.KeyBegin - evTmp.Begin) > 1 Then
                        'on dlie et discard une clef troa pas loin.
                        backupKey.DelEvent(evTmp)
                        backupKey.Refresh()

                        AddComposedEvent(evTmp)
                    End If

                    ' Stops when the old key has no key of its own left.
                    If IsNothing(backupKey.Key) Then
                        Exit While
                    End If
                Catch
                End Try

                i = i + 1
            End While

        Else
            AddComposedEvent(e)
        End If

    End Sub



    ''' <summary>
    ''' Decides whether the current event may be deleted, and may change which event is current. An
    ''' event with dependencies, or a Hide event whose URL layer has a URL event beginning later,
    ''' counts as connected and needs the user's Yes. Other events pass straight away, except a Hide
    ''' event with no dependency, which returns False.
    ''' </summary>
    Private Function CheckIfDeleteIsPossible() As Boolean


        Dim isConnected As Boolean = False
        Dim composedEventOnTheSameLayer As Boolean = False


        'variables qui contiendront l'event en cours et l'event suivant
        Dim evtTemp As BaseEvent = GetInstance.Events.CurrentEvent
        Dim evtTemp2 As BaseEvent = GetInstance.Events.CurrentEvent

        Try


            If GetInstance.Events.CurrentEvent.Dependencies.Count > 0 And Not TypeOf GetInstance.Events.CurrentEvent Is HideEvent Then
                isConnected = True

            ElseIf TypeOf GetInstance.Events.CurrentEvent Is HideEvent Then

                Dim list As System.Collections.IEnumerator = _
                    GetInstance.Events.CurrentEvent.Dependencies.GetEnumerator

                If list.MoveNext Then

                    If GetInstance.Events.GetEnumeratorWithPredicate( _
                        New BeginsAfterTimePredicate( _
                            New BelongToLayerPredicate(New URLPredicate, CType(GetInstance.Events.GetEventByName(CType(list.Current, String)), URLEvent).Layer), _
                            GetInstance.Events.CurrentEvent.Begin) _
                    ).MoveNext Then

                        isConnected = True
                        ' For a connected Hide event, the URL event it depends on becomes the one
                        ' made current after a Yes.
                        evtTemp = GetInstance.Events.GetEventByName(CType(list.Current, String))

                    Else

                        composedEventOnTheSameLayer = True

                    End If

                End If

            Else

                composedEventOnTheSameLayer = True

            End If


            'si l'vnement est connect  un vnement posterieur de la mme couche, on demande confi
            If isConnected = True Then

                ' Only Yes allows the delete. No, Cancel or any exception leads to the False at
                ' the end.
                If MsgBox(CType(New System.Configuration.AppSettingsReader().GetValue("DeleteConnectedEventWarning.Text", GetType(String)), String), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Critical, CType(New System.Configuration.AppSettingsReader().GetValue("DeleteConnectedEventWarningTitle.Text", GetType(String)), String)) = MsgBoxResult.Yes Then
                    'in cas yes pls 1 vnement
                    composedEventOnTheSameLayer = True
                    evtTemp2 = evtTemp

                End If

            End If

            'si la deletion est ok, crit par dfaut par la merde comme j pu bien our..
            If composedEventOnTheSameLayer = True Then

                ' Setting the current event here also refreshes the Events state before True is
                ' returned.
                GetInstance.CurrentEvent = evtTemp2


                Return True

            End If

        Catch
        End Try

        Return False
    End Function

    Public Sub MoveEvent(ByVal e As BaseEvent, ByVal newTimePosition As Double)

        ' The collection moves the event first, so MoveComposed regroups it at its new time.
        mProject.Events.MoveEvent(e, newTimePosition)

        If TypeOf e Is ComposedEvent Then
            MoveComposed(e)
        End If

    End Sub

    ''' <summary>
    ''' With no events the state is Initial and with one it is LastOne. With more, Last is tested
    ''' before First, and anything else is Any.
    ''' </summary>
    Public Sub SetEventState()


        Select Case mProject.Events.Count

            Case 0
                mAppState.GotoState(ApplicationState.ItemType.Events, EventsState.EventsStateType.Initial)

            Case 1
                mAppState.GotoState(ApplicationState.ItemType.Events, EventsState.EventsStateType.LastOne)

            Case Else
                If mProject.Events.CurrentEvent.Equals(mProject.Events.Last) Then
                    mAppState.GotoState(ApplicationState.ItemType.Events, EventsState.EventsStateType.Last)

                ElseIf mProject.Events.CurrentEvent.Equals(mProject.Events.First) Then
                    mAppState.GotoState(ApplicationState.ItemType.Events, EventsState.EventsStateType.First)

                Else
                    mAppState.GotoState(ApplicationState.ItemType.Events, EventsState.EventsStateType.Any)

                End If

        End Select

    End Sub

    Public ReadOnly Property Events() As EventsCollection
        Get
            Return mProject.Events
        End Get
    End Property

    ''' <summary>
    ''' Write-only. Each assignment also refreshes the Events state.
    ''' </summary>
    Public WriteOnly Property CurrentEvent() As BaseEvent
        Set(ByVal Value As BaseEvent)

            mProject.Events.CurrentEvent = Value

            SetEventState()

        End Set
    End Property

    Public Sub NextEvent()

        mProject.Events.NextEvent()

        SetEventState()

    End Sub

    Public Sub PreviousEvent()

        mProject.Events.PreviousEvent()

        SetEventState()

    End Sub

    ''' <summary>
    ''' Same as UpdateEditEventCurrentPosition, but it also moves the EventChooser state.
    ''' </summary>
    Public Sub UpdateEventChooserState(ByVal position As Double)
        mCurrentPosition = position

        mAppState.GotoState(ApplicationState.ItemType.EventChooser, EventChooserState.EventChooserStateType.MultiPurpose)

    End Sub

    Public Sub UpdateEditEventCurrentPosition(ByVal position As Double)

        mCurrentPosition = position

    End Sub

    Public Property CurrentPosition() As Double

        Get
            Return mCurrentPosition

        End Get

        Set(ByVal Value As Double)
            mCurrentPosition = Value
        End Set

    End Property

    Public Sub Preview()

        ' GetTempPath ends with a separator, so the folder is "Preview" under the temp directory.
        Dim previewDirectory As String = Path.GetTempPath & "Preview\"

        'save current project name
        Dim savedProjectName As String = mProject.ProjectName

        'set the project name to _preview
        mProject.ProjectName = mProject.ProjectName & "_preview"
        ' The suffixed name is in place while the preview publisher is built and publishes. It is
        ' set back only when Publish returns normally.
        mPublisher = New PreviewPublisher(previewDirectory, mProject.PresentationUse)


        ' Passes whatever SetProducer stored, which is Nothing if SetProducer was never called.
        Me.mPublisher.SetProducer(Me.mProducer)

        mPublisher.Publish()


        'restore current project name
        mProject.ProjectName = savedProjectName

    End Sub

    Public Sub Publish()

        ' Online publishing first runs the FTP checks. A failure reports its error code and
        ' returns before any publisher is built. Broadcast parameters are checked only when
        ' broadcast is enabled.
        If mProject.PublicationTarget = Project.PublicationType.Online Then
            Try


                'Do our FTP connect/disconnect test.
                Dim ftpTest As New FtpTransfer
                Call ftpTest.CheckWebParameters()
                If mProject.PublicationServerSettings.BroadcastEnabled = True Then
                    Call ftpTest.CheckBroadcastParameters()
                End If

            Catch ex As FTPError

                FtpTransfer.SetErrorMessage(ex.ErrorCode)
                Exit Sub
            End Try
        End If


        If mProject.PublicationTarget = Project.PublicationType.Local Then

            mPublisher = New LocalPublisher(GetPublishDirectory, mProject.PresentationUse, True)


        ElseIf mProject.PublicationTarget = Project.PublicationType.Online Then

            mPublisher = New WebPublisher(GetPublishDirectory, mProject.PresentationUse)

        End If

        Me.mPublisher.SetProducer(Me.mProducer)
        mPublisher.Publish()

    End Sub

    ''' <summary>
    ''' Local gives LocalFolderName\ProjectName, and Online gives the application
    ''' directory\ProjectName. For example, folder "Out" and name "MyPresentation" give
    ''' "Out\MyPresentation". Any other target gives an empty string.
    ''' </summary>
    Public Function GetPublishDirectory() As String

        Dim publishDirectory As String = ""

        Select Case mProject.PublicationTarget
            Case Project.PublicationType.Local
                publishDirectory = mProject.LocalFolderName + "\" + mProject.ProjectName

            Case Project.PublicationType.Online
                publishDirectory = mAppDirectory + "\" + mProject.ProjectName

        End Select

        Return publishDirectory
    End Function

    Public Sub Cancel()
        ' Acts on the publisher from the last Preview or Publish.
        mPublisher.Cancel()
    End Sub

    Public Sub SetError(ByVal errMsg As String)

        MsgBox(errMsg)

    End Sub

    Public Property ProgressTitle() As String
        Get
            Return Me.mProgressTitle
        End Get
        Set(ByVal Value As String)
            Me.mProgressTitle = Value
        End Set
    End Property

    Public Property ProgressMessage() As String
        Get
            Return Me.mProgressMessage
        End Get
        Set(ByVal Value As String)
            Me.mProgressMessage = Value
        End Set
    End Property

    Public Property ProgressRatio() As Double
        Get
            Return Me.mProgressRatio
        End Get
        Set(ByVal Value As Double)
            Me.mProgressRatio = Value
            ' Every assignment, even of an unchanged value, moves Progress to its Progress state.
            ' Set the title and message first so they are in place when it moves.
            Me.mAppState.GotoState(ApplicationState.ItemType.Progress, ProgressState.ProgressStateType.Progress)
        End Set
    End Property

    Public Sub ProgressHide()
        ' Hides the progress display without clearing the title, message or ratio.
        Me.mAppState.GotoState(ApplicationState.ItemType.Progress, ProgressState.ProgressStateType.Hidden)
    End Sub


    Public Property ImageEventsDoResize() As Boolean
        Get
            Return mImageEventsDoResize
        End Get
        Set(ByVal Value As Boolean)
            mImageEventsDoResize = Value

        End Set
    End Property

    ''' <summary>
    ''' Control handed to every publisher by Preview and Publish.
    ''' </summary>
    Dim mProducer As AxHelixProducerLib.AxHelixProducer
    Public Sub SetProducer(ByRef Prod As AxHelixProducerLib.AxHelixProducer)
        ' Stores the reference only. ByRef changes nothing here because the parameter is not
        ' reassigned.
        mProducer = Prod
    End Sub

End Class
End Namespace
