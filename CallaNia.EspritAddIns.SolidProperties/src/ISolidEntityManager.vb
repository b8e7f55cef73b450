' Declares a lookup for solid entities of type T and their TData records, either by entity or by
' integer tag.
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
Public Interface ISolidEntityManager(Of T As {Class, ISolidEntity}, TData As {ISolidEntityData(Of T), New})

	Function GetData(entity As T) As TData
	Function TryGetEntity(tag As Integer) As T
	Function TryGetEntityData(tag As Integer, ByRef returnEntity As T, ByRef returnData As TData) As Boolean

End Interface
End Namespace
