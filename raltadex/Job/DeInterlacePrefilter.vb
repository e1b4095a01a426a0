' A prefilter that carries four on/off deinterlacing flags in the table inherited from Prefilter,
' keyed by BoolPropertyType. The constructor fixes the plugin name, and ToXML writes that name
' followed by each flag that was set. Save and Load handle the base fields first and then the
' flags. Save also records the full type name, which AvFileInput.Load reads to recreate this class
' through its parameterless constructor before calling Load.
Imports raltadex.WebTvProducerFileIOManager
Imports System.Xml

Namespace Job
<Serializable()> Public Class DeInterlacePrefilter
    Inherits Prefilter
    'Bool properties
    Public Enum BoolPropertyType
        Enabled
        DeInterlace
        Manual
        InverTelecine
    End Enum
    ''' <summary>
    ''' Adds the flag or replaces its value, so a flag can be set again.
    ''' </summary>
    Sub SetProperty(ByVal T As BoolPropertyType, ByVal Value As Boolean)
        mProperties(T) = Value
    End Sub
    ''' <summary>
    ''' A flag that was never set comes back from the Hashtable as Nothing, which converts to False,
    ''' so a missing flag reads as False rather than failing.
    ''' </summary>
    Overloads Function GetProperty(ByVal T As BoolPropertyType) As Boolean
        Return mProperties.Item(T)
    End Function

    'Serialization methods
    Public Sub New()
        ' The plugin name is set here rather than loaded, so every instance starts with it,
        ' including one that AvFileInput.Load recreates through this constructor.
        mName = "rn-prefilter-deinterlace"
    End Sub
    Public Overrides Sub ToXML(ByVal w As XmlWriter)
        w.WriteStartElement("prefilter")
        w.WriteAttributeString("xsi:type", "deinterlacePrefilter")

        w.WriteStartElement("pluginName")
        w.WriteAttributeString("type", "string")
        w.WriteString(mName)
        w.WriteEndElement()

        ' Flags that were never set are left out of the XML; only the pluginName element is always
        ' written.
        If mProperties.Count Then
            Dim e As DictionaryEntry
            Dim o As Object

            For Each e In mProperties
                If TypeOf e.Key Is BoolPropertyType Then
                    o = e.Key
                    If o = BoolPropertyType.DeInterlace Then
                        w.WriteStartElement("deinterlace")
                        w.WriteAttributeString("type", "bool")
                        ' The Boolean becomes its string form through WriteString's String
                        ' parameter, so each flag is written as True or False.
                        w.WriteString(CBool(e.Value))
                        w.WriteEndElement()
                    ElseIf o = BoolPropertyType.Enabled Then
                        w.WriteStartElement("enabled")
                        w.WriteAttributeString("type", "bool")
                        w.WriteString(CBool(e.Value))
                        w.WriteEndElement()
                    ElseIf o = BoolPropertyType.InverTelecine Then
                        w.WriteStartElement("inverseTelecine")
                        w.WriteAttributeString("type", "bool")
                        w.WriteString(CBool(e.Value))
                        w.WriteEndElement()
                    ElseIf o = BoolPropertyType.Manual Then
                        w.WriteStartElement("manual")
                        w.WriteAttributeString("type", "bool")
                        w.WriteString(CBool(e.Value))
                        w.WriteEndElement()
                    End If
                End If
            Next
        End If
        w.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Reads the base fields first, then the flags, mirroring Save.
    ''' </summary>
    Public Overrides Sub Load(ByVal manager As FileIOReader)
        ' Base fields are read before descending into mProperties because Save wrote them first,
        ' at this same level.
        MyBase.Load(manager)
        manager.SetReadElement("mProperties")

        SetProperty(BoolPropertyType.Enabled, manager.ReadProperty("Enabled"))
        SetProperty(BoolPropertyType.DeInterlace, manager.ReadProperty("DeInterlace"))
        SetProperty(BoolPropertyType.Manual, manager.ReadProperty("Manual"))
        SetProperty(BoolPropertyType.InverTelecine, manager.ReadProperty("InverTelecine"))
        manager.SetReadParentElement()
    End Sub
    Public Overrides Sub Save(ByVal manager As FileIOWriter)
        MyBase.Save(manager)
        ' AvFileInput.Load reads this name from the i_n element before any instance exists, and
        ' uses it to choose the class to create.
        manager.Write("GetType.FullName", Me.GetType.FullName)
        ' Length counts only the flags that were set, yet all four are written below; for a
        ' prefilter with only Enabled set, Length is 1 and the other three are saved as False.
        manager.WriteStart("mProperties", "Length", mProperties.Count)
        manager.Write("Enabled", GetProperty(BoolPropertyType.Enabled))
        manager.Write("DeInterlace", GetProperty(BoolPropertyType.DeInterlace))
        manager.Write("Manual", GetProperty(BoolPropertyType.Manual))
        manager.Write("InverTelecine", GetProperty(BoolPropertyType.InverTelecine))
        manager.WriteEnd()
    End Sub

End Class
End Namespace
