' Describes the output destination of a job as up to three named strings, kept in a table keyed by
' StringPropertyType. ToXML emits only the properties that were set, as children of a destination
' element. Save writes the same set under mProperties, and Load reads all three back by the names
' Save uses.
Imports raltadex.WebTvFileIO
Imports raltadex.WebTvProducerFileIOManager
Imports System.Xml

Namespace Job
<Serializable()> Public Class AvFileOutput
    Implements ISave, ILoad
    'String properties
    Public Enum StringPropertyType
        Name
        PluginName
        FileName
    End Enum

    ''' <summary>
    ''' Keys are StringPropertyType values and values are strings; an unset key is simply absent,
    ''' and ToXML and Save rely on that to leave it out.
    ''' </summary>
    Dim mProperties As New Hashtable
    Sub SetProperty(ByVal T As StringPropertyType, ByVal Value As String)
        ' Adds the property or replaces its value, so it can be set again.
        mProperties(T) = Value
    End Sub
    ''' <summary>
    ''' Returns Nothing when the property was never set, since a Hashtable lookup of a missing key
    ''' gives Nothing.
    ''' </summary>
    Overloads Function GetProperty(ByVal T As StringPropertyType) As String
        Return mProperties.Item(T)
    End Function

    Sub ToXML(ByVal w As XmlWriter)
        w.WriteStartElement("destination")
        w.WriteAttributeString("xsi:type", "fileDestination")

        Dim e As DictionaryEntry
        Dim o As Object
        ' Hashtable enumeration follows neither the enum order nor the insertion order, so the
        ' child elements may come out in any order and readers of this XML must not depend on it.
        For Each e In mProperties
            If TypeOf e.Key Is StringPropertyType Then
                o = e.Key
                If o = StringPropertyType.FileName Then
                    w.WriteStartElement("filename")
                    w.WriteAttributeString("type", "string")
                    w.WriteString(e.Value)
                    w.WriteEndElement()
                ElseIf o = StringPropertyType.Name Then
                    w.WriteStartElement("name")
                    w.WriteAttributeString("type", "string")
                    w.WriteString(e.Value)
                    w.WriteEndElement()
                ElseIf o = StringPropertyType.PluginName Then
                    w.WriteStartElement("pluginName")
                    w.WriteAttributeString("type", "string")
                    w.WriteString(e.Value)
                    w.WriteEndElement()

                End If
            End If
        Next

        w.WriteEndElement()
    End Sub
    Overloads Sub Save(ByVal manager As FileIOWriter) Implements ISave.Save
        ' Length records how many properties are set; with only FileName set it is 1, and just the
        ' Filename value follows.
        manager.WriteStart("mProperties", "Length", mProperties.Count)
        Dim e As DictionaryEntry
        Dim o As Object
        For Each e In mProperties
            If TypeOf e.Key Is StringPropertyType Then
                o = e.Key
                If o = StringPropertyType.FileName Then
                    manager.Write("Filename", e.Value)
                ElseIf o = StringPropertyType.Name Then
                    manager.Write("Name", e.Value)
                ElseIf o = StringPropertyType.PluginName Then
                    manager.Write("PluginName", e.Value)
                End If
            End If
        Next
        manager.WriteEnd()
    End Sub

    ''' <summary>
    ''' Reads all three names that Save uses.
    ''' </summary>
    Overloads Sub Load(ByVal manager As FileIOReader) Implements ILoad.Load
        ' Load expects the mProperties element to exist, and Save always writes it, even when the
        ' table is empty.
        manager.SetReadElement("mProperties")
        Dim x As Integer = manager.ReadAttribute("Length")
        SetProperty(StringPropertyType.FileName, manager.ReadProperty("Filename"))
        SetProperty(StringPropertyType.Name, manager.ReadProperty("Name"))
        SetProperty(StringPropertyType.PluginName, manager.ReadProperty("PluginName"))
        manager.SetReadParentElement()
    End Sub
End Class
End Namespace
