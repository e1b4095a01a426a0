' Strategy contract: preview the file given by name.
Namespace Strategies
Public Interface Previewer
    Sub Preview(ByVal filename As String)
End Interface
End Namespace
