Namespace WebTvProducerFileIOManager
    ''' <summary>
    ''' The contract that the settings classes write through. WriteStart and WriteEnd open and close
    ''' nested elements in balanced pairs, Write emits one named leaf value, and Close ends the
    ''' output.
    ''' </summary>
    Public MustInherit Class FileIOWriter : Implements IFileIOWriter
        Protected mWriterObject As Object
        Protected mFilename As String

        'Writer functions


        Public MustOverride Sub WriteStart(ByVal elementName As String, Optional ByVal attributeName As String = "", _
            Optional ByVal attibuteValue As String = "") Implements IFileIOWriter.WriteStart

        ''' <summary>
        ''' Closes the most recently opened WriteStart element, so each WriteStart in Save needs
        ''' exactly one matching WriteEnd.
        ''' </summary>
        Public MustOverride Sub WriteEnd() Implements IFileIOWriter.WriteEnd

        ''' <summary>
        ''' Writes one leaf value. The XML writer always returns True.
        ''' </summary>
        Public MustOverride Function Write(ByVal propertyName As String, ByVal value As String) As Boolean Implements IFileIOWriter.Write

        Public MustOverride Function Close() As Boolean

        Public Sub New()

        End Sub

        ReadOnly Property Writer() As Object
            Get
                Return mWriterObject
            End Get

        End Property

    End Class

    ''' <summary>
    ''' The reading contract works as a cursor. SetReadElement moves into a named child,
    ''' SetReadParentElement moves back up, and ReadProperty reads a named child of the current
    ''' element, so a Load must pair every descent with an ascent.
    ''' </summary>
    Public MustInherit Class FileIOReader : Implements IFileIOReader
        Protected mReaderObject As Object
        Protected mFilename As String

        ReadOnly Property Reader() As Object
            Get
                Return mReaderObject
            End Get

        End Property

        'Abstract Reader Functions
        Public MustOverride Function ReadPropertyName() As String Implements IFileIOReader.ReadPropertyName
        ''' <summary>
        ''' The XML reader returns "" when the named child is missing, which is why the numeric and
        ''' Boolean conversions in the Load methods can throw.
        ''' </summary>
        Public MustOverride Function ReadProperty(ByVal propertyName As String) As String Implements IFileIOReader.ReadProperty
        Public MustOverride Function ReadValue() As String Implements IFileIOReader.ReadValue
        Public MustOverride Function IsEmpty(ByVal propertyName As String) As Boolean Implements IFileIOReader.IsEmpty
        ''' <summary>
        ''' In the XML reader, a missing child sets the cursor to Nothing, and any later read
        ''' through that cursor fails.
        ''' </summary>
        Public MustOverride Sub SetReadElement(ByVal propertyName As String) Implements IFileIOReader.SetReadElement


        Public MustOverride Function ReadAttribute(ByVal attribute As String) As String Implements IFileIOReader.ReadAttribute
        Public MustOverride Sub NextProperty() Implements IFileIOReader.NextProperty


        Public MustOverride Sub SetReadParentElement() Implements IFileIOReader.SetReadParentElement
        Public MustOverride Function Close() As Boolean
        Public Sub New()

        End Sub

    End Class

End Namespace
