' Contracts for objects that save themselves through a FileIOWriter or load themselves through a
' FileIOReader.
Imports raltadex.WebTvProducerFileIOManager

Namespace WebTvFileIO
Public Interface ISave
    Sub Save(ByVal manager As FileIOWriter)
End Interface

Public Interface ILoad
    Sub Load(ByVal manager As FileIOReader)
End Interface

End Namespace
