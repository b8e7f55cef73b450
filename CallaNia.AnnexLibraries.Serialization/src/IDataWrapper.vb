''' <summary>
''' Classes that implement this interface can be wrappers for T, where T doesn't have to be serializable or settable
''' This is usefull for data wrapper classes that serialize properties from objects that can't ordinarily have these properties serialized.
''' </summary>
''' <typeparam name="T"></typeparam>
Public Interface IDataWrapper(Of T)
    Sub AssignFrom(sourceObject As T)
    ''' <summary>
    ''' ByRef lets an implementation replace destinationObject. The callers in
    ''' XmlDataWrapperSerializer pass their own copy, so only in-place changes reach their callers.
    ''' </summary>
    Sub CopyTo(ByRef destinationObject As T)
End Interface

''' <summary>
''' Classes that implement this interface can be wrappers for T, where T doesn't have to be serializable or settable
''' This is usefull for data wrapper classes that serialize properties from objects that can't ordinarily have these properties serialized.
''' </summary>
''' <typeparam name="T"></typeparam>
Public Interface IDataWrapperConstructibleData(Of T As New)
    Inherits IDataWrapper(Of T)
    ''' <summary>
    ''' Returns a new T filled from the wrapper; the New constraint lets implementations construct
    ''' it.
    ''' </summary>
    Function CopyToNew() As T
End Interface
