Imports raltadex.WebTvProducerFileIOManager

Namespace Application
    ''' <summary>
    ''' One presentation project: its layout and size, its video, its encoding job, its publication
    ''' settings and its events. ApplicationProxy creates it and saves or loads it inside the
    ''' "mProject" element.
    ''' </summary>
    <Serializable()> Public Class Project : Implements raltadex.WebTvFileIO.ISave, raltadex.WebTvFileIO.ILoad

        ''' <summary>
        ''' Enum values are saved as their integer positions, so each member's position is its
        ''' meaning in saved files: WebBrowser is written as 0 and RealOne as 1.
        ''' </summary>
        Public Enum PresentationType
            WebBrowser
            RealOne
        End Enum
        ''' <summary>
        ''' The leading underscore lets each name start with a digit. Size turns each member into
        ''' pixels, and Save writes the positions 0, 1 and 2.
        ''' </summary>
        Public Enum PresentationSizeType
            _800x600
            _1024x768
            _1280x1024
        End Enum
        ''' <summary>
        ''' Saved as 0 for Local and 1 for Online, like the other enums.
        ''' </summary>
        Public Enum PublicationType
            Local
            Online
        End Enum

        ''' <summary>
        ''' Raised for every event read by Load. Load does not add the event to Events: the handler
        ''' (ApplicationProxy.AddEvent) does.
        ''' </summary>
        Public Event LoadEvent(ByVal e As raltadex.Events.BaseEvent)

#Region " Private Members "
        Private mProjectName As String = ""                                       'save, load
        Private mLocalFolderName As String = ""                                   'save, load
        ''' <summary>
        ''' With no initializer, a new project starts at the first member of each enum: WebBrowser,
        ''' _800x600, Local, and the layout type whose value is 0.
        ''' </summary>
        Private mPresentationUse As PresentationType                              'save, load
        Private mPresentationSize As PresentationSizeType                         'save, load
        Private mLayout As raltadex.Layout.LayoutCollection.LayoutType            'save, load
        Private mPublicationTarget As PublicationType                             'save, load
        ''' <summary>
        ''' The four parts below are created with the project and never replaced. Their read-only
        ''' properties hand out these same instances, and Load fills them in place.
        ''' </summary>
        Private mEncodingJobProxy As New raltadex.Job.EncodingJobProxy            'save, load
        Private mVideoFile As New raltadex.Application.VideoFile                  'save, load
        Private mPublicationServerSettings As New raltadex.Application.PublicationServerSettings 'save, load
        ''' <summary>
        ''' WithEvents lets mEvents_LoadEvent handle this collection's LoadEvent.
        ''' </summary>
        Private WithEvents mEvents As New raltadex.Events.EventsCollection        'save, load
#End Region

#Region " Properties "
        Property ProjectName() As String
            Get
                Return mProjectName
            End Get
            Set(ByVal Value As String)
                mProjectName = Value
            End Set
        End Property
        Property LocalFolderName() As String
            Get
                Return mLocalFolderName
            End Get
            Set(ByVal Value As String)
                mLocalFolderName = Value
            End Set
        End Property
        Property PresentationUse() As PresentationType
            Get
                Return mPresentationUse
            End Get
            Set(ByVal Value As PresentationType)
                mPresentationUse = Value
            End Set
        End Property
        Property PresentationSize() As PresentationSizeType
            Get
                Return mPresentationSize
            End Get
            Set(ByVal Value As PresentationSizeType)
                mPresentationSize = Value
            End Set
        End Property
        Property Layout() As raltadex.Layout.LayoutCollection.LayoutType
            Get
                Return mLayout
            End Get
            Set(ByVal Value As raltadex.Layout.LayoutCollection.LayoutType)
                mLayout = Value
            End Set
        End Property
        Property PublicationTarget() As PublicationType
            Get
                Return mPublicationTarget
            End Get
            Set(ByVal Value As PublicationType)
                mPublicationTarget = Value
            End Set
        End Property
        ''' <summary>
        ''' Callers change the job through this instance but cannot swap it for another.
        ''' </summary>
        ReadOnly Property EncodingJobProxy() As raltadex.Job.EncodingJobProxy
            Get
                Return mEncodingJobProxy
            End Get
        End Property
        ReadOnly Property VideoFile() As raltadex.Application.VideoFile
            Get
                Return mVideoFile
            End Get
        End Property
        ReadOnly Property PublicationServerSettings() As raltadex.Application.PublicationServerSettings
            Get
                Return mPublicationServerSettings
            End Get
        End Property
        ReadOnly Property Events() As raltadex.Events.EventsCollection
            Get
                Return mEvents
            End Get
        End Property
#End Region

