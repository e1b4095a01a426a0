Namespace Application
    ''' <summary>
    ''' Describes one video file by name, pixel width, pixel height and length. Save and Load mirror
    ''' each other, using the private field names as the element names.
    ''' </summary>
    <Serializable()> Public Class VideoFile : Implements raltadex.WebTvFileIO.ISave, raltadex.WebTvFileIO.ILoad
#Region " Private Members "
        Private mFilename As String 'store, serialize and de-serialize
        Private mWidth As Integer    'store, serialize and de-serialize
        Private mHeight As Integer   'store, serialize and de-serialize
        Private mLength As Double    'store, serialize and de-serialize
#End Region 'Private Members 

#Region " Properties "
        Property Filename() As String
            Get
                Return mFilename
            End Get
            Set(ByVal Value As String)
                mFilename = Value
            End Set
        End Property
        Property Width() As Integer
            Get
                Return mWidth
            End Get
            Set(ByVal Value As Integer)
                mWidth = Value
            End Set
        End Property
        Property Height() As Integer
            Get
                Return mHeight
            End Get
            Set(ByVal Value As Integer)
                mHeight = Value
            End Set
        End Property
        Property Length() As Double
            Get
                Return mLength
            End Get
            Set(ByVal Value As Double)
                mLength = Value
            End Set
        End Property
#End Region 'Properties

#Region " Code "
        Public Sub Save(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOWriter) Implements raltadex.WebTvFileIO.ISave.Save
            manager.Write("mFilename", mFilename)
            ' The numbers are stored as text through CStr, and Load converts them back with CInt
            ' and CDbl. For example, a width of 320 is written as "320".
            manager.Write("mWidth", CStr(mWidth))
            manager.Write("mHeight", CStr(mHeight))
            manager.Write("mLength", CStr(mLength))
        End Sub

        Public Sub Load(ByVal manager As raltadex.WebTvProducerFileIOManager.FileIOReader) Implements raltadex.WebTvFileIO.ILoad.Load
            ' Reads from the reader's current element, so the caller must already have positioned
            ' the cursor on this file's element.
            mFilename = manager.ReadProperty("mFilename")
            ' With the XML reader, a missing element comes back as "", which CInt and CDbl cannot
            ' convert, so Load throws instead of leaving zero.
            mWidth = CInt(manager.ReadProperty("mWidth"))
            mHeight = CInt(manager.ReadProperty("mHeight"))
            mLength = CDbl(manager.ReadProperty("mLength"))
        End Sub
#End Region '"Code"
    End Class
End Namespace
