Namespace Job
    ''' <summary>
    ''' Video stream settings kept in a property bag keyed by four enum types. This class adds ToXML
    ''' but no Save or Load, so these properties are only written out as XML.
    ''' </summary>
    <Serializable()> Public Class VideoStream : Inherits Stream


#Region "Member Variables"
        'Members that Save and Load dont bother saving or loading
        'Content Publishing Only Needs a sub set of properties for seting
        'Their intended role is as general purpose property bag. 

#End Region

#Region "Enum Property Types"
        ''' <summary>
        ''' As in VideoResizePrefilter, Quality, EnableLossProtection, EncodingType and
        ''' MaxStartUpLatency are all 0 but remain distinct keys, because their enum types differ.
        ''' </summary>
        Enum IntPropertyType
            Quality
        End Enum
        Enum BoolPropertyType
            EnableLossProtection
        End Enum
        Enum StringPropertyType
            EncodingType
        End Enum
        Enum DoublePropertyType
            MaxStartUpLatency
            MaxFrameRate
            MaxKeyFrameInterval
        End Enum
#End Region

#Region "Property Bag"
        ''' <summary>
        ''' This is a separate bag created in the constructor, so every getter and setter works only
        ''' on this instance's values.
        ''' </summary>
        Private mProperties As Hashtable
#End Region

#Region "intialization"
        Public Sub New()
            mProperties = New Hashtable
        End Sub
#End Region


#Region "Methods"

#Region "Get Properties"
        ''' <summary>
        ''' An unset key returns Nothing, which converts to False, Nothing, 0 or 0.0 for the four
        ''' getters.
        ''' </summary>
        Function GetBoolProperty(ByVal T As BoolPropertyType) As Boolean
            Return mProperties(T)
        End Function

        Function GetStringProperty(ByVal T As StringPropertyType) As String
            Return mProperties(T)
        End Function

        Function GetIntProperty(ByVal T As IntPropertyType) As Integer
            Return mProperties(T)
        End Function
        Function GetDoubleProperty(ByVal T As DoublePropertyType) As Double
            Return mProperties(T)
        End Function
#End Region

#Region "Set Properties"
        Sub SetBoolProperty(ByVal T As BoolPropertyType, ByVal Value As Boolean)
            mProperties(T) = Value
        End Sub

        Sub SetStringProperty(ByVal T As StringPropertyType, ByVal Value As String)
            mProperties(T) = Value
        End Sub

        Sub SetIntProperty(ByVal T As IntPropertyType, ByVal Value As Integer)
            mProperties(T) = Value
        End Sub
        Sub SetDoubleProperty(ByVal T As DoublePropertyType, ByVal Value As Double)
            mProperties(T) = Value
        End Sub

#End Region

        ''' <summary>
        ''' Starts by writing an attribute, so it must be called while the caller's element is still
        ''' open and before any child is written. Then it writes codecName, pluginName and one
        ''' element per stored property, in Hashtable order.
        ''' </summary>
        Public Overrides Sub ToXML(ByVal w As System.Xml.XmlWriter)

            Dim d As DictionaryEntry
            Dim o As Object


            'Codec
            w.WriteAttributeString("xsi:type", "videoStream")

            'Write encoder
            w.WriteStartElement("codecName")
            w.WriteAttributeString("type", "string")
            ' If no codec name was set, WriteString writes no text and the codecName element is
            ' empty.
            w.WriteString(mCodecName)
            w.WriteEndElement()

            w.WriteStartElement("pluginName")
            w.WriteAttributeString("type", "string")
            w.WriteString(mPluginName)
            w.WriteEndElement()

            For Each d In mProperties
                'Get the Properties - Serialize them
                'Simply write only those that are recognized 
                'in a seriaiized state 
                If TypeOf d.Key Is BoolPropertyType Then
                    ' Is EnableLossProtection Bool Property
                    w.WriteStartElement("enableLossProtection")
                    w.WriteAttributeString("type", "bool")
                    ' The Boolean is converted to text, so it appears as "True" or "False".
                    w.WriteString(CType(d.Value, Boolean))
                    w.WriteEndElement()
                End If

                If TypeOf d.Key Is IntPropertyType Then
                    ' Is Quality Property
                    w.WriteStartElement("quality")
                    w.WriteAttributeString("type", "uint")
                    w.WriteString(CType(d.Value, Integer))
                    w.WriteEndElement()
                End If

                If TypeOf d.Key Is StringPropertyType Then
                    ' Is Encoding Property
                    w.WriteStartElement("encodingType")
                    w.WriteAttributeString("type", "string")
                    w.WriteString(CType(d.Value, String))
                    w.WriteEndElement()
                End If

                If TypeOf d.Key Is DoublePropertyType Then
                    ' Possible one of 3 Unique double types - serialized
                    o = d.Key

                    ' o holds the boxed key, and the comparison converts it to its enum value, so
                    ' each of the three double members gets its own element name.
                    If o = DoublePropertyType.MaxFrameRate Then
                        w.WriteStartElement("maxFrameRate")
                        w.WriteAttributeString("type", "double")
                        ' The Double goes through VB's implicit string conversion, so 16.0 is
                        ' written as "16", not with fixed decimals.
                        w.WriteString(CType(d.Value, Double))
                        w.WriteEndElement()
                    ElseIf o = DoublePropertyType.MaxKeyFrameInterval Then
                        'XML in file, double 
                        '<property name="maxKeyFrameInterval" type="double">16.000000000</property>

                        w.WriteStartElement("maxKeyFrameInterval")
                        w.WriteAttributeString("type", "double")
                        w.WriteString(CType(d.Value, Double))
                        w.WriteEndElement()
                    ElseIf o = DoublePropertyType.MaxStartUpLatency Then
                        ' The element is spelled maxStartupLatency, with a lower-case u, unlike
                        ' the enum member.
                        w.WriteStartElement("maxStartupLatency")
                        w.WriteAttributeString("type", "double")
                        w.WriteString(CType(d.Value, Double))
                        w.WriteEndElement()
                    End If

                    ' Does not deserialize
                End If

            Next



        End Sub


#End Region

    End Class
End Namespace
