Namespace Application
    ''' <summary>
    ''' Holds the connection settings for one server: host, port, login, password, remote directory
    ''' and remote URL. Save writes each field as a named value through a FileIOWriter, and Load
    ''' reads them back by the same names, so the key strings in the two methods must stay
    ''' identical.
    ''' </summary>
    <Serializable()> Public Class ServerSettings : Implements raltadex.WebTvFileIO.ILoad, raltadex.WebTvFileIO.ISave
#Region " Private Members "
        Private mHost As String            'save , load ftp host
        ''' <summary>
        ''' A settings object built with the parameterless constructor starts at port 21; Load
        ''' always overwrites this with the stored value.
        ''' </summary>
        Private mPort As Integer = 21      'save , load  
        Private mLogin As String           'save, load 
        Private mPassword As String        'save , load 
        Private mRemoteDirectory As String 'save ,load 
        Private mRemoteURL As String       'save, load 
#End Region

#Region " Properties "
        Property Host() As String
            Get
                Return mHost
            End Get
            Set(ByVal Value As String)
                mHost = Value
            End Set
        End Property


        Property Port() As Integer
            Get
                Return mPort
            End Get
            Set(ByVal Value As Integer)
                mPort = Value
            End Set
        End Property


        Property Login() As String
            Get
                Return mLogin
            End Get
            Set(ByVal Value As String)
                mLogin = Value
            End Set
        End Property


        Property Password() As String
            Get
                Return mPassword
            End Get
            Set(ByVal Value As String)
                mPassword = Value
            End Set
        End Property


        Property RemoteDirectory() As String
            Get
                Return mRemoteDirectory
            End Get
            Set(ByVal Value As String)
                mRemoteDirectory = Value
            End Set
        End Property


        Property RemoteURL() As String
            Get
                Return mRemoteURL
            End Get
            Set(ByVal Value As String)
                mRemoteURL = Value
            End Set
        End Property
#End Region

#Region " Constructors "
        Public Sub New()
        End Sub
        ''' <summary>
        ''' This constructor sets every field except mRemoteURL, which stays Nothing until RemoteURL
        ''' is assigned or Load runs.
        ''' </summary>
        Public Sub New(ByVal Host As String, _
                       ByVal port As Integer, _
                       ByVal Login As String, _
                       ByVal Password As String, _
                       ByVal RemoteDirectory As String)
            mHost = Host
            mPort = port
            mLogin = Login
            mPassword = Password
            mRemoteDirectory = RemoteDirectory
        End Sub
#End Region

#Region "Code"
        ''' <summary>
        ''' Reads from the reader's current element, so the caller must already have moved the
        ''' cursor to this object's element (PublicationServerSettings does this). With the XML
        ''' reader, a missing child comes back as "", so the string fields become empty rather than
        ''' Nothing.
        ''' </summary>
        Public Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader) Implements raltadex.WebTvFileIO.ILoad.Load
            mHost = manager.ReadProperty("mHost")
            ' The port is stored as text and converted back with CInt: "21" gives 21. An absent or
            ' non-numeric value makes CInt throw instead of keeping the default of 21.
            mPort = CInt(manager.ReadProperty("mPort"))
            mLogin = manager.ReadProperty("mLogin")
            mPassword = manager.ReadProperty("mPassword")
            mRemoteDirectory = manager.ReadProperty("mRemoteDirectory")
            mRemoteURL = manager.ReadProperty("mRemoteURL")
        End Sub
        ''' <summary>
        ''' Writes six flat elements inside whatever element the caller has open. The element names
        ''' are the private field names, and Load looks them up by the same text.
        ''' </summary>
        Public Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter) Implements raltadex.WebTvFileIO.ISave.Save
            manager.Write("mHost", mHost)
            manager.Write("mPort", CStr(mPort))
            manager.Write("mLogin", mLogin)
            manager.Write("mPassword", mPassword)
            manager.Write("mRemoteDirectory", mRemoteDirectory)
            manager.Write("mRemoteURL", mRemoteURL)
        End Sub
#End Region '"Code"
    End Class

    ''' <summary>
    ''' Pairs a web server and a broadcast server with a flag. Each server is saved inside its own
    ''' wrapper element, and Load must enter and leave those wrappers in the same way.
    ''' </summary>
    <Serializable()> Public Class PublicationServerSettings : Implements raltadex.WebTvFileIO.ISave, raltadex.WebTvFileIO.ILoad

#Region " Private Members "
        ''' <summary>
        ''' Both servers are created up front because Load fills the existing instances instead of
        ''' making new ones. If either property is set to Nothing, Save and Load fail on the null
        ''' reference.
        ''' </summary>
        Private mWebServer As New ServerSettings               'save, load
        Private mBroadcastServer As New ServerSettings         'save, load 
        Private mBroadcastEnabled As Boolean = False  'save, load
#End Region

#Region " Properties "
        Property WebServer() As ServerSettings
            Get
                Return mWebServer
            End Get
            Set(ByVal Value As ServerSettings)
                mWebServer = Value
            End Set
        End Property
        Property BroadcastServer() As ServerSettings
            Get
                Return mBroadcastServer
            End Get
            Set(ByVal Value As ServerSettings)
                mBroadcastServer = Value
            End Set
        End Property
        Property BroadcastEnabled() As Boolean
            Get
                Return mBroadcastEnabled
            End Get
            Set(ByVal Value As Boolean)
                mBroadcastEnabled = Value
            End Set
        End Property
#End Region


#Region "Code"
        Public Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter) Implements raltadex.WebTvFileIO.ISave.Save
            ' The wrapper element keeps the two servers' identically named fields apart. Without
            ' it, the second set of mHost, mPort and so on would sit beside the first, and a
            ' by-name read would find only the first.
            manager.WriteStart("mWebServer")
            mWebServer.save(manager)
            manager.WriteEnd()

            manager.WriteStart("mBroadcastServer")
            mBroadcastServer.save(manager)
            manager.WriteEnd()

            ' CStr on a Boolean gives "True" or "False", which CBool in Load turns back into the
            ' same value.
            manager.Write("mBroadcastEnabled", CStr(mBroadcastEnabled))

        End Sub


        Public Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader) Implements raltadex.WebTvFileIO.ILoad.Load
            ' Moves the reader's cursor into the wrapper so the server's ReadProperty calls find
            ' its fields. SetReadParentElement must follow; otherwise later reads, including
            ' mBroadcastEnabled, would search inside the wrong element.
            manager.SetReadElement("mWebServer")
            mWebServer.load(manager)
            manager.SetReadParentElement()

            manager.SetReadElement("mBroadcastServer")
            mBroadcastServer.load(manager)
            manager.SetReadParentElement()

            ' A missing element reads as "", and CBool("") throws rather than giving False.
            mBroadcastEnabled = CBool(manager.ReadProperty("mBroadcastEnabled"))

        End Sub
#End Region '"Code"
    End Class
End Namespace
