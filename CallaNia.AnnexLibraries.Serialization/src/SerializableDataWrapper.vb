Imports System.Runtime.Serialization

''' <summary>
''' Base of the data-contract wrappers: a serializable copy of a T that is read with AssignFrom and
''' written back with CopyTo.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public MustInherit Class SerializableDataWrapper(Of T, TdataWrapper As {New, IDataWrapper(Of T)})
    Implements IDataWrapper(Of T)

    Public MustOverride Sub AssignFrom(sourceObject As T) Implements IDataWrapper(Of T).AssignFrom
    Public MustOverride Sub CopyTo(ByRef destinationObject As T) Implements IDataWrapper(Of T).CopyTo
End Class

''' <summary>
''' A wrapper for a type that has a parameterless constructor, so a new T can be made from it.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public MustInherit Class SerializableDataWrapperConstructibleData(Of T As New, TdataWrapper As {New, IDataWrapperConstructibleData(Of T)})
    Inherits SerializableDataWrapper(Of T, TdataWrapper)
    Implements IDataWrapperConstructibleData(Of T)

    Public Function CopyToNew() As T Implements IDataWrapperConstructibleData(Of T).CopyToNew
        Dim d As New T
        CopyTo(d)
        Return d
    End Function
End Class

''' <summary>
''' The data-contract twin of XmlDataWrapperSerializer: it holds the wrapper in SerializableData and
''' is written with the DataContractSerializer.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public MustInherit Class DataContractDataWrapperSerializer(Of T, TdataWrapper As {New, IDataWrapper(Of T)}, Tserializer As {New, DataContractDataWrapperSerializer(Of T, TdataWrapper, Tserializer)})

    <DataMember>
    Public Property SerializableData As TdataWrapper

End Class
