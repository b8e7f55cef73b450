' Non-generic base for the displayed solid entity records. It holds the identification, tag and
' type that subclasses fill in, and it declares the bounding box and refresh members that each
' subclass must supply.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
Public MustInherit Class SolidEntityData
  Implements ISolidEntityData

  <DisplayNameResource(NameOf(My.Resources.Identification))>
  Public ReadOnly Property Identification As SolidEntityIdentificationData Implements ISolidEntityIdentification.Identification
    Get
      Return _Identification
    End Get
  End Property
  ''' <summary>
  ''' Protected so that SetEntity in the generic subclass can assign it.
  ''' </summary>
  Protected _Identification As SolidEntityIdentificationData


  ''' <summary>
  ''' Hidden from the grid. When set by SetEntity, it holds the same value as Identification.Tag.
  ''' </summary>
  <Browsable(False)>
  Public ReadOnly Property Tag As Integer Implements ISolidEntityData.Tag
    Get
      Return _Tag
    End Get
  End Property
  Protected _Tag As Integer

  <Browsable(False)>
  Public ReadOnly Property Type As SolidEntityType Implements ISolidEntityData.Type
    Get
      Return _Type
    End Get
  End Property
  Protected _Type As SolidEntityType

  ''' <summary>
  ''' The generic subclass implements this by measuring the entity against the matrix and then
  ''' manipulating the resulting points with that same matrix.
  ''' </summary>
  Public MustOverride Function GetBoundingBoxGlobal(matrix As IComMatrix) As IComPoint() Implements ISolidEntityData.GetBoundingBoxGlobal

  Public MustOverride ReadOnly Property BoundingBox As BoundingBoxData

  Public MustOverride Sub Refresh(displayOptions As SolidPropertyOptions) Implements ISolidEntityData.Refresh

  Protected Sub New()
  End Sub

End Class
End Namespace
