Imports raltadex.WebTvProducerFileIOManager

Namespace fileutil
''' <summary>
''' The content file of an event: a local path, an online URL, or both once publishing has
''' pointed the URL at the published copy ("contents/name").
''' </summary>
<Serializable()> Public Class LocalFile : Implements raltadex.WebTvFileIO.ISave, raltadex.WebTvFileIO.ILoad
    Private mPath As String = ""    'save, load
    Private mURL As String = ""     'save, load

    Property Path() As String
        Get
            Return mPath
        End Get
        Set(ByVal Value As String)
            mPath = Value
        End Set
    End Property
    Property URL() As String
        Get
            Return mURL
        End Get
        Set(ByVal Value As String)
            mURL = Value
        End Set
    End Property

    ''' <summary>
    ''' An online file (a URL and no local path) always exists; a local one must be on disk.
    ''' </summary>
    Public Function exists() As Boolean
        If mPath = "" And mURL <> "" Then
            Return True
        End If
        Return IO.File.Exists(mPath)
    End Function

    Public Sub Save(ByVal manager As FileIOWriter) Implements raltadex.WebTvFileIO.ISave.Save
        manager.Write("mPath", mPath)
        manager.Write("mURL", mURL)
    End Sub

    Public Sub Load(ByVal manager As FileIOReader) Implements raltadex.WebTvFileIO.ILoad.Load
        mPath = manager.ReadProperty("mPath")
        mURL = manager.ReadProperty("mURL")
    End Sub
End Class
End Namespace
