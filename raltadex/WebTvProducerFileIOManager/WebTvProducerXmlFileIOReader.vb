Imports System.Text
Imports System.Xml
Imports System.IO
Namespace WebTvProducerFileIOManager
    Public Class WebTvProducerXmlFileIOReader : Inherits FileIOReader
        Private mReader As XmlDocument
        Protected mCurrentNode As XmlElement

        Public Sub New(ByVal projectFileName As String) 'open and set output 
            Me.New(projectFileName, System.Text.Encoding.UTF8)
        End Sub

        Public Sub New(ByVal projectFileName As String, ByVal encodingType As Encoding) 'open and set output 
            mFilename = projectFileName
            mReader = New XmlDocument()
            mReader.XmlResolver = Nothing
            Dim Sr As StreamReader = New StreamReader(projectFileName, encodingType)
            Dim sFull As String = Sr.ReadToEnd
            Sr.Close()
            mReader.LoadXml(sFull)
            mCurrentNode = mReader.DocumentElement
        End Sub
        ' <Summary>
        'return the local name of the current node.
        ' </Summary>
        Overrides Function ReadPropertyName() As String
            Return mCurrentNode.LocalName
        End Function

        ' <Summary>
        'look for propertyName in the current node's children return the innerText
        'of the node Propertyname
        '<elementname>
        '<propertyname>value</propertyname></elementname> = value of propertyname, 
        'will find return value, 
        'will not find return empty string.
        ' </Summary>
        Overrides Function ReadProperty(ByVal propertyName As String) As String
            If (IsNothing(mCurrentNode(propertyName))) Then
                Return ""
            End If
            Return mCurrentNode(propertyname).InnerText
        End Function
        Overrides Sub SetReadElement(ByVal propertyName As String)
            mCurrentNode = mCurrentNode(propertyname)
        End Sub

        ' <Summary>
        'returns thhe inner text of the current node.
        ' </Summary>
        Overrides Function ReadValue() As String
            Return mCurrentNode.InnerText
        End Function
        ' <Summary>
        'sets the current node to the parent of the current node.
        ' </Summary>
        Overrides Sub SetReadParentElement() 'to be used after setreadelement.
            mCurrentNode = CType(mCurrentNode.ParentNode, xmlelement)
        End Sub
        ' <Summary>
        'sets the current node to the next sibling element of the current node (comments and
        'processing instructions between them are passed over).
        ' </Summary>
        Overrides Sub NextProperty()
            mCurrentNode = CType(mCurrentNode.SelectSingleNode("following-sibling::*[1]"), xmlelement)
        End Sub
        ' <Summary>
        'returns the attribute with the value of the name specified from the current nodes
        'attributes.
        ' </Summary>
        Overrides Function ReadAttribute(ByVal attribute As String) As String
            Return mCurrentNode.GetAttribute(attribute)
        End Function

        ' <Summary>
        'checks if the propertyname = nothing.
        ' </Summary>
        Overrides Function IsEmpty(ByVal propertyName As String) As Boolean
            Return IsNothing(mCurrentNode(propertyName))

        End Function

        Overrides Function Close() As Boolean
            Return True
        End Function
    End Class
End Namespace
