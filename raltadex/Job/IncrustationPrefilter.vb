Imports raltadex.WebTvProducerFileIOManager

Namespace Job
    ''' <summary>
    ''' IncrustationPrefilter burns an image (or the bitmap of a text) into the video at a position,
    ''' between a start and an end time. EncodingJobProxy.AddIncrustationPrefilter fills it from an
    ''' incrustation event.
    ''' </summary>
    <Serializable()> Public Class IncrustationPrefilter : Inherits Prefilter
#Region " Code "
        Enum BoolPropertyType
            Enabled
            incrustationStretchImage
            incrustationTextEnabled
            incrustationTransparencyEnabled
        End Enum

        Enum UintPropertyType
            incrustationTextColorRedValue
            incrustationTextColorGreenValue
            incrustationTextColorBlueValue
            incrustationTransparencyTolerance
            incrustationTransparencyColorRedValue
            incrustationTransparencyColorGreenValue
            incrustationTransparencyColorBlueValue
            incrustationImagePositionX
            incrustationImagePositionY
        End Enum

        Enum DoublePropertyType
            '<incrustationStartTime type="double">2.5</incrustationStartTime> (seconds)
            incrustationStartTime
            incrustationEndTime
            incrustationAlphaBlendingValue
        End Enum

        Enum StringPropertyType
            incrustationFilename
        End Enum

#Region "Initialization"
        Public Sub New()
            ' ClearAllIncrustationPrefilters finds the overlays by this name.
            mName = "sl-prefilter-incrustation"
        End Sub
#End Region

#Region "Set Properties"
        Sub SetBoolProperty(ByVal T As IncrustationPrefilter.BoolPropertyType, ByVal Value As Boolean)
            mProperties(T) = Value
        End Sub

        Sub SetUintProperty(ByVal T As IncrustationPrefilter.UintPropertyType, ByVal Value As Integer)
            mProperties(T) = Value
        End Sub

        Sub SetDoubleProperty(ByVal T As IncrustationPrefilter.DoublePropertyType, ByVal Value As Double)
            mProperties(T) = Value
        End Sub

        Sub SetStringProperty(ByVal T As IncrustationPrefilter.StringPropertyType, ByVal Value As String)
            mProperties(T) = Value
        End Sub
#End Region

#Region "Overriden Functions"

#Region "ToXML"
        Public Overrides Sub ToXML(ByVal w As System.Xml.XmlWriter)
            Dim d As DictionaryEntry
            Dim t As String

            w.WriteStartElement("prefilter")

            w.WriteAttributeString("xsi:type", "incrustationPrefilter")

            'Write Name of Prefilter
            w.WriteStartElement("pluginName")
            w.WriteAttributeString("type", "string")
            w.WriteString(mName)
            w.WriteEndElement()

            'Write the properties, each element named after its enum member
            For Each d In mProperties
                If TypeOf d.Key Is IncrustationPrefilter.BoolPropertyType Then
                    t = "bool"
                ElseIf TypeOf d.Key Is IncrustationPrefilter.UintPropertyType Then
                    t = "uint"
                ElseIf TypeOf d.Key Is IncrustationPrefilter.DoublePropertyType Then
                    t = "double"
                Else
                    t = "string"
                End If

                If d.Key.Equals(IncrustationPrefilter.BoolPropertyType.Enabled) Then
                    w.WriteStartElement("enabled")
                Else
                    w.WriteStartElement(d.Key.ToString())
                End If
                w.WriteAttributeString("type", t)
                If t = "double" Then
                    ' Times are written with a point whatever the culture: 2.5, not 2,5.
                    w.WriteString(System.Xml.XmlConvert.ToString(CDbl(d.Value)))
                Else
                    w.WriteString(CStr(d.Value))
                End If
                w.WriteEndElement()
            Next

            w.WriteEndElement()
        End Sub
#End Region

#Region "Save/Load"
        ' The overlays are rebuilt from the incrustation events at every publish, so only the type
        ' is kept, for the loader to recreate it.
        Public Overrides Sub Save(ByVal manager As FileIOWriter)
            MyBase.Save(manager)
            manager.Write("GetType.FullName", Me.GetType.FullName)
        End Sub
#End Region

#End Region '"Overriden Functions"
#End Region '"Code"

    End Class

End Namespace
