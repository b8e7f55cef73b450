' Read-only holder for a solid entity's identity, name and tag, shown in the property grid as an
' expandable group. The constructor fixes all three values, and the properties only read them.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidEntityIdentificationData
  Implements ISolidEntityIdentificationData

  ''' <summary>
  ''' The name may be Nothing for an unnamed entity, because SetEntity passes the result of a
  ''' null-conditional conversion.
  ''' </summary>
  Public Sub New(identity As Integer, name As String, tag As Integer)
    _Identity = identity
    _Name = name
    _Tag = tag
  End Sub

  <DisplayNameResource(NameOf(My.Resources.Identity))>
  Public ReadOnly Property Identity As Integer Implements ISolidEntityIdentificationData.Identity
    Get
      Return _Identity
    End Get
  End Property
  Private _Identity As Integer

  <DisplayNameResource(NameOf(My.Resources.Name))>
  Public ReadOnly Property Name As String Implements ISolidEntityIdentificationData.Name
    Get
      Return _Name
    End Get
  End Property
  Private _Name As String

  ''' <summary>
  ''' This is the key TryGetEntity uses to find the entity in the session again.
  ''' </summary>
  <DisplayNameResource(NameOf(My.Resources.Tag))>
  Public ReadOnly Property Tag As Integer Implements ISolidEntityIdentificationData.Tag
    Get
      Return _Tag
    End Get
  End Property
  Private _Tag As Integer

End Class
End Namespace
