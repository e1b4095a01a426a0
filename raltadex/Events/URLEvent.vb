' Defines the base for events tied to a local file or URL and a layout layer. Save writes the
' composed-event fields first, then the layer and then the file, each in its own element. Load
' reads them in the same order into the existing layer and file objects, so neither may be Nothing
' when Load is called.
Namespace Events
    <Serializable()> Public Class URLEvent
        Inherits ComposedEvent
        Protected mFile As fileutil.LocalFile
        Protected mLayer As Layout.Layer
        Public Sub New(ByVal e As URLEvent)
            MyBase.New(e)
            ' The copy gets its own file, so an edit cancelled after changing it leaves e as it was.
            mFile = New fileutil.LocalFile
            mFile.Path = e.File.Path
            mFile.URL = e.File.URL
            mLayer = e.Layer
        End Sub
        Public Sub New()
            MyBase.New("", 0, -1, Nothing)
            mFile = New fileutil.LocalFile
            ' An empty layer with a zero rectangle, so Load has an object to fill.
            mLayer = New Layout.Layer("", New Rectangle(0, 0, 0, 0), 0, "")
        End Sub
        Public Sub New(ByVal Name As String, ByVal Begin As Double, ByVal File As fileutil.LocalFile, ByVal Layer As Layout.Layer, Optional ByVal Length As Double = -1)
            MyBase.New(Name, Begin, Length, Nothing)
            mFile = File
            mLayer = Layer
        End Sub
        Public Property File() As fileutil.LocalFile
            Get
                Return mFile
            End Get
            Set(ByVal Value As fileutil.LocalFile)
                mFile = Value
            End Set
        End Property
        Public Property Layer() As Layout.Layer
            Get
                Return mLayer
            End Get
            Set(ByVal Value As Layout.Layer)
                mLayer = Value
            End Set
        End Property
        Public Function CheckIt() As Boolean
            ' A file path or a URL is enough. For example, an empty path with a URL set passes, as
            ' long as the name and the layer name are non-empty.
            Return (mName <> "" And
                    (mFile.Path <> "" Or mFile.URL <> "") And
                    mLayer.Name <> "")
        End Function
        Public Shadows Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter)
            MyBase.Save(manager)
            manager.WriteStart("mLayer")
            mLayer.Save(manager)
            manager.WriteEnd()
            manager.WriteStart("mFile")
            mFile.Save(manager)
            manager.WriteEnd()
        End Sub
        Public Shadows Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader)
            MyBase.Load(manager)
            manager.SetReadElement("mLayer")
            mLayer.Load(manager)
            manager.SetReadParentElement()
            manager.SetReadElement("mFile")
            mFile.Load(manager)
            manager.SetReadParentElement()
        End Sub
    End Class
End Namespace
