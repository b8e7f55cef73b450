''' <summary>
''' This class implements just what it says. It can be used
''' as a serializable wrapper for a type (T).
''' </summary>
''' <remarks></remarks>
<Serializable>
Public MustInherit Class XmlDataWrapperSerializer(Of T, TdataWrapper As {New, IDataWrapper(Of T)}, Tserializer As {New, ISelfSerializingXmlSerializer(Of TdataWrapper)})
    Inherits XmlSelfSerializing(Of TdataWrapper)

    ''' <summary>
    ''' SerializableData must be assigned before these calls, since they go straight to it.
    ''' </summary>
    Public Sub AssignFrom(ByVal sourceObject As T)
        Me.SerializableData.AssignFrom(sourceObject)
    End Sub
    Public Sub CopyTo(ByVal destinationObject As T)
        Me.SerializableData.CopyTo(destinationObject)
    End Sub
    ''' <summary>
    ''' The constructor of Tserializer must create SerializableData, because AssignFrom is called on
    ''' it directly.
    ''' </summary>
    Public Shared Function CreateFrom(ByVal sourceObject As T) As Tserializer
        Dim s As Tserializer = Activator.CreateInstance(Of Tserializer)
        s.SerializableData.AssignFrom(sourceObject)
        Return s
    End Function
    ''' <summary>
    ''' destinationObject is passed ByVal, so only changes CopyTo makes to its contents reach the
    ''' caller. A failed read returns False, the Boolean default.
    ''' </summary>
    Public Shared Function Open(ByVal fileName As String, ByVal destinationObject As T) As Boolean
        Dim s As TdataWrapper = Nothing
        If TryReadFrom(fileName, s) Then
            s.CopyTo(destinationObject)
            Return True
        End If
    End Function

End Class

''' <summary>
''' This class wraps a type that has a paramterless constructor
''' </summary>
''' <remarks></remarks>
<Serializable>
Public MustInherit Class XmlDataWrapperConstructibleDataSerializer(Of T As New, TdataWrapper As {New, IDataWrapperConstructibleData(Of T)}, Tserializer As {New, ISelfSerializingXmlSerializer(Of TdataWrapper)})
    Inherits XmlDataWrapperSerializer(Of T, TdataWrapper, Tserializer)

    ''' <summary>
    ''' d goes to CopyTo ByVal, so the wrapper must fill it in place; any object the wrapper assigns
    ''' in its place is not returned.
    ''' </summary>
    Public Function CopyToNew() As T
        Dim d As New T
        MyBase.CopyTo(d)
        Return d
    End Function
End Class
