Imports System.Text
Imports System.Xml

Namespace WebTvProducerFileIOManager
    ''' <summary>
    ''' Writes the settings tree as an indented XML file through XmlTextWriter. The file is opened
    ''' in the constructor, and Close must be called to finish writing it.
    ''' </summary>
    Public Class WebTvProducerXmlFileIOWriter : Inherits FileIOWriter
        Private mWriter As XmlTextWriter


        Public Sub New(ByVal projectFileName As String) 'open and set output 
            Me.New(projectFileName, System.Text.Encoding.UTF8)
        End Sub

        Public Sub New(ByVal projectFileName As String, ByVal encodingType As Encoding) 'open and set output 
            mFilename = projectFileName
            ' Creating the XmlTextWriter creates or overwrites the file at once, before anything
            ' is written.
            mWriter = New XmlTextWriter(mFilename, encodingType)
            mWriter.Formatting = Formatting.Indented
        End Sub

        Overloads Overrides Sub WriteStart(ByVal elementName As String, Optional ByVal attributeName As String = "", _
            Optional ByVal attibuteValue As String = "")
            mWriter.WriteStartElement(elementName)
            'means the start form was opened with attributeName, AtributeValue set.
            'For example WriteStart ("event","port","123")
            '<event port="123">
            '</event>
            If Not (attributeName = "") And Not (attibuteValue = "") Then
                mWriter.WriteAttributeString(attributeName, attibuteValue)
            End If
        End Sub
        Overrides Sub WriteEnd()
            'equivalent to </elementName>
            mWriter.WriteEndElement()
        End Sub
        Overrides Function Write(ByVal propertyName As String, ByVal value As String) As Boolean

            '<propertyname>Value</propertyname>
            mWriter.WriteElementString(propertyName, value)
            ' XmlTextWriter reports failures by throwing, so the method reaches this line only on
            ' success and always returns True.
            Return True
        End Function
        Overrides Function Close() As Boolean
            ' Closes the XmlTextWriter and its file. Until this runs, buffered output may not have
            ' reached the disk.
            mWriter.Close()
            Return True
        End Function
    End Class
End Namespace
