' Holds a serializable snapshot of an IPlane: its work flag, name, origin X/Y/Z and the U, V and W
' direction vectors. AssignFrom reads these values from a live plane and CopyTo writes them back.
' Merge-selection state is kept in a MergeSelectableBase that is created on first use.
' ToPlaneStructure builds an ESPPLANE from the stored coordinates once and returns that cached
' value afterwards.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Esprit
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex.PlaneUtilities
<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class PlaneData
	Inherits SerializableDataWrapper(Of IPlane, PlaneData)
	Implements IMergeSelectable

	Public Sub New()
	End Sub

	Public Sub New(ByVal plane As IPlane)
		AssignFrom(plane)
	End Sub

	''' <summary>
	''' Copies the work flag, name, origin and all nine U/V/W components; IsView is not read here,
	''' so it keeps whatever value it already held.
	''' </summary>
	Public Overloads Overrides Sub AssignFrom(ByVal plane As IPlane)
		With plane
			IsWork = .IsWork
			Name = .Name
			Ux = .Ux
			Uy = .Uy
			Uz = .Uz
			Vx = .Vx
			Vy = .Vy
			Vz = .Vz
			Wx = .Wx
			Wy = .Wy
			Wz = .Wz
			X = .X
			Y = .Y
			Z = .Z
		End With
	End Sub
	''' <summary>
	''' Writes back exactly the fields that AssignFrom reads; IsView is not written to the plane.
	''' </summary>
	Public Overloads Overrides Sub CopyTo(ByRef plane As IPlane)
		With plane
			.IsWork = IsWork
			.Name = Name
			.Ux = Ux
			.Uy = Uy
			.Uz = Uz
			.Vx = Vx
			.Vy = Vy
			.Vz = Vz
			.Wx = Wx
			.Wy = Wy
			.Wz = Wz
			.X = X
			.Y = Y
			.Z = Z
		End With
	End Sub
	#Region "Read/write properties"
	<DataMemberAttribute(), DisplayNameResource("IsView", False)> _
	Public Property IsView As Boolean
	<DataMemberAttribute(), DisplayNameResource("IsWork", False)> _
	Public Property IsWork As Boolean
	<DataMemberAttribute()> _
	<Browsable(False)> _
	Public Property Name As String
	<DataMemberAttribute(), DisplayNameResource("Ux", False)> _
	Public Property Ux As Double
	<DataMemberAttribute(), DisplayNameResource("Uy", False)> _
	Public Property Uy As Double
	<DataMemberAttribute(), DisplayNameResource("Uz", False)> _
	Public Property Uz As Double
	<DataMemberAttribute(), DisplayNameResource("Vx", False)> _
	Public Property Vx As Double
	<DataMemberAttribute(), DisplayNameResource("Vy", False)> _
	Public Property Vy As Double
	<DataMemberAttribute(), DisplayNameResource("Vz", False)> _
	Public Property Vz As Double
	<DataMemberAttribute(), DisplayNameResource("Wx", False)> _
	Public Property Wx As Double
	<DataMemberAttribute(), DisplayNameResource("Wy", False)> _
	Public Property Wy As Double
	<DataMemberAttribute(), DisplayNameResource("Wz", False)> _
	Public Property Wz As Double
	<DataMemberAttribute(), DisplayNameResource("X", False)> _
	Public Property X As Double
	<DataMemberAttribute(), DisplayNameResource("Y", False)> _
	Public Property Y As Double
	<DataMemberAttribute(), DisplayNameResource("Z", False)> _
	Public Property Z As Double
	#End Region

	#Region "IMergeSelectable Members"

	''' <summary>
	''' Created on first use because DataContractSerializer runs no constructors or field
	''' initializers, so the backing field is Nothing after deserialization; restoring
	''' ReferenceCount then creates the container through its setter.
	''' </summary>
	Private ReadOnly Property MergeSelectableContainer() As MergeSelectableBase
		Get
			If _MergeSelectableContainer Is Nothing Then
				_MergeSelectableContainer = New MergeSelectableBase()
			End If
			Return _MergeSelectableContainer
		End Get
	End Property
	Private _MergeSelectableContainer As MergeSelectableBase

	''' <summary>
	''' The merge key is the plane name, so planes with equal names produce equal keys.
	''' </summary>
	<CategoryResource("Attributes", False), DisplayNameResource("Name", False)> _
	Public ReadOnly Property Key() As String Implements IMergeSelectable.Key
		Get
			Return Name
		End Get
	End Property

	<CategoryResource("MergeStatus", False), DisplayNameResource("ReferenceCount", False)> _
	<DataMemberAttribute()> _
	<[ReadOnly](True)> <RefreshProperties(RefreshProperties.All)> _
	Public Property ReferenceCount() As Integer Implements IMergeSelectable.ReferenceCount
		Get
			Return MergeSelectableContainer.ReferenceCount
		End Get
		Set(ByVal value As Integer)
			MergeSelectableContainer.ReferenceCount = value
		End Set
	End Property

	<Browsable(False)> _
	<DataMemberAttribute()> _
	Public Property AutoSelected() As Boolean Implements IMergeSelectable.AutoSelected

	''' <summary>
	''' Not a data member, so selection state is not serialized, unlike ReferenceCount and
	''' AutoSelected.
	''' </summary>
	Public Property Selected() As Boolean Implements IMergeSelectable.Selected
		Get
			Return MergeSelectableContainer.Selected
		End Get
		Set(ByVal value As Boolean)
			MergeSelectableContainer.Selected = value
		End Set
	End Property

	#End Region

	Protected Friend Property ParentPackage() As eMergePackage Implements IMergeSelectable.ParentPackage
	''' <summary>
	''' Cache for ToPlaneStructure; it has no DataMember attribute, so it is not serialized and is
	''' rebuilt on the first call after deserialization.
	''' </summary>
	Private planeStructure As ESPPLANE?
	Public Function ToPlaneStructure() As ESPPLANE
		' Filled only once: later changes to X through Wz, or a new AssignFrom, do not reset it,
		' so the result reflects the coordinates at the first call.
		If Not planeStructure.HasValue Then 
			' create PlaneData as Structure
			planeStructure = GetPlaneStructure(X, Y, Z, Ux, Uy, Uz, Vx, Vy, Vz, Wx, Wy, Wz)
		End If
		Return planeStructure.Value 
	End Function

End Class
