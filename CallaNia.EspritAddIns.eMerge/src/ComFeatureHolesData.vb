' Captures the settings and holes of a hole feature in a serializable snapshot and writes them
' back. AssignFrom reads each setting from the live object. It wraps the points, the plane matrix
' and the custom properties in their own data classes, and wraps each hole in a
' ComFeatureHoleData. CopyTo reverses that path: it hands nested values to each wrapper's CopyTo
' and replaces the whole hole set at once. Sorting and strategy choices are kept as plain Integer
' values.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritFeatures
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritProperties

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class ComFeatureHolesData
    Inherits SerializableDataWrapper(Of IComFeatureHoles, ComFeatureHolesData)

#Region "Public Constructors"

  ''' <summary>
  ''' Leaves every property at its default, with the object-valued ones Nothing, until AssignFrom or
  ''' deserialization fills them.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(comFeatureHoles As IComFeatureHoles)

    AssignFrom(comFeatureHoles)

  End Sub

#End Region ' Public Constructors

#Region "Public Overrides Sub AssignFrom(comFeatureHoles As IComFeatureHoles)"

  Public Overrides Sub AssignFrom(comFeatureHoles As IComFeatureHoles)

    With comFeatureHoles
      ' A nested value is wrapped only when the source has one; otherwise the property keeps its
      ' current value, which is Nothing on a new instance.
      If .ByLengthSortingReferencePoint IsNot Nothing Then
        ByLengthSortingReferencePoint = New ComPointData(.ByLengthSortingReferencePoint, Nothing)
      End If
      ByLengthSortingType = .ByLengthSortingType
      CoordinateSortingByX = .CoordinateSortingByX
      If .CustomProperties IsNot Nothing Then
        CustomProperties = New CustomPropertiesData(.CustomProperties)
      End If
      If .FeaturePlane IsNot Nothing Then
        FeaturePlane = New ComMatrixData(.FeaturePlane)
      End If
      ' Builds a new list on every call, with one wrapper per hole, so an empty hole set gives an
      ' empty list. The typed From clause casts each element, so an element that is not a
      ' ComFeatureHole raises InvalidCastException.
      Holes = (From hole As ComFeatureHole In .GetHoles Select New ComFeatureHoleData(hole)).ToList
      Name = .Name
      OrderStrategy = .OrderStrategy
      SpiralSortingBandWidth = .SpiralSortingBandWidth
      If .SpiralSortingCenterPoint IsNot Nothing Then
        SpiralSortingCenterPoint = New ComPointData(.SpiralSortingCenterPoint, Nothing)
      End If
      SpiralSortingDirectionCW = .SpiralSortingDirectionCW
      SpiralSortingStartAngle = .SpiralSortingStartAngle
      ZigzagSortingBandWidth = .ZigzagSortingBandWidth
      ZigzagSortingStartCorner = .ZigzagSortingStartCorner
      ZigzagSortingType = .ZigzagSortingType
      ZigzagSortingVectorAngle1 = .ZigzagSortingVectorAngle1
      ZigzagSortingVectorAngle2 = .ZigzagSortingVectorAngle2
    End With

  End Sub
#End Region ' Public Overrides Sub AssignFrom(comFeatureHoles As IComFeatureHoles)

#Region "Public Overrides Sub CopyTo(ByRef comFeatureHoles As IComFeatureHoles)"

  Public Overrides Sub CopyTo(ByRef comFeatureHoles As IComFeatureHoles)

    With comFeatureHoles
      ' Each nested value is passed to its wrapper's own CopyTo together with the target's current
      ' member. It is skipped when this snapshot has none, which leaves the target's member as it
      ' was.
      If Me.ByLengthSortingReferencePoint IsNot Nothing Then
        Me.ByLengthSortingReferencePoint?.CopyTo(.ByLengthSortingReferencePoint)
      End If
      .ByLengthSortingType = Me.ByLengthSortingType
      .CoordinateSortingByX = Me.CoordinateSortingByX
      If Me.CustomProperties IsNot Nothing Then
        Me.CustomProperties.CopyTo(.CustomProperties)
      End If
      If Me.FeaturePlane IsNot Nothing Then
        Me.FeaturePlane.CopyTo(.FeaturePlane)
      End If
      ' Each hole becomes a fresh object and the set is handed over as one array, so the target's
      ' holes are replaced rather than merged.
      .SetHoles(Me.Holes.Select(Function(hole) hole.CopyToNew()).ToArray)
      .Name = Me.Name
      .OrderStrategy = Me.OrderStrategy
      .SpiralSortingBandWidth = Me.SpiralSortingBandWidth
      If Me.SpiralSortingCenterPoint IsNot Nothing Then
        Me.SpiralSortingCenterPoint.CopyTo(.SpiralSortingCenterPoint)
      End If
      .SpiralSortingDirectionCW = Me.SpiralSortingDirectionCW
      .SpiralSortingStartAngle = Me.SpiralSortingStartAngle
      .ZigzagSortingBandWidth = Me.ZigzagSortingBandWidth
      .ZigzagSortingStartCorner = Me.ZigzagSortingStartCorner
      .ZigzagSortingType = Me.ZigzagSortingType
      .ZigzagSortingVectorAngle1 = Me.ZigzagSortingVectorAngle1
      .ZigzagSortingVectorAngle2 = Me.ZigzagSortingVectorAngle2
    End With

  End Sub
#End Region ' Public Overrides Sub CopyTo(ByRef comFeatureHoles As IComFeatureHoles)

#Region "Public Properties"

  <DataMember()>
  Public Property ByLengthSortingReferencePoint As ComPointData

  ''' <summary>
  ''' Holds a sorting choice as a raw Integer, passed through unchanged in both directions.
  ''' </summary>
  <DataMember()>
  Public Property ByLengthSortingType As Integer

  <DataMember()>
  Public Property CoordinateSortingByX As Boolean

  ''' <summary>
  ''' Hidden from property grids but still serialized.
  ''' </summary>
  <Browsable(False)>
  <DataMember()>
  Public Property CustomProperties As CustomPropertiesData

  <DataMember()>
  Public Property FeaturePlane As ComMatrixData

  <Browsable(False)>
  <DataMember()>
  Public Property Holes As List(Of ComFeatureHoleData)

  <DataMember()>
  Public Property Name As String

  <DataMember()>
  Public Property OrderStrategy As Integer

  <DataMember()>
  Public Property SpiralSortingBandWidth As Double

  <DataMember()>
  Public Property SpiralSortingCenterPoint As ComPointData

  <DataMember()>
  Public Property SpiralSortingDirectionCW As Boolean

  <DataMember()>
  Public Property SpiralSortingStartAngle As Double

  <DataMember()>
  Public Property ZigzagSortingBandWidth As Double

  <DataMember()>
  Public Property ZigzagSortingStartCorner As Integer

  <DataMember()>
  Public Property ZigzagSortingType As Integer

  <DataMember()>
  Public Property ZigzagSortingVectorAngle1 As Double

  <DataMember()>
  Public Property ZigzagSortingVectorAngle2 As Double

#End Region ' Public Properties

End Class