#Region " Code "
        ''' <summary>
        ''' Pixel size of a presentation size type, e.g. _1024x768 gives 1024 x 768.
        ''' </summary>
        Public Shared Function Size(ByVal t As PresentationSizeType) As System.Drawing.Size
            ' Any other value falls to 800 x 600, including an integer outside the enum that was
            ' read from a file; for example, a saved 5 gives 800 x 600.
            Select Case t
                Case PresentationSizeType._1024x768
                    Return New System.Drawing.Size(1024, 768)
                Case PresentationSizeType._1280x1024
                    Return New System.Drawing.Size(1280, 1024)
                Case Else
                    Return New System.Drawing.Size(800, 600)
            End Select
        End Function

        ''' <summary>
        ''' GetLayoutSize and GetLayoutBuilder both follow mPresentationSize each time they are
        ''' called, so changing PresentationSize changes their next result.
        ''' </summary>
        Public Function GetLayoutSize() As System.Drawing.Size
            Return Size(mPresentationSize)
        End Function

        ''' <summary>
        ''' A new builder for the current presentation size; ask again after the size changes.
        ''' </summary>
        Public Function GetLayoutBuilder() As raltadex.Layout.LayoutBuilder
            Return New raltadex.Layout.LayoutBuilder(GetLayoutSize())
        End Function

        ''' <summary>
        ''' Enums are written as numbers. Each part writes inside its own element.
        ''' </summary>
        Public Sub Save(ByVal manager As FileIOWriter) Implements raltadex.WebTvFileIO.ISave.Save
            ' These element names must match the names Load asks for.
            manager.Write("mProjectName", mProjectName)
            manager.Write("mLocalFolderName", mLocalFolderName)
            ' For example, _1280x1024 is written as "2".
            manager.Write("mPresentationUse", CStr(CInt(mPresentationUse)))
            manager.Write("mPresentationSize", CStr(CInt(mPresentationSize)))
            manager.Write("mLayout", CStr(CInt(mLayout)))
            manager.Write("mPublicationTarget", CStr(CInt(mPublicationTarget)))

            ' Each WriteStart is paired with a WriteEnd, so the next part is written as a sibling
            ' and not inside this one.
            manager.WriteStart("mEncodingJobProxy")
            mEncodingJobProxy.Save(manager)
            manager.WriteEnd()

            manager.WriteStart("mVideoFile")
            mVideoFile.Save(manager)
            manager.WriteEnd()

            manager.WriteStart("mPublicationServerSettings")
            mPublicationServerSettings.Save(manager)
            manager.WriteEnd()

            manager.WriteStart("mEvents")
            mEvents.Save(manager)
            manager.WriteEnd()
        End Sub

        ''' <summary>
        ''' Mirrors Save. The events reach the collection only through the LoadEvent handler.
        ''' </summary>
        Public Sub Load(ByVal manager As FileIOReader) Implements raltadex.WebTvFileIO.ILoad.Load
            mProjectName = manager.ReadProperty("mProjectName")
            mLocalFolderName = manager.ReadProperty("mLocalFolderName")
            ' CInt throws on text that is not a number. CType to an enum accepts any integer, so
            ' an out-of-range value is stored as it is.
            mPresentationUse = CType(CInt(manager.ReadProperty("mPresentationUse")), PresentationType)
            mPresentationSize = CType(CInt(manager.ReadProperty("mPresentationSize")), PresentationSizeType)
            mLayout = CType(CInt(manager.ReadProperty("mLayout")), raltadex.Layout.LayoutCollection.LayoutType)
            mPublicationTarget = CType(CInt(manager.ReadProperty("mPublicationTarget")), PublicationType)

            ' SetReadElement steps into the child element and SetReadParentElement steps back out.
            ' The pairs must match Save's WriteStart and WriteEnd so that each part reads its own
            ' element.
            manager.SetReadElement("mEncodingJobProxy")
            mEncodingJobProxy.Load(manager)
            manager.SetReadParentElement()

            manager.SetReadElement("mVideoFile")
            mVideoFile.Load(manager)
            manager.SetReadParentElement()

            manager.SetReadElement("mPublicationServerSettings")
            mPublicationServerSettings.Load(manager)
            manager.SetReadParentElement()

            ' Each event that mEvents reads is passed out through LoadEvent before this call
            ' returns, so a listener sees them while the project is still loading.
            manager.SetReadElement("mEvents")
            mEvents.Load(manager)
            manager.SetReadParentElement()
        End Sub

        Private Sub mEvents_LoadEvent(ByVal e As raltadex.Events.BaseEvent) Handles mEvents.LoadEvent
            ' The event is passed on unchanged, and Project itself keeps no record of it.
            RaiseEvent LoadEvent(e)
        End Sub
#End Region
    End Class
End Namespace
