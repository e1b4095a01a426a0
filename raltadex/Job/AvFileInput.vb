' Describes one input media file for a job, together with an ordered list of prefilters applied to
' it. ToXML writes the job document's input element and then lets each prefilter write itself in
' list order. Save and Load persist the same state through the program's file IO manager. Load
' rebuilds each prefilter from the type name that the prefilter saved itself, so the two sides
' must stay in step.
Imports raltadex.WebTvFileIO
Imports raltadex.WebTvProducerFileIOManager
Imports System.Xml

Namespace Job
<Serializable()> Public Class AvFileInput
    Implements ISave, ILoad
    Dim mFilename As String
    ''' <summary>
    ''' Holds Prefilter objects in the order they were added, and that order is kept in both the XML
    ''' output and saved files.
    ''' </summary>
    Dim mPrefilters As New ArrayList

    Public Sub New()
    End Sub
    Public Sub New(ByVal Filename As String)
        mFilename = Filename
    End Sub

    Public Property Filename() As String
        Get
            Return mFilename
        End Get
        Set(ByVal Value As String)
            mFilename = Value
        End Set
    End Property

    Sub AddPrefilter(ByVal P As Prefilter)
        mPrefilters.Add(P)
    End Sub
    ''' <summary>
    ''' Returns the first prefilter whose Name matches exactly; when none matches, the function
    ''' falls through and returns Nothing, so callers must check for it.
    ''' </summary>
    Function GetPrefilter(ByVal Name As String) As Prefilter
        Dim i As Integer
        For i = 0 To mPrefilters.Count - 1
            If CType(mPrefilters.Item(i), Prefilter).Name = Name Then
                Return CType(mPrefilters.Item(i), Prefilter)
            End If
        Next
    End Function
    Function RemovePrefilter(ByVal Name As String)
        Dim i As Integer
        ' Walks from the end so that removing an item does not shift the indexes still to be
        ' visited; every prefilter with the name is removed, and no match leaves the list
        ' unchanged.
        For i = mPrefilters.Count - 1 To 0 Step -1
            If CType(mPrefilters.Item(i), Prefilter).Name = Name Then
                mPrefilters.Remove(mPrefilters.Item(i))
            End If
        Next
    End Function

    Public Sub ToXML(ByVal w As XmlWriter)
        w.WriteStartElement("input")
        w.WriteAttributeString("xsi:type", "avFileInput")
        w.WriteStartElement("filename")
        w.WriteAttributeString("type", "string")
        w.WriteString(mFilename)
        w.WriteEndElement()
        ' A nonzero count converts to True, so the prefilters wrapper is written only when there
        ' is at least one prefilter.
        If mPrefilters.Count Then
            w.WriteStartElement("prefilters")
            Dim i As Integer
            For i = 0 To mPrefilters.Count - 1
                CType(mPrefilters.Item(i), Prefilter).ToXML(w)
            Next
            w.WriteEndElement()
        End If
        w.WriteEndElement()
    End Sub

    Public Sub Save(ByVal manager As FileIOWriter) Implements ISave.Save
        manager.Write("mFilename", mFilename)
        ' The block is written only when there are prefilters. Each prefilter saves its own
        ' fields, including the type name it is recreated from, inside its own i_n element.
        If mPrefilters.Count Then
            manager.WriteStart("mPrefilters", "Length", mPrefilters.Count)
            Dim i As Integer
            For i = 0 To mPrefilters.Count - 1
                manager.WriteStart("i_" & CStr(i), "", "")
                CType(mPrefilters.Item(i), Prefilter).Save(manager)
                manager.WriteEnd()
            Next
            manager.WriteEnd()
        End If
    End Sub

    Public Sub Load(ByVal manager As FileIOReader) Implements ILoad.Load
        Dim p As Prefilter
        mFilename = manager.ReadProperty("mFilename")
        If Not manager.IsEmpty("mPrefilters") Then
            manager.SetReadElement("mPrefilters")
            Dim Length As Integer = manager.ReadAttribute("Length")
            Dim i As Integer
            For i = 0 To Length - 1
                ' A file saved before each prefilter had its own element has none to restore.
                If manager.IsEmpty("i_" & CStr(i)) Then Exit For
                manager.SetReadElement("i_" & CStr(i))
                ' The prefilter class is looked up by its saved full name, created through its
                ' parameterless constructor, and then fills itself from the same i_n element; the
                ' name must resolve through Type.GetType.
                p = System.Activator.CreateInstance(Type.GetType(manager.ReadProperty("GetType.FullName")))
                p.Load(manager)
                mPrefilters.Add(p)
                manager.SetReadParentElement()
            Next
            ' Each SetReadElement here is paired with a SetReadParentElement, so the reader
            ' returns to the level the caller set before Load returns.
            manager.SetReadParentElement()
        End If

    End Sub
End Class
End Namespace
