Imports System.Xml
Namespace Job
''' <summary>
''' Settings for pushing the stream to a server, written as a g2PushServer element.
''' </summary>
<Serializable()> Public Class AvG2ServerOutput
    ''' <summary>
    ''' Holds the connection and stream settings for pushing to a server, each as a plain field
    ''' behind a property with no validation. ToXML turns them into one g2PushServer element with a
    ''' child element per field. The caller owns the XmlWriter and must already have opened whatever
    ''' parent element this block belongs in. Nothing else in this file reads the fields.
    ''' </summary>
    Dim maddress As String
    Dim mname As String
    Dim mpassword As String
    Dim mpath As String
    Dim mpluginName As String
    ''' <summary>
    ''' Written as a "uint" element by ToXML. Any range check is left to whoever sets Port.
    ''' </summary>
    Dim mport As Integer
    ''' <summary>
    ''' Only becomes the savePassword element. ToXML writes the password element whatever this flag
    ''' holds.
    ''' </summary>
    Dim msavePassword As Boolean
    Dim mstreamname As String
    Dim mtransport As String
    Dim musername As String

    Public Property Address() As String
        Get
            Return maddress
        End Get
        Set(ByVal Value As String)
            maddress = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mname
        End Get
        Set(ByVal Value As String)
            mname = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return mpassword
        End Get
        Set(ByVal Value As String)
            mpassword = Value
        End Set
    End Property

    Public Property Path() As String
        Get
            Return mpath
        End Get
        Set(ByVal Value As String)
            mpath = Value
        End Set
    End Property

    Public Property PluginName() As String
        Get
            Return mpluginName
        End Get
        Set(ByVal Value As String)
            mpluginName = Value
        End Set
    End Property

    Public Property Streamname() As String
        Get
            Return mstreamname
        End Get
        Set(ByVal Value As String)
            mstreamname = Value
        End Set
    End Property

    Public Property Transport() As String
        Get
            Return mtransport
        End Get
        Set(ByVal Value As String)
            mtransport = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return musername
        End Get
        Set(ByVal Value As String)
            musername = Value
        End Set
    End Property

    Public Property Port() As Integer
        Get
            Return mport
        End Get
        Set(ByVal Value As Integer)
            mport = Value
        End Set
    End Property

    Public Property SavePassword() As Boolean
        Get
            Return msavePassword
        End Get
        Set(ByVal Value As Boolean)
            msavePassword = Value
        End Set
    End Property

    ''' <summary>
    ''' Elements are written in fixed alphabetical order. Every field except path is always written.
    ''' A field left as Nothing becomes an element that has its type attribute but no text.
    ''' </summary>
    Public Sub ToXML(ByVal w As XmlWriter)
        ' This opening element is closed by the final WriteEndElement at the end of ToXML. Every
        ' child start must therefore be matched by its own end before that call.
        w.WriteStartElement("g2PushServer")
        ' Each string field follows the same four steps: open the element, add type="string",
        ' write the text, close the element.
        w.WriteStartElement("address")
        w.WriteAttributeString("type", "string")
        w.WriteString(maddress)
        w.WriteEndElement()
        w.WriteStartElement("name")
        w.WriteAttributeString("type", "string")
        w.WriteString(mname)
        w.WriteEndElement()
        w.WriteStartElement("password")
        w.WriteAttributeString("type", "string")
        w.WriteString(mpassword)
        w.WriteEndElement()
        ' When Path is unset, an empty path element is written without a type attribute.
        If IsNothing(Path) = False Then
            ' IsNothing tests the Path property, which returns mpath, so this branch runs whenever
            ' mpath has been set. That includes an empty string, which yields a typed element with
            ' no text.
            w.WriteStartElement("path")
            w.WriteAttributeString("type", "string")
            w.WriteString(mpath)
            w.WriteEndElement()
        Else
            ' Produces a bare path element with no type attribute, unlike any other unset string
            ' field.
            w.WriteStartElement("path")
            w.WriteEndElement()
        End If
        w.WriteStartElement("pluginName")
        w.WriteAttributeString("type", "string")
        w.WriteString(mpluginName)
        w.WriteEndElement()
        w.WriteStartElement("port")
        ' The port is the only element typed "uint". Its Integer value is written as decimal text,
        ' so 554 becomes "554".
        w.WriteAttributeString("type", "uint")
        ' The port is converted to decimal text. For example, 4040 is written as "4040".
        w.WriteString(mport)
        w.WriteEndElement()
        w.WriteStartElement("savePassword")
        ' The implicit conversion below gives the text True or False, capitalised, under a "bool"
        ' type.
        w.WriteAttributeString("type", "bool")
        ' The Boolean becomes True or False through implicit conversion.
        w.WriteString(msavePassword)
        w.WriteEndElement()
        w.WriteStartElement("streamname")
        w.WriteAttributeString("type", "string")
        w.WriteString(mstreamname)
        w.WriteEndElement()
        w.WriteStartElement("transport")
        w.WriteAttributeString("type", "string")
        w.WriteString(mtransport)
        w.WriteEndElement()
        w.WriteStartElement("username")
        w.WriteAttributeString("type", "string")
        w.WriteString(musername)
        w.WriteEndElement()
        ' Closes g2PushServer. Any element added after username must be written before this call
        ' to stay inside the block.
        w.WriteEndElement()
    End Sub
End Class
End Namespace
