Imports System.Xml

Namespace Job
''' <summary>
''' The media profile of the output: audio/video switches and modes, and the names of the audiences
''' the output is encoded for. Each reference must equal the Name of an audience of the job.
''' </summary>
<Serializable()> Public Class MediaProfile
    Public Enum BoolPropertyType
        DisableAudio
        DisableVideo
    End Enum
    Public Enum StringPropertyType
        AudioMode
        AudioResamplingQuality
        VideoMode
        ResizeQuality
    End Enum
    Public Enum IntPropertyType
        OutputHeight
        OutputWidth
    End Enum

    Dim mProperties As New Hashtable
    Dim mAudienceRefs As New ArrayList

    Sub SetBoolProperty(ByVal T As BoolPropertyType, ByVal Value As Boolean)
        mProperties(T) = Value
    End Sub
    Sub SetStringProperty(ByVal T As StringPropertyType, ByVal Value As String)
        mProperties(T) = Value
    End Sub
    Sub SetIntProperty(ByVal T As IntPropertyType, ByVal Value As Integer)
        mProperties(T) = Value
    End Sub
    Sub AddAudienceRef(ByVal Name As String)
        mAudienceRefs.Add(Name)
    End Sub

    ''' <summary>
    ''' Written inside the output element, after destinations. Each property element is named after
    ''' its enum member with a lower-case first letter, for example disableAudio.
    ''' </summary>
    Sub ToXML(ByVal w As XmlWriter)
        w.WriteStartElement("mediaProfile")

        Dim e As DictionaryEntry
        Dim s As String
        For Each e In mProperties
            s = e.Key.ToString()
            w.WriteStartElement(LCase(Left(s, 1)) & Mid(s, 2))
            If TypeOf e.Key Is BoolPropertyType Then
                w.WriteAttributeString("type", "bool")
            ElseIf TypeOf e.Key Is IntPropertyType Then
                w.WriteAttributeString("type", "uint")
            Else
                w.WriteAttributeString("type", "string")
            End If
            w.WriteString(CStr(e.Value))
            w.WriteEndElement()
        Next

        w.WriteStartElement("audienceRefs")
        For Each s In mAudienceRefs
            w.WriteStartElement("audienceRef")
            w.WriteString(s)
            w.WriteEndElement()
        Next
        w.WriteEndElement()

        w.WriteEndElement()
    End Sub
End Class
End Namespace
