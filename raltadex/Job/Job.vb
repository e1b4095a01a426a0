' Serializable job-description objects (a device capture input, an audio stream, and an audience
' that groups streams) each write themselves as XML elements into a caller-supplied XmlWriter.
' Audience.ToXML wraps every contained stream in a "stream" element and lets the stream fill it,
' AudioStream hands its context to StreamContext.ToXML, and AvCaptureInput hands each stored
' prefilter the same writer. The writers only emit elements, so the caller must open the document
' and any enclosing element first. Option Strict Off lets integer fields go straight into
' WriteString, converted to text implicitly.
Option Strict Off
Option Explicit On 


Namespace Job

    ' input from device
    <Serializable()> Public Class AvCaptureInput

        Private maudioDeviceID As String

        Public Property AudioDeviceID() As String
            Get
                Return Me.maudioDeviceID
            End Get
            Set(ByVal Value As String)
                Me.maudioDeviceID = Value
            End Set
        End Property

        Private mvideoDeviceID As String

        Public Property VideoDeviceID() As String
            Get
                Return Me.mvideoDeviceID
            End Get
            Set(ByVal Value As String)
                Me.mvideoDeviceID = Value
            End Set
        End Property

        Private mpluginName As String
        Public Property PluginName() As String
            Get
                Return Me.mpluginName
            End Get

            Set(ByVal Value As String)
                Me.mpluginName = Value
            End Set

        End Property

        ''' <summary>
        ''' Hours, minutes and seconds together form the capture length; ToXML treats all three at
        ''' zero as an infinite capture.
        ''' </summary>
        Private mhourduration As Integer
        Public Property HourDuration() As Integer
            Get
                Return Me.mhourduration
            End Get

            Set(ByVal Value As Integer)
                Me.mhourduration = Value
            End Set

        End Property

        Private mminduration As Integer
        Public Property MinDuration() As Integer
            Get
                Return Me.mminduration
            End Get

            Set(ByVal Value As Integer)
                Me.mminduration = Value
            End Set

        End Property


        Private msecduration As Integer
        Public Property SecDuration() As Integer
            Get
                Return Me.msecduration
            End Get

            Set(ByVal Value As Integer)
                Me.msecduration = Value
            End Set

        End Property

        ''' <summary>
        ''' Written only when both height and width are nonzero; setting just one leaves both out of
        ''' the XML.
        ''' </summary>
        Private mvideoFrameHeight As Integer ' optional
        Public Property VideoFrameHeight() As Integer
            Get
                Return Me.mvideoFrameHeight
            End Get
            Set(ByVal Value As Integer)
                Me.mvideoFrameHeight = Value
            End Set
        End Property

        Private mvideoFrameWidth As Integer ' optional
        Public Property VideoFrameWidth() As Integer
            Get
                Return Me.mvideoFrameWidth
            End Get
            Set(ByVal Value As Integer)
                Me.mvideoFrameWidth = Value
            End Set
        End Property

        ''' <summary>
        ''' Prefilters keyed by their Name, so each name can be stored once.
        ''' </summary>
        Private mPrefilters As New Hashtable

        Public Sub AddPrefilter(ByVal P As Prefilter)
            ' Hashtable.Add throws ArgumentException when a prefilter with the same Name is
            ' already stored, and ArgumentNullException when Name is Nothing.
            mPrefilters.Add(P.Name, P)
        End Sub

        Public Function GetPrefilter(ByVal Name As String) As Prefilter
            ' The Hashtable indexer returns Nothing for an unknown name, and Option Strict Off
            ' lets the Object result convert to Prefilter implicitly.
            Return mPrefilters(Name)
        End Function

        ' write to XML
        Public Sub ToXML(ByVal w As System.Xml.XmlWriter)

            ' Children are written in a fixed order: audioDeviceID, duration, pluginName,
            ' videoDeviceID, then the optional frame size and prefilters.
            w.WriteStartElement("captureInput")

            ' audio device id
            w.WriteStartElement("audioDeviceID")
            w.WriteAttributeString("type", "string")
            w.WriteString(maudioDeviceID)
            w.WriteEndElement()

            ' duration
            If mhourduration = 0 And mminduration = 0 And msecduration = 0 Then
                w.WriteStartElement("duration")
                w.WriteAttributeString("type", "duration")
                w.WriteString("infinite")
                w.WriteEndElement()
            Else
                w.WriteStartElement("duration")
                w.WriteAttributeString("type", "duration")
                ' Parts are not zero-padded, so 1 hour, 5 minutes, 0 seconds is written as
                ' "1:5:0.000".
                w.WriteString(mhourduration & ":" & mminduration & ":" & msecduration & ".000")
                w.WriteEndElement()
            End If


            w.WriteStartElement("pluginName")
            w.WriteAttributeString("type", "string")
            w.WriteString(mpluginName)
            w.WriteEndElement()


            w.WriteStartElement("videoDeviceID")
            w.WriteAttributeString("type", "string")
            w.WriteString(mvideoDeviceID)
            w.WriteEndElement()

            ' OPTIONAL: video frame height + width
            If mvideoFrameHeight <> 0 And mvideoFrameWidth <> 0 Then

                w.WriteStartElement("videoFrameHeight")
                w.WriteAttributeString("type", "uint")
                w.WriteString(mvideoFrameHeight)
                w.WriteEndElement()

                w.WriteStartElement("videoFrameWidth")
                w.WriteAttributeString("type", "uint")
                w.WriteString(mvideoFrameWidth)
                w.WriteEndElement()

            End If

            ' OPTIONAL : prefilters ..

            If mPrefilters.Count <> 0 Then

                w.WriteStartElement("prefilters")

                ' Hashtable enumeration order is not insertion order, so prefilters may appear in
                ' the XML in a different order than they were added.
                Dim en As IDictionaryEnumerator = mPrefilters.GetEnumerator
                Dim d As DictionaryEntry
                While en.MoveNext
                    d = CType(en.Current, DictionaryEntry)
                    ' Each prefilter writes its own element inside "prefilters" through the shared
                    ' writer.
                    CType(d.Value, Prefilter).ToXML(w)
                End While

                w.WriteEndElement()

            End If

            ' end capture input
            w.WriteEndElement()


        End Sub

    End Class ' class capture input


    ' audio stream

    <Serializable()> Public Class AudioStream
        Inherits Stream

        ''' <summary>
        ''' Written as the codecFlavor element, whose type attribute says uint although the value is
        ''' stored as text.
        ''' </summary>
        Private mCodecFlavor As String

        Public Property CodecFlavor() As String
            Get
                Return Me.mCodecFlavor
            End Get
            Set(ByVal Value As String)
                Me.mCodecFlavor = Value
            End Set
        End Property

        Private mStreamContext As StreamContext

        Public Property StreamContext() As StreamContext
            Get
                Return Me.mStreamContext
            End Get

            Set(ByVal Value As StreamContext)
                Me.mStreamContext = Value
            End Set
        End Property

        ''' <summary>
        ''' Audience.ToXML has already opened the "stream" element, so this method fills in its
        ''' attribute and children but does not close it.
        ''' </summary>
        Public Overrides Sub ToXML(ByVal w As System.Xml.XmlWriter)

            ' An attribute must come before any child element, so this call has to stay first in
            ' the method.
            w.WriteAttributeString("xsi:type", "audioStream")

            w.WriteStartElement("codecName")
            w.WriteAttributeString("type", "string")
            ' mCodecName and mPluginName come from the Stream base class.
            w.WriteString(mCodecName)
            w.WriteEndElement()

            w.WriteStartElement("pluginName")
            w.WriteAttributeString("type", "string")
            w.WriteString(mPluginName)
            w.WriteEndElement()

            w.WriteStartElement("codecFlavor")
            w.WriteAttributeString("type", "uint")
            w.WriteString(mCodecFlavor)
            w.WriteEndElement()

            ' StreamContext must be assigned before ToXML is called; if it is Nothing, this line
            ' throws NullReferenceException.
            Me.StreamContext.ToXML(w)

        End Sub

    End Class ' class audio stream

    ' audiences class
    <Serializable()> Public Class Audience
        Inherits CollectionBase

        ''' <summary>
        ''' Audience keeps its streams in the CollectionBase list and writes them after its own name
        ''' and bitrate values.
        ''' </summary>
        Private mName As String
        Public Property Name() As String
            Get
                Return Me.mName
            End Get
            Set(ByVal Value As String)
                Me.mName = Value
            End Set
        End Property

        Private mAvgBitrate As Integer
        Public Property AvgBitrate() As Integer
            Get
                Return Me.mAvgBitrate
            End Get

            Set(ByVal Value As Integer)
                Me.mAvgBitrate = Value
            End Set

        End Property

        Private mMaxBitrate As Integer
        Public Property MaxBitrate() As Integer
            Get
                Return Me.mMaxBitrate
            End Get

            Set(ByVal Value As Integer)
                Me.mMaxBitrate = Value
            End Set

        End Property

        ' operations
        Public Sub AddStream(ByVal S As Stream)
            ' The list takes any Stream subclass, and Item casts each entry back to Stream when it
            ' is read.
            List.Add(S)
        End Sub

        Default Public ReadOnly Property Item(ByVal iIndex As Integer) As Stream
            Get
                ' An index outside 0 to Count - 1 makes the inner list throw
                ' ArgumentOutOfRangeException.
                Return CType(List.Item(iIndex), Stream)
            End Get
        End Property


        ' write to XML
        Public Sub ToXML(ByVal w As System.Xml.XmlWriter)

            w.WriteStartElement("audience")

            ' name
            w.WriteStartElement("name")
            w.WriteAttributeString("type", "string")
            w.WriteString(mName)
            w.WriteEndElement()

            w.WriteStartElement("avgBitrate")
            w.WriteAttributeString("type", "uint")
            w.WriteString(mAvgBitrate)
            w.WriteEndElement()

            w.WriteStartElement("maxBitrate")
            w.WriteAttributeString("type", "uint")
            w.WriteString(mMaxBitrate)
            w.WriteEndElement()

            ' An audience with no streams leaves out the "streams" element entirely instead of
            ' writing it empty.
            If Me.Count <> 0 Then

                w.WriteStartElement("streams")

                Dim S As Stream
                For Each S In List
                    ' The wrapper element is opened here so that each subclass's ToXML, such as
                    ' AudioStream's xsi:type attribute, can write into it.
                    w.WriteStartElement("stream")
                    S.ToXML(w)
                    w.WriteEndElement()
                Next

                w.WriteEndElement()

            End If

            ' Closes "audience", balancing the start element at the top of the method.
            w.WriteEndElement()

        End Sub

    End Class ' class audience

End Namespace
