' Holds identification for a solid body and implements the entity-data contract for bodies.
' Nothing is cached, so Refresh does nothing. The global bounding box is computed on each call
' from the body's BoundingBox points transformed by the given matrix.
Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
Friend Class SolidBodyData
	Inherits SolidEntityIdentificationData
	Implements ISolidEntityData(Of ISolidBody)

#Region "Constructors & Destructor"

	''' <summary>
	''' No entity is stored here, so TryGetEntity, and with it GetBoundingBoxGlobal, returns
	''' Nothing.
	''' </summary>
	Friend Sub New(Tag As Integer)
		MyBase.New(Tag)
	End Sub

	Friend Sub New(body As ISolidBody, solidSession As ISolidSession)
		MyBase.New(body, solidSession)
	End Sub

#End Region

#Region "Public Properties"

	Public ReadOnly Property Type As SolidEntityType Implements ISolidEntityData.Type
		Get
			Return SolidEntityType.solBody
		End Get
	End Property

#End Region

#Region "Public Methods"
	Public Overridable Function GetBoundingBoxGlobal(matrix As IComMatrix) As IComPoint() Implements ISolidEntityData.GetBoundingBoxGlobal

		Dim solid As ISolidBody = TryGetEntity()

		' The null-conditional operators give Nothing rather than an exception when no body is
		' held or it has no bounding box.
		Return solid?.BoundingBox?.GetPoints(matrix)

	End Function
	Public Sub Refresh(displayOptions As SolidPropertyOptions) Implements ISolidEntityData.Refresh
		' no local cached data, so do nothing
	End Sub

	Public Sub SetEntity(solidEntity As ISolidBody, solidSession As ISolidSession) Implements ISolidEntityData(Of ISolidBody).SetEntity
		SetIdentification(solidEntity, solidSession)
	End Sub

	Public Function TryGetEntity() As ISolidBody Implements ISolidEntityData(Of ISolidBody).TryGetEntity
		Return MyBase.TryGetEntity(Of ISolidBody)()
	End Function

#End Region

End Class
End Namespace
