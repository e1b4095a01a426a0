' Keeps one boolean setting, Enabled, for a prefilter in the inherited mProperties dictionary,
' keyed by the enum, and carries it out to XML and through the FileIOWriter and FileIOReader pair.
' Save writes the full type name and a mProperties block holding Enabled. Load restores the base
' state, enters that same block, reads Enabled back and returns to the parent element, so both
' methods must use the same element and property names.
Imports raltadex.WebTvProducerFileIOManager

Namespace Job
    <Serializable()> Public Class ExamplePrefilter
        Inherits Prefilter

        Public Enum BoolPropertyType
            Enabled
        End Enum

        Public Sub New()
            ' ToXML writes this name as the pluginName element.
            Me.mName = "rn-prefilter-example"
        End Sub

        Public Sub SetProperty(ByVal T As BoolPropertyType, ByVal Value As Boolean)

            ' Assignment adds the key or replaces its value, so Enabled can be set again, and Load
            ' can run on a prefilter that already holds it.
            Me.mProperties(T) = Value

        End Sub

        Public Function GetProperty(ByVal T As BoolPropertyType) As Boolean

            Return CBool(Me.mProperties.Item(T))

        End Function

        Public Overrides Sub ToXML(ByVal w As System.Xml.XmlWriter)

            w.WriteStartElement("prefilter")

            w.WriteAttributeString("xsi:type", "examplePrefilter")

            w.WriteStartElement("pluginName")
            w.WriteAttributeString("type", "string")
            w.WriteString(Me.mName)
            w.WriteEndElement()

            If Me.mProperties.Count <> 0 Then

                Dim de As DictionaryEntry
                Dim iter As IDictionaryEnumerator

                iter = Me.mProperties.GetEnumerator
                While iter.MoveNext

                    de = CType(iter.Current, DictionaryEntry)

                    ' The dictionary is shared with the base class, so only keys of this enum type
                    ' produce elements here.
                    If TypeOf de.Key Is BoolPropertyType Then

                        Select Case de.Key

                            Case BoolPropertyType.Enabled

                                w.WriteStartElement("enabled")
                                w.WriteAttributeString("type", "bool")
                                ' CStr of a Boolean gives "True" or "False".
                                w.WriteString(CStr(CBool(de.Value)))
                                w.WriteEndElement()
                        End Select
                    End If
                End While

            End If

            w.WriteEndElement()


        End Sub

        Public Overrides Sub Load(ByVal manager As FileIOReader)
            MyBase.Load(manager)

            manager.SetReadElement("mProperties")

            Me.SetProperty(BoolPropertyType.Enabled, CBool(manager.ReadProperty("Enabled")))

            manager.SetReadParentElement()

        End Sub

        Public Overrides Sub Save(ByVal manager As FileIOWriter)
            MyBase.Save(manager)

            manager.Write("GetType.FullName", Me.GetType.FullName)

            ' The Length attribute records the dictionary's entry count, while only Enabled is
            ' written inside the block.
            manager.WriteStart("mProperties", "Length", CStr(Me.mProperties.Count))

            manager.Write("Enabled", CStr(Me.GetProperty(BoolPropertyType.Enabled)))

            manager.WriteEnd()

        End Sub

    End Class
End Namespace
