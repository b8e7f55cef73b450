Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' An object that writes its SerializableData as XML with its own serializer.
''' </summary>
''' <typeparam name="T">The type of the data that is written and read.</typeparam>
Public Interface ISelfSerializingXmlSerializer(Of T)
    ReadOnly Property Serializer As XmlSerializer
    Property SerializableData As T
    Sub WriteTo(stream As Stream)
    Sub WriteTo(writer As TextWriter)
    Sub WriteTo(writer As XmlWriter)
End Interface
