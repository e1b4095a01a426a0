' Defines a URL event whose content is an HTMLData object, saved and loaded in an mHTMLData
' element after the URLEvent fields. CheckIt accepts it only once it has a name, HTMLData and a
' layer with a name.
Namespace Events
    <Serializable()> Public Class TextEvent
        Inherits URLEvent
        Private mHTMLData As HTMLData
        ''' <summary>
        ''' mHTMLData stays Nothing here; set HTMLData before Save, which calls into it. Load
        ''' creates it.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal e As TextEvent)
            MyBase.New(e)
            ' Takes the HTMLData object that e's property returns; no new HTMLData is built here.
            mHTMLData = e.HTMLData
        End Sub
        Public Sub New(ByVal Name As String, ByVal Begin As Double, ByVal File As fileutil.LocalFile, ByVal Layer As Layout.Layer, Optional ByVal Length As Double = -1)
            MyBase.New(Name, Begin, File, Layer, Length)
        End Sub
        Public Property HTMLData() As HTMLData
            Get
                Return mHTMLData
            End Get
            Set(ByVal Value As HTMLData)
                mHTMLData = Value
            End Set
        End Property
        Public Overloads Function CheckIt() As Boolean
            Return (mName <> "") And (Not IsNothing(mHTMLData)) And (mLayer.Name <> "")
        End Function
        Public Shadows Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter)
            MyBase.Save(manager)
            manager.WriteStart("mHTMLData")
            mHTMLData.Save(manager)
            manager.WriteEnd()
        End Sub
        Public Shadows Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader)
            MyBase.Load(manager)
            manager.SetReadElement("mHTMLData")
            ' A new HTMLData is created before loading, so Load also works on an instance built by
            ' the default constructor.
            mHTMLData = New HTMLData
            mHTMLData.Load(manager)
            manager.SetReadParentElement()
        End Sub
    End Class
End Namespace
