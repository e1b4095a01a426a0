' Contracts for writing and reading a file as named elements holding name–value properties. The
' writer opens an element, optionally with one attribute, writes properties and closes it with
' WriteEnd. The reader steps through properties, moves into an element or back to its parent, and
' reads values and attributes.
Imports raltadex.WebTvFileIO

Namespace WebTvProducerFileIOManager
Public Interface IFileIOWriter
    Sub WriteStart(ByVal elementName As String, Optional ByVal attributeName As String = "", Optional ByVal attibuteValue As String = "")

    Sub WriteEnd()

    Function Write(ByVal propertyName As String, ByVal value As String) As Boolean

End Interface

Public Interface IFileIOReader

    Function ReadPropertyName() As String

    Function ReadValue() As String

    Function ReadProperty(ByVal propertyName As String) As String

    Sub SetReadElement(ByVal propertyName As String)

    Function IsEmpty(ByVal propertyName As String) As Boolean

    Function ReadAttribute(ByVal attribute As String) As String

    Sub NextProperty()

    Sub SetReadParentElement()

End Interface


End Namespace
