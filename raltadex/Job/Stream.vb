Namespace Job
    ''' <summary>
    ''' Base for an encoder stream description that carries a plugin name and a codec name. Each
    ''' subclass writes its own XML form.
    ''' </summary>
    <Serializable()> Public MustInherit Class Stream
#Region " Private Members "
        Protected mPluginName As String 'save and load 
        Protected mCodecName As String  'save and load
#End Region
#Region " Properties "
        Property PluginName() As String
            Get
                Return mPluginName
            End Get
            Set(ByVal Value As String)
                mPluginName = Value
            End Set
        End Property
        Property CodecName() As String
            Get
                Return mCodecName
            End Get
            Set(ByVal Value As String)
                mCodecName = Value
            End Set
        End Property
#End Region

#Region "Public functions"
        ''' <summary>
        ''' VideoStream's version starts by writing an attribute, so callers must open the enclosing
        ''' element before calling it.
        ''' </summary>
        Public MustOverride Sub ToXML(ByVal w As System.Xml.XmlWriter)
#End Region

    End Class
End Namespace
