Imports raltadex.WebTvProducerFileIOManager

Namespace Job
    ''' <summary>
    ''' Base of the input prefilters. A prefilter is known by its plugin name (mName, set in the
    ''' subclass constructor) and keeps its settings in mProperties, keyed by the subclass enums.
    ''' </summary>
    <Serializable()> Public MustInherit Class Prefilter
#Region " Private Members "
        Protected mName As String 'save and load
        Protected mProperties As New Hashtable
#End Region
#Region " Properties "
        ReadOnly Property Name() As String
            Get
                Return mName
            End Get
        End Property
#End Region

#Region "Public functions"
        Public MustOverride Sub ToXML(ByVal w As System.Xml.XmlWriter)

        ' The subclasses write their type name and properties after this.
        Public Overridable Sub Save(ByVal manager As FileIOWriter)
            manager.Write("mName", mName)
        End Sub

        Public Overridable Sub Load(ByVal manager As FileIOReader)
            mName = manager.ReadProperty("mName")
        End Sub
#End Region

    End Class
End Namespace
