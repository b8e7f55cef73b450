' Wraps a feature object and its elements as data contracts so they can be serialized and
' restored. AssignFrom reads each feature member into a field, and wraps the bridges and both lead
' points in their own data classes. CopyTo writes the fields back and builds new bridge and point
' objects through CopyToNew. The overload constructor runs AssignFrom at once. The parameterless
' one leaves every field unset for the serializer to fill.
Imports EspritFeatures
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization
Imports EspritConstants

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class ComFeatureData
  Inherits SerializableDataWrapperConstructibleData(Of ComFeatureClass, ComFeatureData)

  <DataMember>
  Public Bridges As ComBridgesData

  <DataMember>
  Public CustomProperties As Object

  <DataMember>
  Public CutSide As espOffsetSide

  <DataMember>
  Public FeatureType As geoFeatureType

  <DataMember>
  Public LeadInPoint As ComPointData

  <DataMember>
  Public LeadOutPoint As ComPointData

  <DataMember>
  Public MaterialRemoval As espMaterialRemoval

  <DataMember>
  Public Name As String

  <DataMember>
  Public WorkCoordinateNumber As Integer

  <DataMember>
  Public WorkPlaneNumber As Integer

  Public Sub New()

  End Sub

  Public Sub New(comFeature As ComFeatureClass)
    AssignFrom(comFeature)
  End Sub

  ''' <summary>
  ''' Custom properties and the enum-typed members are taken as they are; only the bridges and the
  ''' two lead points get wrapper objects.
  ''' </summary>
  Public Overrides Sub AssignFrom(comFeature As ComFeatureClass)
    With comFeature
      Bridges = New ComBridgesData(.Bridges)
      CustomProperties = .CustomProperties
      CutSide = .CutSide
      FeatureType = .FeatureType
      LeadInPoint = New ComPointData(.LeadInPoint, Nothing)
      LeadOutPoint = New ComPointData(.LeadOutPoint, Nothing)
      MaterialRemoval = .MaterialRemoval
      Name = .Name
      WorkCoordinateNumber = .WorkCoordinateNumber
      WorkPlaneNumber = .WorkPlaneNumber
    End With
  End Sub

  ''' <summary>
  ''' Bridges, LeadInPoint and LeadOutPoint must be set, because CopyToNew is called on each. After
  ''' the parameterless constructor they stay Nothing until they are assigned or deserialized.
  ''' </summary>
  Public Overrides Sub CopyTo(ByRef comFeature As ComFeatureClass)
    With comFeature
      .Bridges = Bridges.CopyToNew()
      .CustomProperties = CustomProperties
      .CutSide = CutSide
      .FeatureType = FeatureType
      .LeadInPoint = LeadInPoint.CopyToNew()
      .LeadOutPoint = LeadOutPoint.CopyToNew()
      .MaterialRemoval = MaterialRemoval
      .Name = Name
      .WorkCoordinateNumber = WorkCoordinateNumber
      .WorkPlaneNumber = WorkPlaneNumber
    End With
  End Sub
End Class

''' <summary>
''' The element counterpart keeps only the custom properties and the marker, read by AssignFrom and
''' written back by CopyTo.
''' </summary>
<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class ComFeatureElementData
  Inherits SerializableDataWrapper(Of ComFeatureElement, ComFeatureElementData)

  <DataMember>
  Public CustomProperties As Object

  <DataMember>
  Public Marker As geoFeatureMarker

  Public Sub New()

  End Sub


  Public Sub New(comFeatureElement As ComFeatureElement)
    AssignFrom(comFeatureElement)
  End Sub

  Public Overrides Sub AssignFrom(comFeatureElement As ComFeatureElement)
    With comFeatureElement
      CustomProperties = .CustomProperties
      Marker = .Marker
    End With
  End Sub

  Public Overrides Sub CopyTo(ByRef comFeatureElement As ComFeatureElement)
    With comFeatureElement
      .CustomProperties = CustomProperties
      .Marker = Marker
    End With
  End Sub
End Class
