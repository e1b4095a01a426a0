Imports System.IO
Imports raltadex.WebTvProducerFileIOManager

Namespace Events
    ''' <summary>
    ''' The HTML of a text event. It is read once from the chosen file and kept, with the file's
    ''' path, in the project file; SaveToFile writes it out wherever a page needs it.
    ''' </summary>
    <Serializable()> Public Class HTMLData : Implements raltadex.WebTvFileIO.ISave, raltadex.WebTvFileIO.ILoad
        Private mFileName As String = ""    'save, load
        Private mHTML As String = ""        'save, load

        ''' <summary>
        ''' Empty, for Load to fill.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal filename As String)
            Dim sr As StreamReader = File.OpenText(filename)
            mHTML = sr.ReadToEnd()
            sr.Close()
            mFileName = filename
        End Sub

        ''' <summary>
        ''' The path of the file the HTML was read from; only its file name is used to publish.
        ''' </summary>
        ReadOnly Property FileName() As String
            Get
                Return mFileName
            End Get
        End Property

        Public Sub SaveToFile(ByVal path As String)
            Dim sw As New StreamWriter(path, False, System.Text.Encoding.UTF8)
            sw.Write(mHTML)
            sw.Close()
        End Sub

        Public Sub Save(ByVal manager As FileIOWriter) Implements raltadex.WebTvFileIO.ISave.Save
            manager.Write("mFileName", mFileName)
            manager.Write("mHTML", mHTML)
        End Sub

        Public Sub Load(ByVal manager As FileIOReader) Implements raltadex.WebTvFileIO.ILoad.Load
            mFileName = manager.ReadProperty("mFileName")
            mHTML = manager.ReadProperty("mHTML")
        End Sub
    End Class
End Namespace
