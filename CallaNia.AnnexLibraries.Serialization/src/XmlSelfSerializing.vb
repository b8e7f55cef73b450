' Base for types that carry a T in SerializableData and read or write it as XML, using one
' XmlSerializer shared by all instances of the same closed type. The WriteTo overloads and Save
' serialize SerializableData. The shared TryReadFrom overloads deserialize a fresh T and return it
' through a ByRef argument without touching any instance, so a caller must assign the result to
' SerializableData itself. All but one Try form turn failures into False with returnData set to
' Nothing.
Imports System.IO
Imports System.Xml

''' <summary>
''' Derive from this type to make the derived types self serializing
''' </summary>
''' <typeparam name="T"></typeparam>
''' <remarks></remarks>
<Serializable>
Public MustInherit Class XmlSelfSerializing(Of T As New)
    Implements ISelfSerializingXmlSerializer(Of T)
#Region "Serialization Properties"

    ''' <summary>
    ''' Shared per closed type T, so it is built once and used by every instance and by the static
    ''' readers. Its namespace literal matches CallaNiaNamespace in SerializationConstants.
    ''' </summary>
    Private Shared ReadOnly _Serializer As New Xml.Serialization.XmlSerializer(GetType(T), "http://www.callania.com/xmlns")

    Public ReadOnly Property Serializer As Xml.Serialization.XmlSerializer Implements ISelfSerializingXmlSerializer(Of T).Serializer
        Get
            Return _Serializer
        End Get
    End Property

    ''' <summary>
    ''' Holds the T that every writer and ToString serialize; no reader in this class sets it.
    ''' </summary>
    Public Property SerializableData As T Implements ISelfSerializingXmlSerializer(Of T).SerializableData
#End Region

#Region "Serialization Methods"
    ''' <summary>
    ''' XmlSerializer.CanDeserialize checks whether the reader's current element matches the root
    ''' element expected for T.
    ''' </summary>
    Protected Shared Function CanRead(reader As XmlReader) As Boolean
        Return _Serializer.CanDeserialize(reader)
    End Function

    Protected Shared Function ReadFrom(reader As TextReader) As T
        Return CType(_Serializer.Deserialize(reader), T)
    End Function

    Protected Shared Function ReadFrom(reader As XmlReader) As T
        Return CType(_Serializer.Deserialize(reader), T)
    End Function

    Protected Shared Function ReadFrom(stream As Stream) As T
        Return CType(_Serializer.Deserialize(stream), T)
    End Function

    ''' <summary>
    ''' Returns False without writing when the parent directory does not exist. Otherwise
    ''' FileMode.Create replaces any existing file, and any write error is reported as False.
    ''' </summary>
    Public Function Save(fileName As String) As Boolean
        If Not Directory.Exists(Directory.GetParent(fileName).FullName) Then
            Return False
        End If
        Try
            Using s As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                WriteTo(s)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the XML of SerializableData as built by Utilities.GetXmlSerialization with the
    ''' shared serializer.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Utilities.GetXmlSerialization(SerializableData, Serializer)
    End Function

    ''' <summary>
    ''' A missing file or malformed XML ends in False with returnData reset to Nothing; True also
    ''' requires a non-null result.
    ''' </summary>
    Public Shared Function TryReadFrom(fileName As String, ByRef returnData As T) As Boolean
        Try
            Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                returnData = ReadFrom(stream)
            End Using
        Catch ex As Exception
            returnData = Nothing
            Return False
        End Try
        Return returnData IsNot Nothing
    End Function

    ''' <summary>
    ''' The only TryReadFrom overload without a Try. An exception thrown by ReadFrom after CanRead
    ''' succeeds reaches the caller, while a reader whose element does not match T gives False.
    ''' </summary>
    Public Shared Function TryReadFrom(reader As XmlReader, ByRef returnData As T) As Boolean
        If CanRead(reader) Then
            returnData = ReadFrom(reader)
            Return returnData IsNot Nothing
        End If

        returnData = Nothing
        Return False
    End Function

    Public Shared Function TryReadFrom(reader As TextReader, ByRef returnData As T) As Boolean
        Try
            returnData = ReadFrom(reader)
        Catch ex As Exception
            returnData = Nothing
            Return False
        End Try
        Return returnData IsNot Nothing
    End Function

    Public Shared Function TryReadFrom(stream As Stream, ByRef returnData As T) As Boolean
        Try
            returnData = ReadFrom(stream)
        Catch ex As Exception
            returnData = Nothing
            Return False
        End Try
        Return returnData IsNot Nothing
    End Function

#End Region

#Region "Serialization Writers"

    ''' <summary>
    ''' Serializes SerializableData rather than this wrapper object, so T's element becomes the root
    ''' of the output.
    ''' </summary>
    Public Sub WriteTo(stream As Stream) Implements ISelfSerializingXmlSerializer(Of T).WriteTo
        If stream Is Nothing Then Throw New ArgumentNullException("stream")
        Serializer.Serialize(stream, SerializableData)
    End Sub

    Public Sub WriteTo(writer As TextWriter) Implements ISelfSerializingXmlSerializer(Of T).WriteTo
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        Serializer.Serialize(writer, SerializableData)
    End Sub

    Public Sub WriteTo(writer As XmlWriter) Implements ISelfSerializingXmlSerializer(Of T).WriteTo
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        Serializer.Serialize(writer, SerializableData)
    End Sub

#End Region
End Class
