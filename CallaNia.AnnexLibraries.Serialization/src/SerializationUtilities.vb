' Static helpers that turn objects into XML strings or files and read them back, with
' DataContractSerializer and XmlSerializer as the two engines. The string writers decode their
' output through the shared UTF-8 Encoding. The file writers pick a text or binary
' XmlDictionaryWriter and report success as a Boolean. Readers try the data-contract path first
' and fall back to XmlSerializer. TryReadXml also falls back from a text reader to a binary
' reader, reopening the file for each attempt, so files written by either writer style can be read
' back.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Public Class SerializationUtilities

    Private Shared _Encoding As UTF8Encoding

    ''' <summary>
    ''' Created on first access and then reused by every string serializer and by TryDeserialize, so
    ''' text produced and parsed here goes through the same UTF-8 encoding.
    ''' </summary>
    Public Shared ReadOnly Property Encoding As UTF8Encoding
        Get
            If _Encoding Is Nothing Then
                _Encoding = New UTF8Encoding
            End If
            Return _Encoding
        End Get
    End Property

    ''' <summary>
    ''' Writes to memory with a serializer built for the object's runtime type, then decodes the
    ''' bytes as UTF-8; nothing is caught, so a null o or a serializer error reaches the caller.
    ''' </summary>
    Public Shared Function SerializeDataContract(o As Object) As String
        Using ms As New MemoryStream
            Dim s As New DataContractSerializer(o.GetType)
            s.WriteObject(ms, o)
            Return Encoding.GetString(ms.ToArray)
        End Using
    End Function

    ''' <summary>
    ''' FileMode.Create replaces any existing file. Any exception is caught and the function then
    ''' ends without a Return, so VB yields the default False.
    ''' </summary>
    Public Shared Function SerializeDataContract(ByVal obj As Object, ByVal filePath As String) As Boolean
        Try
            Using fs As FileStream = New FileStream(filePath, FileMode.Create), writer As XmlDictionaryWriter = XmlDictionaryWriter.CreateTextWriter(fs)
                Dim s As New DataContractSerializer(obj.GetType)
                s.WriteObject(writer, obj)
                ' Pushes buffered writer output into the file stream before both are disposed.
                writer.Flush()
            End Using
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' With binary False this delegates to the text overload. With True it writes the same data
    ''' contract through a binary XmlDictionaryWriter, which TryReadXml reads back through its
    ''' binary fallback.
    ''' </summary>
    Public Shared Function SerializeDataContract(ByVal obj As Object, ByVal filePath As String, ByVal binary As Boolean) As Boolean
        If binary = False Then
            Return SerializeDataContract(obj, filePath)
        End If
        Try
            Using fs As FileStream = New FileStream(filePath, FileMode.Create), writer As XmlDictionaryWriter = XmlDictionaryWriter.CreateBinaryWriter(fs)
                Dim s As New DataContractSerializer(obj.GetType)
                s.WriteObject(writer, obj)
                writer.Flush()
            End Using
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Same as the data-contract string form but uses XmlSerializer, so only public read/write
    ''' members are written and the type needs a public parameterless constructor.
    ''' </summary>
    Public Shared Function SerializeXml(o As Object) As String
        Using ms As New MemoryStream
            Dim s As New XmlSerializer(o.GetType)
            s.Serialize(ms, o)
            Return Encoding.GetString(ms.ToArray)
        End Using
    End Function

    ''' <summary>
    ''' XmlSerializer output written through a text XmlDictionaryWriter; any failure falls through
    ''' to the default False.
    ''' </summary>
    Public Shared Function SerializeXml(ByVal obj As Object, ByVal filePath As String) As Boolean
        Try
            Using fs As FileStream = New FileStream(filePath, FileMode.Create), writer As XmlDictionaryWriter = XmlDictionaryWriter.CreateTextWriter(fs)
                Dim s As New XmlSerializer(obj.GetType)
                s.Serialize(writer, obj)
                writer.Flush()
            End Using
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Binary counterpart of the XmlSerializer file writer; binary False delegates to the text
    ''' overload.
    ''' </summary>
    Public Shared Function SerializeXml(ByVal obj As Object, ByVal filePath As String, ByVal binary As Boolean) As Boolean
        If binary = False Then
            Return SerializeXml(obj, filePath)
        End If
        Try
            Using fs As FileStream = New FileStream(filePath, FileMode.Create), writer As XmlDictionaryWriter = XmlDictionaryWriter.CreateBinaryWriter(fs)
                Dim s As New XmlSerializer(obj.GetType)
                s.Serialize(writer, obj)
                writer.Flush()
            End Using
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Encodes text to UTF-8 bytes and tries DataContractSerializer, then XmlSerializer on the same
    ''' stream. True means one of them produced a non-null object. Null or whitespace text returns
    ''' False without touching returnObject.
    ''' </summary>
    Public Shared Function TryDeserialize(Of T)(text As String, ByRef returnObject As T) As Boolean
        If String.IsNullOrWhiteSpace(text) Then Return False
        Using ms As New MemoryStream(Encoding.GetBytes(text))
            Dim objectType As Type = GetType(T)

            'if the object type has data contracts, it should be serialized with the
            'DataContractSerializer for proper deserialization of properties that return types
            'that might not be XML serializable
            Dim ds As New DataContractSerializer(objectType)
            Try
                returnObject = ds.ReadObject(ms)
                If returnObject IsNot Nothing Then Return True
            Catch
            End Try

            'if the object doesn't have data contracts, then try to instantiate it with
            'the XML serializer as a fall back mechanism
            ms.Position = 0
            ' The stream was rewound just above because the failed data-contract attempt may have
            ' advanced it.
            Dim xs As New XmlSerializer(objectType)
            Try
                returnObject = xs.Deserialize(ms)
                Return returnObject IsNot Nothing
            Catch
            End Try
        End Using
        ' Reached only when XmlSerializer.Deserialize throws.
        Return False
    End Function

    ''' <summary>
    ''' Uses DataContractSerializer when the reader sits on a matching start element, otherwise
    ''' XmlSerializer when it reports it can deserialize, and returns Nothing when neither matches.
    ''' Only SerializationException and XmlException are swallowed; other exceptions go to the
    ''' caller. The Using block disposes the reader on every path.
    ''' </summary>
    Private Shared Function TryReadFrom(ByVal reader As XmlDictionaryReader, ByVal objectType As Type) As Object
        Using reader
            Try
                Dim cs As New DataContractSerializer(objectType)
                If cs.IsStartObject(reader) Then
                    Return cs.ReadObject(reader)
                End If
                cs = Nothing
            Catch sx As SerializationException
            End Try
            Try
                Dim x As New XmlSerializer(objectType)
                If x.CanDeserialize(reader) Then
                    Return x.Deserialize(reader)
                End If
                x = Nothing
            Catch xx As XmlException
            End Try
            reader.Close()
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the file as text XML first and, if that yields Nothing, reopens it and tries the
    ''' binary format. Default reader quotas apply. Any exception, such as a missing file, is
    ''' caught, and the function falls through to the default False.
    ''' </summary>
    Public Shared Function TryReadXml(Of T)(ByVal xmlFileName As String, ByRef returnObject As T) As Boolean
        Dim x As Object = Nothing
        Dim quotas As New XmlDictionaryReaderQuotas
        Dim returnType As Type = GetType(T)
        Try
            Using fs As FileStream = New FileStream(xmlFileName, FileMode.Open)
                Using r1 As XmlDictionaryReader = XmlDictionaryReader.CreateTextReader(fs, quotas)
                    x = TryReadFrom(r1, returnType)
                End Using
            End Using
            If x Is Nothing Then
                Using fs As FileStream = New FileStream(xmlFileName, FileMode.Open)
                    Using r2 As XmlDictionaryReader = XmlDictionaryReader.CreateBinaryReader(fs, quotas)
                        x = TryReadFrom(r2, returnType)
                    End Using
                End Using
            End If
            ' DirectCast throws when the read object is not a T, and the Catch then turns that
            ' into False.
            returnObject = If(x Is Nothing, CType(Nothing, T), DirectCast(x, T))
            Return (returnObject IsNot Nothing)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as the overload above; the only difference is the MaxStringContentLength quota
    ''' applied to both the text and the binary reader.
    ''' </summary>
    Public Shared Function TryReadXml(Of T)(ByVal xmlFileName As String, ByRef returnObject As T, ByVal maxStringContentLength As Integer) As Boolean
        Dim x As Object = Nothing
        Dim quotas As New XmlDictionaryReaderQuotas With {.MaxStringContentLength = maxStringContentLength}
        Dim returnType As Type = GetType(T)
        Try
            Using fs As FileStream = New FileStream(xmlFileName, FileMode.Open)
                Using r1 As XmlDictionaryReader = XmlDictionaryReader.CreateTextReader(fs, quotas)
                    x = TryReadFrom(r1, returnType)
                End Using
            End Using
            If x Is Nothing Then
                Using fs As FileStream = New FileStream(xmlFileName, FileMode.Open)
                    Using r2 As XmlDictionaryReader = XmlDictionaryReader.CreateBinaryReader(fs, quotas)
                        x = TryReadFrom(r2, returnType)
                    End Using
                End Using
            End If
            returnObject = If(x Is Nothing, CType(Nothing, T), DirectCast(x, T))
            Return (returnObject IsNot Nothing)
        Catch ex As Exception
        End Try
    End Function

End Class
