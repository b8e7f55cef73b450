' Captures a hole feature from the Esprit COM object model as a plain data object that the
' DataContract serializer can write and read back. AssignFrom reads every hole value into the
' properties below, including the custom properties, the hole items, the normal vector and the
' hole point. Each nested COM object is wrapped in its own data class, so the whole tree becomes
' serializable. CopyToNew goes the other way and builds a new COM hole from the stored values.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritFeatures
Imports System.Runtime.Serialization
Imports EspritProperties
Imports EspritGeometryBase
Imports System.ComponentModel

''' <summary> 
''' No members in this class are Marshal safe. All members are Marshal data.
''' </summary>
<DataContract(Namespace:="http://www.camaddins.example/xmlns")>
Partial Public Class ComFeatureHoleData
    Inherits SerializableDataWrapper(Of ComFeatureHole, ComFeatureHoleData)
    ''' <summary>
    ''' Leaves every number at zero, ThroughAll False, and the object properties, HoleItems
    ''' included, as Nothing.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(comFeatureHole As ComFeatureHole)
        AssignFrom(comFeatureHole)
    End Sub
    Public Overrides Sub AssignFrom(comFeatureHole As ComFeatureHole)
        With comFeatureHole
            Me.BoreDepth = .BoreDepth
            Me.BoreDiameter = .BoreDiameter
            Me.BottomAngleDeg = .BottomAngleDeg
            Me.ChamferAngleDeg = .ChamferAngleDeg
            Me.ChamferDiameter = .ChamferDiameter
            ' A hole without custom properties leaves CustomProperties as it was, so on a fresh
            ' instance it stays Nothing.
            If .CustomProperties IsNot Nothing Then
                Me.CustomProperties = New CustomPropertiesData(.CustomProperties)
            End If
            Me.HeadClearance = .HeadClearance
            Me.HoleDepth = .HoleDepth
            Me.HoleDiameter = .HoleDiameter
            ' Each hole item is cast to IComFeatureHoleItem, which throws if an element does not
            ' implement it, and is wrapped in its own ComFeatureHoleItemData. ToList builds a new
            ' list, so later changes to the COM collection do not show here.
            Me.HoleItems = .HoleItems.Cast(Of IComFeatureHoleItem).[Select](Function(h) New ComFeatureHoleItemData(h)).ToList
            Me.HoleNormal = New ComVectorData(.HoleNormal)
            Me.HolePoint = New ComPointData(.HolePoint, Nothing)
            Me.MajorDiameter = .MajorDiameter
            Me.MinorDiameter = .MinorDiameter
            Me.ThreadDepth = .ThreadDepth
            Me.ThreadDiameter = .ThreadDiameter
            Me.ThreadPitch = .ThreadPitch
            Me.ThroughAll = .ThroughAll
            Me.Type = .Type
        End With
    End Sub
    ''' <summary>
    ''' Creates a new COM hole object and fills it through CopyTo, so the caller gets a fresh
    ''' feature instead of overwriting an existing one.
    ''' </summary>
    Public Function CopyToNew() As ComFeatureHole
        Dim fh As ComFeatureHole = New ComFeatureHoleClass
        CopyTo(fh)
        Return fh
    End Function
    <DataMember> Public Property BoreDepth As Double
    <DataMember> Public Property BoreDiameter As Double
    <DataMember> Public Property BottomAngleDeg As Double
    <DataMember> Public Property ChamferAngleDeg As Double
    <DataMember> Public Property ChamferDiameter As Double
    <DataMember, Browsable(False)> Public Property CustomProperties As CustomPropertiesData
    <DataMember> Public Property HeadClearance As Double
    <DataMember> Public Property HoleDepth As Double
    <DataMember> Public Property HoleDiameter As Double
    <DataMember> Public Property HoleItems As List(Of ComFeatureHoleItemData)
    <DataMember> Public Property HoleNormal As ComVectorData
    <DataMember> Public Property HolePoint As ComPointData
    <DataMember> Public Property MajorDiameter As Double
    <DataMember> Public Property MinorDiameter As Double
    <DataMember> Public Property ThreadDepth As Double
    <DataMember> Public Property ThreadDiameter As Double
    <DataMember> Public Property ThreadPitch As Double
    <DataMember> Public Property ThroughAll As Boolean
    <DataMember, DisplayNameResource("Type", False)> Public Property Type As espFeatureHoleType
End Class
