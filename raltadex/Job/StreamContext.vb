Namespace Job
    ' Notes: STreamContext class contains 3 places where presentationType and audioMode
    '        are recorded.
    <Serializable()> Public Class StreamContext
#Region "Enums"
        Enum AudioModeType
            Voice
            Music
        End Enum
        Enum PresentationTypeType
            AudioOnly
            AudioVideo
        End Enum
#End Region  'enums

#Region " Private Members "
        Private mPresentationType As PresentationTypeType  'store, serailize and de-serialize ;  write to XML
        Private mAudioMode As AudioModeType    'store, serailize and de-serialize ;  write to XML
#End Region

#Region "Initialization"

        ''' <summary>
        ''' There is no parameterless constructor, so both values are required. Note the argument
        ''' order: audio mode first, then presentation type.
        ''' </summary>
        Sub New(ByVal AudioMode As AudioModeType, ByVal PresentationType As PresentationTypeType)
            mPresentationType = PresentationType
            mAudioMode = AudioMode
        End Sub
#End Region

        Property PresentationType() As PresentationTypeType
            Get
                Return mPresentationType
            End Get
            Set(ByVal Value As PresentationTypeType)
                mPresentationType = Value
            End Set
        End Property

        Property AudioMode() As AudioModeType
            Get
                Return mAudioMode
            End Get
            Set(ByVal Value As AudioModeType)
                mAudioMode = Value
            End Set
        End Property

        ''' <summary>
        ''' Writes one self-contained element. For example, Music with AudioVideo gives
        ''' &lt;streamContext type="bag"&gt;&lt;audioMode
        ''' type="string"&gt;music&lt;/audioMode&gt;&lt;presentationType
        ''' type="string"&gt;audio-video&lt;/presentationType&gt;&lt;/streamContext&gt;.
        ''' </summary>
        Sub ToXML(ByVal w As System.Xml.XmlWriter)
            'Write Context to XML
            w.WriteStartElement("streamContext")
            w.WriteAttributeString("type", "bag")

            'Write AudioMode
            w.WriteStartElement("audioMode")
            w.WriteAttributeString("type", "string")
            ' Only the two defined enum members produce text. Any other numeric value leaves the
            ' audioMode element empty.
            Select Case mAudioMode
                Case AudioModeType.Music
                    w.WriteString("music")
                Case AudioModeType.Voice
                    w.WriteString("voice")
            End Select
            w.WriteEndElement()

            'Write Presentation Type
            w.WriteStartElement("presentationType")
            w.WriteAttributeString("type", "string")
            ' Like the audio mode, an undefined value here writes an empty presentationType
            ' element.
            Select Case mPresentationType
                Case PresentationTypeType.AudioOnly
                    w.WriteString("audio-only")
                Case PresentationTypeType.AudioVideo
                    w.WriteString("audio-video")
            End Select
            w.WriteEndElement()

            ' Closes streamContext, so the writer ends at the same depth it started.
            w.WriteEndElement()

        End Sub
    End Class
End Namespace
