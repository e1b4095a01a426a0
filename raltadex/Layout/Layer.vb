Imports raltadex.WebTvProducerFileIOManager

Namespace Layout
''' <summary>
''' One named region of a layout. The region is in percent of the presentation size, e.g.
''' (50, 1, 45, 45) at 800x600 is 360x270 pixels at 400,6.
''' </summary>
<Serializable()> Public Class Layer : Implements raltadex.WebTvFileIO.ISave, raltadex.WebTvFileIO.ILoad
    Private mName As String         'save, load
    Private mRegion As Rectangle    'save, load
    Private mZIndex As Integer      'save, load
    Private mText As String         'save, load

    Public Sub New(ByVal name As String, ByVal region As Rectangle, ByVal zIndex As Integer, ByVal text As String)
        mName = name
        mRegion = region
        mZIndex = zIndex
        mText = text
    End Sub

    ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property
    Property Region() As Rectangle
        Get
            Return mRegion
        End Get
        Set(ByVal Value As Rectangle)
            mRegion = Value
        End Set
    End Property
    Property ZIndex() As Integer
        Get
            Return mZIndex
        End Get
        Set(ByVal Value As Integer)
            mZIndex = Value
        End Set
    End Property
    Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    ''' <summary>
    ''' Two layers are the same layer when their names are, so an event's layer read back from a
    ''' project file still matches the layer of another event.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return TypeOf obj Is Layer AndAlso CType(obj, Layer).Name = mName
    End Function
    Public Overrides Function GetHashCode() As Integer
        Return mName.GetHashCode
    End Function

    Public Sub Save(ByVal manager As FileIOWriter) Implements raltadex.WebTvFileIO.ISave.Save
        manager.Write("mName", mName)
        manager.WriteStart("mRegion")
        manager.Write("X", CStr(mRegion.X))
        manager.Write("Y", CStr(mRegion.Y))
        manager.Write("Width", CStr(mRegion.Width))
        manager.Write("Height", CStr(mRegion.Height))
        manager.WriteEnd()
        manager.Write("mZIndex", CStr(mZIndex))
        manager.Write("mText", mText)
    End Sub

    Public Sub Load(ByVal manager As FileIOReader) Implements raltadex.WebTvFileIO.ILoad.Load
        mName = manager.ReadProperty("mName")
        manager.SetReadElement("mRegion")
        mRegion = New Rectangle(CInt(manager.ReadProperty("X")), CInt(manager.ReadProperty("Y")), _
            CInt(manager.ReadProperty("Width")), CInt(manager.ReadProperty("Height")))
        manager.SetReadParentElement()
        mZIndex = CInt(manager.ReadProperty("mZIndex"))
        mText = manager.ReadProperty("mText")
    End Sub
End Class
End Namespace
