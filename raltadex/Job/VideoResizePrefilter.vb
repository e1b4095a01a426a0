Namespace Job
    ''' <summary>
    ''' VideoResizePrefilter manage the resizing of the video
    ''' this class save/load and writeXML for resizing.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class VideoResizePrefilter : Inherits Prefilter
#Region " Code "
        ''' <summary>
        ''' Values from these three enums are used directly as keys in mProperties. Keys with the
        ''' same number but different enum types stay separate: videoResizeQuality, videoResizeWidth
        ''' and Enabled are all 0, but boxed enums of different types are not Equal, so each keeps
        ''' its own slot.
        ''' </summary>
        Enum StringPropertyType
            '<property name="videoResizeQuality" type="string">104</property>
            videoResizeQuality
        End Enum

        Enum IntPropertyType
            '<property name="videoResizeWidth" type="uint">320</property> 
            '<property name="videoResizeHeight" type="uint">240</property>
            videoResizeWidth
            videoResizeHeight
        End Enum

        Enum BoolPropertyType
            '<property name="Enabled" type="bool">True</property>
            Enabled
        End Enum

        ''' <summary>
        ''' This holds the same text that the constructor assigns to mName.
        ''' </summary>
        Public Shared defaultName As String = "rn-prefilter-videoresize"

#Region "Initialization"
        Public Sub New()
            mName = "rn-prefilter-videoresize"
        End Sub
#End Region


#Region "Public Access Functions"

        ''' <summary>
        ''' Does the same as SetBoolProperty. Save reads the Enabled flag through the matching
        ''' GetProperty.
        ''' </summary>
        Public Sub SetProperty(ByVal T As VideoResizePrefilter.BoolPropertyType, ByVal Value As Boolean)
            mProperties(T) = Value
        End Sub

        Public Function GetProperty(ByVal T As VideoResizePrefilter.BoolPropertyType) As Boolean
            Return mProperties(T)
        End Function


#End Region


#Region "Get Properties"
        ''' <summary>
        ''' A key that was never set returns Nothing from the Hashtable. Converted to the return
        ''' type, that gives False here, 0 from GetIntProperty and Nothing from GetStringProperty.
        ''' </summary>
        Function GetBoolProperty(ByVal T As VideoResizePrefilter.BoolPropertyType) As Boolean
            Return mProperties(T)
        End Function

        Function GetStringProperty(ByVal T As VideoResizePrefilter.StringPropertyType) As String
            Return mProperties(T)
        End Function

        Function GetIntProperty(ByVal T As VideoResizePrefilter.IntPropertyType) As Integer
            Return mProperties(T)
        End Function
#End Region

#Region "Set Properties"
        Sub SetBoolProperty(ByVal T As VideoResizePrefilter.BoolPropertyType, ByVal Value As Boolean)
            mProperties(T) = Value
        End Sub

        Sub SetStringProperty(ByVal T As VideoResizePrefilter.StringPropertyType, ByVal Value As String)
            mProperties(T) = Value
        End Sub

        Sub SetIntProperty(ByVal T As VideoResizePrefilter.IntPropertyType, ByVal Value As Integer)
            mProperties(T) = Value
        End Sub

#End Region

#Region "Overriden Functions"

