Imports System.Globalization
Imports System.IO
Imports System.Xml.Serialization

Friend Class Utilities
    ''' <summary>
    ''' Returns the XML text that the serializer writes for data.
    ''' </summary>
    Public Shared Function GetXmlSerialization(data As Object, serializer As XmlSerializer) As String
        Using writer As New StringWriter(CultureInfo.InvariantCulture)
            serializer.Serialize(writer, data)
            Return writer.ToString
        End Using
    End Function
End Class
