Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
''' <summary>
''' Common view of the data held for a body, face, loop, edge or vertex, whatever its entity type.
''' </summary>
Public Interface ISolidEntityData
	Inherits ISolidEntityIdentification
	ReadOnly Property Type As SolidEntityType

	' Providing a method to refresh entity data here, instead of only a get property,
	' allows for any lazy caching of data that may be expensive to calculate to be done ahead of time
	' (with a progress dialog, etc.), allowing for the data property calls to be fast.
	Sub Refresh(displayOptions As SolidPropertyOptions)

	' Need to treat global bounding box differently since we actually return transformed data,
	' storing that as a property would cause an unreasonable amount of computation everytime an entity changed
	' as its parent occurrence is transformed.  An easier solution is to just compute this on the fly.
	Function GetBoundingBoxGlobal(matrix As IComMatrix) As IComPoint()

End Interface

''' <summary>
''' T must be a reference type so that TryGetEntity can return Nothing when no entity of that type
''' is bound.
''' </summary>
Public Interface ISolidEntityData(Of T As {Class, ISolidEntity})
	Inherits ISolidEntityData

	Sub SetEntity(solidEntity As T, solidSession As ISolidSession)
	Function TryGetEntity() As T

End Interface
End Namespace