#Region "ToXML"
        ''' <summary>
        ''' Writes a prefilter element with its type attribute and pluginName. It then writes one
        ''' child per stored property, in the Hashtable's enumeration order, which is not tied to
        ''' the order the properties were set.
        ''' </summary>
        Public Overrides Sub ToXML(ByVal w As System.Xml.XmlWriter)
            'Write xml code for the pre-filter 
            'Each Prefilter is serialized at discreet levels
            'Encoding plug-ins choose their prefilters
            Dim d As DictionaryEntry
            Dim o As Object

            w.WriteStartElement("prefilter")

            w.WriteAttributeString("xsi:type", "videoResizePrefilter")

            'Write Name of Prefilter
            w.WriteStartElement("pluginName")
            w.WriteAttributeString("type", "string")
            w.WriteString(mName)
            w.WriteEndElement()


            ' With an empty bag, only pluginName is written inside the prefilter element.
            If Not mProperties.Count = 0 Then


                'Write the properties

                For Each d In mProperties


                    ' The key's enum type is checked before its value, because keys from different
                    ' enums share numbers. Comparing the value alone would treat videoResizeWidth
                    ' (0) the same as Enabled (0).
                    If TypeOf d.Key Is VideoResizePrefilter.BoolPropertyType Then
                        o = d.Key
                        If o = VideoResizePrefilter.BoolPropertyType.Enabled Then
                            w.WriteStartElement("enabled")
                            w.WriteAttributeString("type", "bool")
                            ' The Boolean is converted to text for WriteString, so it is written
                            ' as "True" or "False".
                            w.WriteString(CType(d.Value, Boolean))
                            w.WriteEndElement()
                        End If

                    ElseIf TypeOf d.Key Is VideoResizePrefilter.IntPropertyType Then
                        o = d.Key
                        If o = VideoResizePrefilter.IntPropertyType.videoResizeWidth Then
                            w.WriteStartElement("videoResizeWidth")
                            w.WriteAttributeString("type", "uint")
                            ' The Integer is converted to its decimal text: a width of 320 is
                            ' written as 320.
                            w.WriteString(CType(d.Value, Integer))
                            w.WriteEndElement()
                        ElseIf o = VideoResizePrefilter.IntPropertyType.videoResizeHeight Then
                            w.WriteStartElement("videoResizeHeight")
                            w.WriteAttributeString("type", "uint")
                            w.WriteString(CType(d.Value, Integer))
                            w.WriteEndElement()
                        End If

                    ElseIf TypeOf d.Key Is VideoResizePrefilter.StringPropertyType Then
                        o = d.Key
                        If o = VideoResizePrefilter.StringPropertyType.videoResizeQuality Then
                            w.WriteStartElement("videoResizeQuality")
                            w.WriteAttributeString("type", "string")
                            w.WriteString(CType(d.Value, String))
                            w.WriteEndElement()
                        End If
                    End If
                Next

            End If

            w.WriteEndElement()
        End Sub
#End Region

#Region "Save/Load"
        ''' <summary>
        ''' The base data is loaded first, then the cursor enters mProperties, reads four values by
        ''' name and returns to the parent. The base data and the property block must therefore sit
        ''' in that arrangement in the file.
        ''' </summary>
        Public Overrides Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader)
            MyBase.Load(manager)
            manager.SetReadElement("mProperties")
            ' Each value is set explicitly, so after a successful Load all four keys exist and
            ' Count is 4. A missing Enabled, width or height element reads as "", and CBool or
            ' CInt then throws.
            SetBoolProperty(BoolPropertyType.Enabled, CBool(manager.ReadProperty("Enabled")))
            SetIntProperty(IntPropertyType.videoResizeHeight, CInt(manager.ReadProperty("videoResizeHeight")))
            SetIntProperty(IntPropertyType.videoResizeWidth, CInt(manager.ReadProperty("videoResizeWidth")))
            SetStringProperty(StringPropertyType.videoResizeQuality, CStr(manager.ReadProperty("videoResizeQuality")))
            manager.SetReadParentElement()
        End Sub

        Public Overrides Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter)
            MyBase.Save(manager)
            ' Stores the runtime type's full name next to the base data. Load here does not read
            ' it back.
            manager.Write("GetType.FullName", Me.GetType.FullName)
            ' The Length attribute records the current number of properties, for example 4 after
            ' Load. Load ignores it and reads each value by name.
            manager.WriteStart("mProperties", "Length", CStr(mProperties.Count))
            ' Properties that were never set are saved as their defaults: False, "0" for the
            ' integers, and Nothing for the quality string.
            manager.Write("Enabled", CStr(Me.GetProperty(VideoResizePrefilter.BoolPropertyType.Enabled)))
            manager.Write("videoResizeHeight", CStr(GetIntProperty(VideoResizePrefilter.IntPropertyType.videoResizeHeight)))
            manager.Write("videoResizeWidth", CStr(GetIntProperty(VideoResizePrefilter.IntPropertyType.videoResizeWidth)))
            manager.Write("videoResizeQuality", GetStringProperty(VideoResizePrefilter.StringPropertyType.videoResizeQuality))
            manager.WriteEnd()
        End Sub

#End Region

#End Region '"Overriden Functions"
#End Region '"Code"

    End Class

End Namespace
