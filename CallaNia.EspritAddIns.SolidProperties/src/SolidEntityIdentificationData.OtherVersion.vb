' Records an entity's Identity, Name and Tag when SetIdentification runs and keeps a reference to
' the entity. The tag-only constructor fills in Tag alone and leaves the entity, identity and name
' unset. TryGetEntity hands back the stored entity only if it is of the requested type.
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
Public Class SolidEntityIdentificationData
	Implements ISolidEntityIdentification, ISolidEntityIdentificationData

#Region "Private Data"

	Private _entity As ISolidEntity

	Friend Sub SetIdentification(entity As ISolidEntity, solidSession As ISolidSession)
		_entity = entity
		' Identity and Name are copied at this moment and are not re-read if the entity changes
		' later.
		_Identity = entity.Identity
		_Name = entity.Name
		' The tag is taken from the session, not from the entity itself.
		_Tag = solidSession.GetTag(entity)
	End Sub

#End Region

#Region "Constructors & Destructor"

	Friend Sub New(tag As Integer)
		Me.New
		Me.Tag = tag
	End Sub

	Friend Sub New(entity As ISolidEntity, solidSession As ISolidSession)
		Me.New
		SetIdentification(entity, solidSession)
	End Sub

	Friend Sub New()
	End Sub

#End Region

#Region "Public Properties"
	''' <summary>
	''' Returns this object itself, so callers holding an ISolidEntityIdentification reach the same
	''' instance.
	''' </summary>
	Public Overridable ReadOnly Property Identification As SolidEntityIdentificationData Implements ISolidEntityIdentification.Identification
		Get
			Return Me
		End Get
	End Property


	Public ReadOnly Property Identity As Integer Implements ISolidEntityIdentificationData.Identity

	Public ReadOnly Property Name As String Implements ISolidEntityIdentificationData.Name


	Public ReadOnly Property Tag As Integer Implements ISolidEntityIdentification.Tag, ISolidEntityIdentificationData.Tag
#End Region

#Region "Public Methods"

	Friend Function TryGetEntity(Of T As {Class, ISolidEntity})() As T
		' Gives Nothing if no entity was stored or if it is not a T, so a body lookup on a face
		' entity yields Nothing instead of failing.
		Return If(TypeOf _entity Is T, TryCast(_entity, T), Nothing)
	End Function

	Public Overrides Function ToString() As String
		Return $"{MyBase.ToString}; Name: {Name}, Tag: {Tag}"
	End Function
#End Region

End Class
End Namespace
