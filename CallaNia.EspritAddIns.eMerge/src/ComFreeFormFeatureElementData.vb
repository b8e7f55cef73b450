' Snapshots one element of a free-form feature in a serializable form and writes its editable
' settings back. AssignFrom records which kind of object the element refers to: either a solid
' entity with its identity and optional parent body tag, or a graphic object with its key. It also
' records the allowances, the surface-normal flag and the element type. CopyTo returns only the
' custom properties, the surface-normal flag, the allowances and the type. Readable descriptions
' are computed from enumeration values for display.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports Esprit
Imports EspritConstants
Imports EspritFeatures
Imports EspritProperties
Imports EspritSolids

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class ComFreeFormFeatureElementData
    Inherits SerializableDataWrapper(Of IComFreeFormFeatureElement, ComFreeFormFeatureElementData)

  <Browsable(False)>
  <DataMember()>
  Public CustomProperties As CustomPropertiesData

  ''' <summary>
  ''' Integer copy of whichever type was recorded, either the solid entity type or the graphic
  ''' object type; it stays 0 when the object is neither.
  ''' </summary>
  <Browsable(False)>
  <DataMember()>
  Public ElementObjectType As Integer

  ''' <summary>
  ''' The description fields are not data members, so code fills them rather than the serializer.
  ''' </summary>
  Private _GraphicObjectTypeDescription As String
  Private _TypeDescription As String

#Region "Public Constructors"

  Public Sub New()
    ' for serialization
  End Sub

  Public Sub New(comFreeFormFeatureElement As IComFreeFormFeatureElement)

    AssignFrom(comFreeFormFeatureElement)

  End Sub

#End Region ' Public Constructors

#Region "Public Overrides Sub AssignFrom(comFreeFormFeatureElement As IComFreeFormFeatureElement)"

  Public Overrides Sub AssignFrom(comFreeFormFeatureElement As IComFreeFormFeatureElement)

    With comFreeFormFeatureElement

      CustomProperties = New CustomPropertiesData(.CustomProperties)
      IsSurfaceNormalReversed = .IsSurfaceNormalReversed

      Dim graphicObject As GraphicObject = Nothing
      Dim solidEntity As SolidEntity = Nothing

      ' Solid entities are tested first, so an object that passes both tests is recorded as a
      ' solid. If neither test passes, no identity fields are set.
      If SolidEntityUtilities.IsSolidEntity(.Object, solidEntity) Then
        SolidEntityType = solidEntity.Type
        ElementObjectType = SolidEntityType
        SolidEntityIdentity = solidEntity.Identity

        Dim solidBodyParent As SolidBody = Nothing
        ' The parent tag is recorded only when a parent body exists. Otherwise it stays Nothing
        ' and, with EmitDefaultValue off, is left out of the serialized output.
        If SolidEntityUtilities.HasSolidBodyParent(solidEntity, solidBodyParent) Then
          Me.SolidBodyParentTag = solidBodyParent.Tag
        End If
      ElseIf GraphicObjectUtilities.IsGraphicObject(.Object, graphicObject) Then
        Me.GraphicObjectType = graphicObject.GraphicObjectType
        Me._GraphicObjectTypeDescription = EnumDescriptions.GetGraphicObjectTypeDesctription(Me.GraphicObjectType)
        Me.GraphicObjectKey = graphicObject.Key
        ElementObjectType = Me.GraphicObjectType
      End If

      FloorAllowance = .FloorAllowance
      WallAllowance = .WallAllowance
      Type = .Type
      Me._TypeDescription = EnumDescriptions.GetFreeFormElementTypeDescription(.Type)

    End With

  End Sub
#End Region ' Public Overrides Sub AssignFrom(comFreeFormFeatureElement As IComFreeFormFeatureElement)

#Region "Public Overrides Sub CopyTo(ByRef comFreeFormFeatureElement As IComFreeFormFeatureElement)"

  Public Overrides Sub CopyTo(ByRef comFreeFormFeatureElement As IComFreeFormFeatureElement)

    With comFreeFormFeatureElement

      ' Only these settings flow back to the target. The graphic key, solid identity and parent
      ' tag are kept for reference and are never written.
      CustomProperties.CopyTo(.CustomProperties)
      .IsSurfaceNormalReversed = IsSurfaceNormalReversed
      .FloorAllowance = FloorAllowance
      .WallAllowance = WallAllowance
      .Type = Type

    End With
  End Sub

#End Region ' Public Overrides Sub CopyTo(ByRef comFreeFormFeatureElement As IComFreeFormFeatureElement)

  ''' <summary>
  ''' The serializer does not run constructors or AssignFrom, so the type description is rebuilt
  ''' here from the deserialized Type.
  ''' </summary>
  <OnDeserialized()>
  Protected Sub OnDeserialized(context As StreamingContext)

    Me._TypeDescription = EnumDescriptions.GetFreeFormElementTypeDescription(Me.Type)

  End Sub

#Region "Public Properties"

  ''' <summary>
  ''' Members marked EmitDefaultValue False are omitted when they hold their default. A graphic
  ''' element's snapshot therefore carries no solid fields, and a solid element's snapshot carries
  ''' no graphic key.
  ''' </summary>
  <Browsable(False)>
  <DataMember(EmitDefaultValue:=False, IsRequired:=False)>
  Public Property GraphicObjectType As espGraphicObjectType

  ''' <summary>
  ''' Read-only display text, set only by the graphic branch of AssignFrom.
  ''' </summary>
  <DisplayNameResource("GraphicObjectType", False)>
  Public ReadOnly Property GraphicObjectTypeDescription As String
    Get
      Return _GraphicObjectTypeDescription
    End Get
  End Property

  <DataMember(EmitDefaultValue:=False, IsRequired:=False)>
  <DisplayNameResource("GraphicObjectKey", False)>
  Public Property GraphicObjectKey As String

  <DataMember()>
  <DisplayNameResource("IsSurfaceNormalReversed", False)>
  Public Property IsSurfaceNormalReversed As Boolean

  <DataMember(EmitDefaultValue:=False, IsRequired:=False)>
  <DisplayNameResource("SolidEntityIdentity", False)>
  Public Property SolidEntityIdentity As Integer

  <DataMember(EmitDefaultValue:=False, IsRequired:=False)>
  <DisplayNameResource("SolidEntityType", False)>
  Public Property SolidEntityType As EspritSolids.SolidEntityType

  <DataMember(EmitDefaultValue:=False, IsRequired:=False)>
  <DisplayNameResource("SolidBodyParentTag", False)>
  Public Property SolidBodyParentTag As Integer?

  <DataMember(EmitDefaultValue:=False, IsRequired:=False)>
  <DisplayNameResource("SolidParentKey", False)>
  Public Property SolidParentKey As String

  <Browsable(False)>
  <DataMember()>
  Public Property Type As EspritConstants.espFreeFormElementType

  <DisplayNameResource("Type", False)>
  Public ReadOnly Property TypeDescription As String
    Get
      Return _TypeDescription
    End Get
  End Property

  <DataMember()>
  <DisplayNameResource("FloorAllowance", False)>
  Public Property FloorAllowance As Double

  <DataMember()>
  <DisplayNameResource("WallAllowance", False)>
  Public Property WallAllowance As Double

#End Region ' Public Properties

End Class
