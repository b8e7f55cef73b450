Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
''' <summary>
''' Read-only access to an entity's identification record and an integer tag; the interface declares
''' no setters.
''' </summary>
Public Interface ISolidEntityIdentification
	''' <summary>
	''' SolidEntityIdentificationData returns itself here, not a copy.
	''' </summary>
	ReadOnly Property Identification As SolidEntityIdentificationData
	ReadOnly Property Tag As Integer
End Interface

''' <summary>
''' Read-only identity, name and tag of a solid entity; implementers decide how each value is
''' supplied.
''' </summary>
Public Interface ISolidEntityIdentificationData
	ReadOnly Property Identity As Integer
	ReadOnly Property Name As String
	ReadOnly Property Tag As Integer
End Interface

End Namespace
