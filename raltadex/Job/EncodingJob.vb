' A top-level encoding job that gathers the two-pass flag, clip metadata, one input file, one
' output destination, a media profile and a set of audiences. ToXML writes the complete job XML
' document and hands the input, destination, profile and each audience to their own ToXML calls
' inside wrapper elements. Save and Load persist only the two-pass flag, clip metadata, input and
' output, and Load reads them in the order Save writes them. ToXML needs Input, Output and Profile
' to be set first, because it calls into each without checking.
Imports raltadex.WebTvFileIO
Imports raltadex.WebTvProducerFileIOManager
Imports System.Xml

Namespace Job
<Serializable()> Public Class EncodingJob
    Implements ISave, ILoad
    Dim mEnableTwoPasses As Boolean
    ''' <summary>
    ''' Keys are ClipInfoType values and values are strings; an unset entry is absent from the table
    ''' and reads back as Nothing from GetClipInfo.
    ''' </summary>
    Dim mClipInfo As Hashtable
    Dim mInput As AvFileInput
    Dim mOutput As AvFileOutput
    Dim mProfile As MediaProfile
    ''' <summary>
    ''' Keyed by audience name, so each name appears at most once; the XML order follows Hashtable
    ''' enumeration, not the order in which audiences were added.
    ''' </summary>
    Dim mAudiences As New Hashtable
    Public Sub New()
        mClipInfo = New Hashtable
    End Sub
    Property EnableTwoPasses() As Boolean
        Get
            Return mEnableTwoPasses
        End Get
        Set(ByVal Value As Boolean)
            mEnableTwoPasses = Value
        End Set
    End Property

    'ClipInfo
    Public Enum ClipInfoType
        Author
        ContentRating
        Copyright
        Description
        Keywords
        Title
    End Enum
    Overloads Function GetClipInfo(ByVal T As ClipInfoType) As String
        Return mClipInfo.Item(T)
    End Function
    Overloads Sub SetClipInfo(ByVal T As ClipInfoType, ByVal Value As String)
        ' Replaces an existing value or adds a new entry, so setting the same type twice keeps
        ' only the latest value.
        If mClipInfo.ContainsKey(T) Then
            mClipInfo.Item(T) = Value
        Else
            mClipInfo.Add(T, Value)
        End If
    End Sub

    'File input
    Property Input() As AvFileInput
        Get
            Return mInput
        End Get
        Set(ByVal Value As AvFileInput)
            mInput = Value
        End Set
    End Property

    'File output
    Property Output() As AvFileOutput
        Get
            Return mOutput
        End Get
        Set(ByVal Value As AvFileOutput)
            mOutput = Value
        End Set
    End Property

    'Media profile
    Property Profile() As MediaProfile
        Get
            Return mProfile
        End Get
        Set(ByVal Value As MediaProfile)
            mProfile = Value
        End Set
    End Property

    'Audiences
    Sub AddAudience(ByVal A As Audience)
        ' Hashtable.Add throws ArgumentException when an audience with the same name is already
        ' present, rather than replacing it.
        mAudiences.Add(A.Name, A)
    End Sub
    Function GetAudience(ByVal Name As String) As Audience
        ' Returns Nothing for a name that was never added.
        Return mAudiences.Item(Name)
    End Function
    Sub DeleteAudiences()
        mAudiences.Clear()
    End Sub

    Public Sub ToXML(ByVal w As XmlWriter)
        w.WriteStartDocument()
        ' The root element goes into the job schema namespace, and the next line declares the xsi
        ' prefix used by the xsi:type attributes that the nested ToXML calls write.
        w.WriteStartElement("job", "http://ns.real.com/tools/job.2.0")
        w.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        w.WriteAttributeString("xsi:schemaLocation", "http://ns.real.com/tools/job.2.0 http://ns.real.com/tools/job.2.0.xsd")
        w.WriteStartElement("enableTwoPass")
        w.WriteAttributeString("type", "bool")
        ' The Boolean converts to its string form, True or False, through WriteString's String
        ' parameter.
        w.WriteString(mEnableTwoPasses)
        w.WriteEndElement()

        ' The clipInfo element is written whenever the table has any entry, even if every value
        ' turns out empty and no entry element follows.
        If mClipInfo.Count Then
            Dim e As DictionaryEntry
            Dim o As Object

            w.WriteStartElement("clipInfo")
            For Each e In mClipInfo
                If TypeOf e.Key Is ClipInfoType Then
                    Try
                        o = CStr(e.Value)
                        ' A content rating that is no number throws here, before its entry is
                        ' opened, and is left out.
                        If e.Key = ClipInfoType.ContentRating And o <> "" Then o = CStr(CInt(o))
                        ' Entries with empty text are skipped, so only clip info types that hold
                        ' text produce an entry element.
                        If o <> "" Then
                            w.WriteStartElement("entry")
                            Select Case e.Key
                                Case ClipInfoType.Author
                                    w.WriteStartElement("name")
                                    w.WriteString("Author")
                                    w.WriteEndElement()
                                    w.WriteStartElement("value")
                                    w.WriteAttributeString("type", "string")
                                    w.WriteString(e.Value)
                                    w.WriteEndElement()
                                ' The rating was already passed through CInt above, which rounds
                                ' half to even; a stored "4.5" is therefore written as 4.
                                Case ClipInfoType.ContentRating
                                    w.WriteStartElement("name")
                                    w.WriteString("Content Rating")
                                    w.WriteEndElement()
                                    w.WriteStartElement("value")
                                    w.WriteAttributeString("type", "uint")
                                    ' o holds the stored string converted to a number above. For
                                    ' example, "3" is written as 3.
                                    w.WriteString(o)
                                    w.WriteEndElement()

                                Case ClipInfoType.Copyright
                                    w.WriteStartElement("name")
                                    w.WriteString("Copyright")
                                    w.WriteEndElement()
                                    w.WriteStartElement("value")
                                    w.WriteAttributeString("type", "string")
                                    w.WriteString(e.Value)
                                    w.WriteEndElement()
                                Case ClipInfoType.Description
                                    w.WriteStartElement("name")
                                    w.WriteString("Description")
                                    w.WriteEndElement()
                                    w.WriteStartElement("value")
                                    w.WriteAttributeString("type", "string")
                                    w.WriteString(e.Value)
                                    w.WriteEndElement()

                                Case ClipInfoType.Keywords
                                    w.WriteStartElement("name")
                                    w.WriteString("Keywords")
                                    w.WriteEndElement()
                                    w.WriteStartElement("value")
                                    w.WriteAttributeString("type", "string")
                                    w.WriteString(e.Value)
                                    w.WriteEndElement()

                                Case ClipInfoType.Title
                                    w.WriteStartElement("name")
                                    w.WriteString("Title")
                                    w.WriteEndElement()
                                    w.WriteStartElement("value")
                                    w.WriteAttributeString("type", "string")
                                    w.WriteString(e.Value)
                                    w.WriteEndElement()

                            End Select
                            w.WriteEndElement()
                        End If
                    Catch

                    End Try
                End If
            Next
            w.WriteEndElement()
        End If


        w.WriteStartElement("inputs")
        ' The input writes its own input element inside this inputs wrapper.
        mInput.ToXML(w)
        w.WriteEndElement()

        ' The destination and the profile share one output element: destinations holds the file
        ' destination, the profile follows as its sibling, and the two closing calls end output
        ' and then parOutputs.
        w.WriteStartElement("parOutputs")
        w.WriteStartElement("output")
        w.WriteStartElement("destinations")
        mOutput.ToXML(w)
        w.WriteEndElement()

        mProfile.ToXML(w)
        w.WriteEndElement()
        w.WriteEndElement()

        w.WriteStartElement("audiences")
        ' The audiences wrapper is always written and stays empty when no audience was added; the
        ' enumerator visits the table in Hashtable order.
        If mAudiences.Count Then
            Dim e As DictionaryEntry
            Dim en As IDictionaryEnumerator
            en = mAudiences.GetEnumerator
            Do While en.MoveNext
                e = en.Current
                CType(e.Value, Audience).ToXML(w)
            Loop
        End If
        w.WriteEndElement()

        w.WriteEndElement()
        ' WriteEndDocument closes any elements still open and ends the document started at the
        ' top.
        w.WriteEndDocument()
    End Sub

    Sub Save(ByVal manager As FileIOWriter) Implements ISave.Save
        ' All six clip info names are written even when unset, matching Load, which reads each one
        ' by name without checking that it exists.
        manager.Write("mEnableTwoPasses", mEnableTwoPasses)

        manager.WriteStart("ClipInfoType", "", "")
        manager.Write("Author", GetClipInfo(ClipInfoType.Author))
        manager.Write("ContentRating", GetClipInfo(ClipInfoType.ContentRating))
        manager.Write("Copyright", GetClipInfo(ClipInfoType.Copyright))
        manager.Write("Description", GetClipInfo(ClipInfoType.Description))
        manager.Write("Keywords", GetClipInfo(ClipInfoType.Keywords))
        manager.Write("Title", GetClipInfo(ClipInfoType.Title))
        manager.WriteEnd()

        'Save mInput (Nothing until a video is chosen)
        If IsNothing(mInput) = False Then
            ' Input is written only when set; Load checks IsEmpty on mInput and otherwise keeps
            ' whatever Input it already had.
            manager.WriteStart("mInput", "", "")
            mInput.Save(manager)
            manager.WriteEnd()
        End If

        'Save mOutput
        If IsNothing(mOutput) = False Then
            manager.WriteStart("mOutput", "", "")
            mOutput.Save(manager)
            manager.WriteEnd()
        End If
    End Sub

    Sub Load(ByVal manager As FileIOReader) Implements ILoad.Load
        ' Values are read in the order Save wrote them, descending into ClipInfoType and back out
        ' before the optional input and output.
        mEnableTwoPasses = manager.ReadProperty("mEnableTwoPasses")
        manager.SetReadElement("ClipInfoType")
        SetClipInfo(ClipInfoType.Author, manager.ReadProperty("Author"))
        SetClipInfo(ClipInfoType.ContentRating, manager.ReadProperty("ContentRating"))
        SetClipInfo(ClipInfoType.Copyright, manager.ReadProperty("Copyright"))
        SetClipInfo(ClipInfoType.Description, manager.ReadProperty("Description"))
        SetClipInfo(ClipInfoType.Keywords, manager.ReadProperty("Keywords"))
        SetClipInfo(ClipInfoType.Title, manager.ReadProperty("Title"))
        manager.SetReadParentElement()

        'Load mInput
        If manager.IsEmpty("mInput") = False Then
            manager.SetReadElement("mInput")
            ' A fresh AvFileInput is created because AvFileInput.Load appends prefilters to its
            ' list, so reusing an earlier Input would mix its prefilters in.
            mInput = New AvFileInput
            mInput.Load(manager)
            manager.SetReadParentElement()
        End If

        'Load mOutput
        If manager.IsEmpty("mOutput") = False Then
            manager.SetReadElement("mOutput")
            mOutput = New AvFileOutput
            mOutput.Load(manager)
            manager.SetReadParentElement()
        End If
    End Sub
End Class
End Namespace
