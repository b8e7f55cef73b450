' Plain stand-in of the host CAM program's API (not the maker's code): the graphic objects of a
' document. Every object keeps what is set; simple geometric answers (ends, lengths, extremities)
' are computed from the stored values.

Imports EspritConstants

Namespace Esprit

  Partial Public Interface IGraphicObject
    Property Color As UInteger
    Property Grouped As Boolean
    ReadOnly Property CustomProperties As Global.EspritProperties.CustomProperties
    ReadOnly Property GraphicObjectType As espGraphicObjectType
    ReadOnly Property Key As String
    Property Layer As Layer
    Property LineType As espLineType
    Property LineWeight As espLineWeight
    ReadOnly Property Document As Document
  End Interface

  ''' <summary>What every object of a document has: key, layer, attributes (a solid line, as the host draws a new object) and custom properties.</summary>
  Partial Public Class GraphicObject
    Implements IGraphicObject

    Public Sub New()
      Me.New(espGraphicObjectType.espNull)
    End Sub

    Protected Sub New(graphicObjectType As espGraphicObjectType)
      _GraphicObjectType = graphicObjectType
    End Sub

    Public ReadOnly Property GraphicObjectType As espGraphicObjectType Implements IGraphicObject.GraphicObjectType
    Public Property Key As String = "" Implements IGraphicObject.Key
    Public Property Name As String = ""
    Public Property Document As Document Implements IGraphicObject.Document
    Public Property Layer As Layer Implements IGraphicObject.Layer
    Public Property Color As UInteger Implements IGraphicObject.Color
    Public Property LineType As espLineType = espLineType.espSolid Implements IGraphicObject.LineType
    Public Property LineWeight As espLineWeight Implements IGraphicObject.LineWeight
    Public Property Grouped As Boolean Implements IGraphicObject.Grouped
    Public Property GraphicsCollectionIndex As Integer Implements IGraphicObject.GraphicsCollectionIndex
    Public Property ComGraphicObject As Object
    Public ReadOnly Property CustomProperties As New Global.EspritProperties.CustomProperties() Implements IGraphicObject.CustomProperties

    ''' <summary>A copy of the object, not yet in any document.</summary>
    Friend Overridable Function Duplicate() As GraphicObject
      Dim copy = CType(MemberwiseClone(), GraphicObject)
      copy.Key = ""
      copy.Document = Nothing
      copy.Grouped = False
      Return copy
    End Function
  End Class

  Partial Public Interface IPoint
    ReadOnly Property Document As Document
    ReadOnly Property X As Double
    ReadOnly Property Y As Double
    ReadOnly Property Z As Double
  End Interface

  Partial Public Class Point
    Inherits GraphicObject
    Implements IPoint

    Public Sub New(x As Double, y As Double, z As Double)
      MyBase.New(espGraphicObjectType.espPoint)
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub

    Public Property X As Double Implements IPoint.X, Global.EspritGeometryBase.IComPoint.X
    Public Property Y As Double Implements IPoint.Y, Global.EspritGeometryBase.IComPoint.Y
    Public Property Z As Double Implements IPoint.Z, Global.EspritGeometryBase.IComPoint.Z

    Private ReadOnly Property IPoint_Document As Document Implements IPoint.Document
      Get
        Return Document
      End Get
    End Property
  End Class

  Partial Public Interface ISegment
  End Interface

  Partial Public Class Segment
    Inherits GraphicObject
    Implements ISegment

    Public Sub New(startPoint As Point, endPoint As Point)
      MyBase.New(espGraphicObjectType.espSegment)
      XStart = startPoint.X : YStart = startPoint.Y : ZStart = startPoint.Z
      XEnd = endPoint.X : YEnd = endPoint.Y : ZEnd = endPoint.Z
    End Sub

    Public Property XStart As Double
    Public Property YStart As Double
    Public Property ZStart As Double
    Public Property XEnd As Double
    Public Property YEnd As Double
    Public Property ZEnd As Double

    Public ReadOnly Property Length As Double
      Get
        Return Math.Sqrt((XEnd - XStart) ^ 2 + (YEnd - YStart) ^ 2 + (ZEnd - ZStart) ^ 2)
      End Get
    End Property

    Public Function Extremity(extremityType As espExtremityType) As Point
      If extremityType = espExtremityType.espExtremityStart Then Return New Point(XStart, YStart, ZStart) With {.Document = Document}
      If extremityType = espExtremityType.espExtremityEnd Then Return New Point(XEnd, YEnd, ZEnd) With {.Document = Document}
      Return New Point((XStart + XEnd) / 2, (YStart + YEnd) / 2, (ZStart + ZEnd) / 2) With {.Document = Document}
    End Function
  End Class

  ''' <summary>The normal (W = U x V) of an arc's or a circle's plane (a stand-in helper, not a host type).</summary>
  Partial Public Interface ICircularAxes
    ReadOnly Property Wx As Double
    ReadOnly Property Wy As Double
    ReadOnly Property Wz As Double
  End Interface

  ''' <summary>What arcs and circles share (a stand-in helper, not a host type): centre, U and V axes, W.</summary>
  Partial Public MustInherit Class CircularObject
    Inherits GraphicObject
    Implements ICircularAxes

    Protected Sub New(graphicObjectType As espGraphicObjectType)
      MyBase.New(graphicObjectType)
    End Sub

    Public Property CenterPoint As Point
    Public Property Ux As Double = 1
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double = 1
    Public Property Vz As Double

    Public ReadOnly Property Wx As Double Implements ICircularAxes.Wx
      Get
        Return Uy * Vz - Uz * Vy
      End Get
    End Property
    Public ReadOnly Property Wy As Double Implements ICircularAxes.Wy
      Get
        Return Uz * Vx - Ux * Vz
      End Get
    End Property
    Public ReadOnly Property Wz As Double Implements ICircularAxes.Wz
      Get
        Return Ux * Vy - Uy * Vx
      End Get
    End Property
  End Class

  Partial Public Interface IArc
    Inherits ICircularAxes
    ReadOnly Property StartAngle As Double
    ReadOnly Property EndAngle As Double
  End Interface

  ''' <summary>An arc: centre, radius, angles (radians) and its U, V axes (W = U x V).</summary>
  Partial Public Class Arc
    Inherits CircularObject
    Implements IArc

    Public Sub New(centerPoint As Point, radius As Double, startAngle As Double, endAngle As Double)
      MyBase.New(espGraphicObjectType.espArc)
      Me.CenterPoint = centerPoint : Me.Radius = radius : Me.StartAngle = startAngle : Me.EndAngle = endAngle
    End Sub

    Public Property Radius As Double Implements Global.EspritGeometryBase.IComArc.Radius
    Public Property StartAngle As Double Implements IArc.StartAngle, Global.EspritGeometryBase.IComArc.StartAngle
    Public Property EndAngle As Double Implements IArc.EndAngle, Global.EspritGeometryBase.IComArc.EndAngle

    ''' <summary>The point of the arc at an angle, in its own U, V axes.</summary>
    Public Function PointAt(angle As Double) As Point
      Dim c = Math.Cos(angle) * Radius, s = Math.Sin(angle) * Radius
      Return New Point(CenterPoint.X + c * Ux + s * Vx, CenterPoint.Y + c * Uy + s * Vy, CenterPoint.Z + c * Uz + s * Vz) With {.Document = Document}
    End Function

    Public Function Extremity(extremityType As espExtremityType) As Point
      If extremityType = espExtremityType.espExtremityStart Then Return PointAt(StartAngle)
      If extremityType = espExtremityType.espExtremityEnd Then Return PointAt(EndAngle)
      Return PointAt((StartAngle + EndAngle) / 2)
    End Function
  End Class

  Partial Public Interface ICircle
    Inherits ICircularAxes
    Property Radius As Double
  End Interface

  Partial Public Class Circle
    Inherits CircularObject
    Implements ICircle

    Public Sub New(centerPoint As Point, radius As Double)
      MyBase.New(espGraphicObjectType.espCircle)
      Me.CenterPoint = centerPoint : Me.Radius = radius
    End Sub

    Public Property Radius As Double Implements ICircle.Radius, Global.EspritGeometryBase.IComCircle.Radius
  End Class

  Partial Public Interface ILine
  End Interface

  ''' <summary>An unbounded line through a point along a direction.</summary>
  Partial Public Class Line
    Inherits GraphicObject
    Implements ILine

    Public Sub New(point As Point, x As Double, y As Double, z As Double)
      MyBase.New(espGraphicObjectType.espLine)
      Me.X = point.X : Me.Y = point.Y : Me.Z = point.Z
      Ux = x : Uy = y : Uz = z
    End Sub

    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
    Public Property Ux As Double
    Public Property Uy As Double
    Public Property Uz As Double
  End Class

  Partial Public Interface ICurve
  End Interface

  Partial Public Class Curve
    Inherits GraphicObject
    Implements ICurve

    Public Sub New()
      MyBase.New(espGraphicObjectType.espCurve)
    End Sub

    Public Property ComCurve As Object
  End Class

  Partial Public Interface IPlane
  End Interface

  ''' <summary>A work plane: origin X, Y, Z and its U, V, W axes.</summary>
  Partial Public Class Plane
    Inherits GraphicObject
    Implements IPlane

    Public Sub New()
      MyBase.New(espGraphicObjectType.espNull)
    End Sub

    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
    Public Property Ux As Double = 1
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double = 1
    Public Property Vz As Double
    Public Property Wx As Double
    Public Property Wy As Double
    Public Property Wz As Double = 1
    Public Property IsView As Boolean
    Public Property IsWork As Boolean = True
  End Class

  Partial Public Class Layer
    Public Property Name As String
    Public Property Document As Document
    Public Property Visible As Boolean = True
    Public Property Number As Integer
    Public Property Color As UInteger
  End Class

  Partial Public Class WorkCoordinate
    Inherits GraphicObject

    Public Sub New()
      MyBase.New(espGraphicObjectType.espWorkCoordinate)
    End Sub
  End Class

  Partial Public Class Dimension
    Inherits GraphicObject
    Public Sub New()
      MyBase.New(espGraphicObjectType.espDimension)
    End Sub
  End Class

  Partial Public Class Hatch
    Inherits GraphicObject
    Public Sub New()
      MyBase.New(espGraphicObjectType.espHatch)
    End Sub
  End Class

  Partial Public Class Leader
    Inherits GraphicObject
    Public Sub New()
      MyBase.New(espGraphicObjectType.espLeader)
    End Sub
  End Class

  Partial Public Class Notes
    Inherits GraphicObject
    Public Sub New()
      MyBase.New(espGraphicObjectType.espNotes)
    End Sub
  End Class

  Partial Public Class Annotation
    Inherits GraphicObject
    Public Sub New()
      MyBase.New(espGraphicObjectType.espAnnotation)
    End Sub
  End Class

  Partial Public Class MachineOperation
    Inherits GraphicObject
    Public Sub New()
      MyBase.New(espGraphicObjectType.espOperation)
    End Sub
  End Class

  Partial Public Class STL_Model
    Inherits GraphicObject
    Public Sub New()
      MyBase.New(espGraphicObjectType.espSTL_Model)
    End Sub

    Public Property FileName As String
  End Class

  Partial Public Interface ISolid
  End Interface

  ''' <summary>A solid: its body and the point it is centred on.</summary>
  Partial Public Class Solid
    Inherits GraphicObject
    Implements ISolid

    Public Sub New()
      MyBase.New(espGraphicObjectType.espSolid)
    End Sub

    Public Property SolidBody As Global.EspritSolids.SolidBody
  End Class

  Partial Public Class Part
    Public Property Name As String
  End Class

  Partial Public Interface IFeature
    Inherits IGraphicObject
    ReadOnly Property ComGraphicObject As Object
    Property Name As String
  End Interface

  ''' <summary>The elements of a feature, numbered from 1 (a stand-in helper, not a host type).</summary>
  Partial Public Interface IFeatureElements
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Integer) As Object
  End Interface

  ''' <summary>
  ''' What the features share (a stand-in helper, not a host type): the elements they are made of,
  ''' numbered from 1, their plane, work coordinate and part.
  ''' </summary>
  Public MustInherit Class FeatureBase
    Inherits GraphicObject
    Implements IFeature, IEnumerable, IFeatureElements

    Protected _elements As New List(Of Object)

    Friend Overrides Function Duplicate() As GraphicObject
      Dim copy = CType(MyBase.Duplicate(), FeatureBase)
      copy._elements = New List(Of Object)(_elements)
      Return copy
    End Function

    Protected Sub New(graphicObjectType As espGraphicObjectType)
      MyBase.New(graphicObjectType)
    End Sub

    Public Property Plane As Plane
    Public Property WorkCoordinate As WorkCoordinate
    Public Property Part As Part

    Public ReadOnly Property Count As Integer Implements IFeatureElements.Count
      Get
        Return _elements.Count
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As Object Implements IFeatureElements.Item
      Get
        Return _elements(index - 1)
      End Get
    End Property

    Public Sub Add(element As Object)
      _elements.Add(element)
    End Sub

    Public Sub Insert(index As Integer, element As Object)
      _elements.Insert(index - 1, element)
    End Sub

    Public Sub Remove(index As Integer)
      _elements.RemoveAt(index - 1)
    End Sub

    ''' <summary>The first point (start), the middle element's point (middle) or the last point (end).</summary>
    Public Function Extremity(extremityType As espExtremityType) As Point
      If _elements.Count = 0 Then Return Nothing
      Dim element = If(extremityType = espExtremityType.espExtremityStart, _elements(0), If(extremityType = espExtremityType.espExtremityEnd, _elements(_elements.Count - 1), _elements(_elements.Count \ 2)))
      If TypeOf element Is Point Then Return CType(element, Point)
      Dim endType = If(extremityType = espExtremityType.espExtremityStart, espExtremityType.espExtremityStart, If(extremityType = espExtremityType.espExtremityEnd, espExtremityType.espExtremityEnd, espExtremityType.espExtremityMiddle))
      If TypeOf element Is Segment Then Return CType(element, Segment).Extremity(endType)
      If TypeOf element Is Arc Then Return CType(element, Arc).Extremity(endType)
      Return Nothing
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _elements.GetEnumerator()
    End Function

    Private ReadOnly Property IFeature_ComGraphicObject As Object Implements IFeature.ComGraphicObject
      Get
        Return ComGraphicObject
      End Get
    End Property
    Private Property IFeature_Name As String Implements IFeature.Name
      Get
        Return Name
      End Get
      Set(value As String)
        Name = value
      End Set
    End Property
  End Class

  Partial Public Interface IFeatureChain
    ReadOnly Property Area As Double
    ReadOnly Property IsClosed As Boolean
  End Interface

  ''' <summary>A chain of segments and arcs, in order.</summary>
  Partial Public Class FeatureChain
    Inherits FeatureBase
    Implements IFeatureChain

    Public Sub New()
      MyBase.New(espGraphicObjectType.espFeatureChain)
    End Sub

    Public Property CutSide As Object
    Public Property Depth As Double
    Public Property Draft As Boolean
    Public Property DraftAngle As Double
    Public Property LeadInPoint As Point
    Public Property LeadOutPoint As Point
    Public Property MaterialRemoval As Boolean
    Public Property MaxZ As Double
    Public Property MinZ As Double
    Public Property Through As Boolean
    Public Property Type As espFeatureType

    ''' <summary>True when the chain ends where it starts.</summary>
    Public ReadOnly Property IsClosed As Boolean Implements IFeatureChain.IsClosed
      Get
        Dim s = Extremity(espExtremityType.espExtremityStart), e = Extremity(espExtremityType.espExtremityEnd)
        If s Is Nothing OrElse e Is Nothing OrElse Count < 2 Then Return False
        Return Math.Abs(s.X - e.X) < 0.000001 AndAlso Math.Abs(s.Y - e.Y) < 0.000001 AndAlso Math.Abs(s.Z - e.Z) < 0.000001
      End Get
    End Property

    ''' <summary>The area in the XY plane that the element end points enclose (0 when open).</summary>
    Public ReadOnly Property Area As Double Implements IFeatureChain.Area
      Get
        If Not IsClosed Then Return 0
        Dim sum As Double
        For Each element In _elements
          Dim a = ExtremityOf(element, espExtremityType.espExtremityStart), b = ExtremityOf(element, espExtremityType.espExtremityEnd)
          ' Only each element's start and end enter the sum, so an arc counts as the straight
          ' chord between its ends and its bulge is left out, whereas the host measures the real
          ' outline. For example, a closed chain of two half circles of radius 1, from (1, 0) to
          ' (-1, 0) and back, gives 0 here.
          If a IsNot Nothing AndAlso b IsNot Nothing Then sum += a.X * b.Y - b.X * a.Y
        Next
        Return Math.Abs(sum) / 2
      End Get
    End Property

    Private Shared Function ExtremityOf(element As Object, extremityType As espExtremityType) As Point
      If TypeOf element Is Segment Then Return CType(element, Segment).Extremity(extremityType)
      If TypeOf element Is Arc Then Return CType(element, Arc).Extremity(extremityType)
      Return Nothing
    End Function

    ''' <summary>Reverses the order of the elements.</summary>
    Public Sub Reverse()
      _elements.Reverse()
    End Sub

    ''' <summary>Removes the elements from a position to the end.</summary>
    Public Sub RemoveEnd(fromIndex As Integer)
      If fromIndex <= _elements.Count Then _elements.RemoveRange(fromIndex - 1, _elements.Count - fromIndex + 1)
    End Sub

    ''' <summary>
    ''' Splits the chain at a point where one element ends and the next starts: the elements
    ''' after it go into a new chain of the document. A point that is not such a joint leaves the
    ''' chain as it is.
    ''' </summary>
    Public Function Split(splitPoint As Point) As FeatureChain
      For i = 0 To _elements.Count - 2
        Dim joint = ExtremityOf(_elements(i), espExtremityType.espExtremityEnd)
        If joint IsNot Nothing AndAlso Math.Abs(joint.X - splitPoint.X) < 0.000001 AndAlso Math.Abs(joint.Y - splitPoint.Y) < 0.000001 AndAlso Math.Abs(joint.Z - splitPoint.Z) < 0.000001 Then
          Dim rest As New FeatureChain() With {.Plane = Plane}
          For Each element In _elements.Skip(i + 1).ToList()
            rest.Add(element)
          Next
          RemoveEnd(i + 2)
          If Document IsNot Nothing Then Document.GraphicsCollection.Add(rest)
          Return rest
        End If
      Next
      Return Nothing
    End Function
  End Class

  Partial Public Class TurningFeatureChain
    Inherits FeatureBase
    Public Sub New()
      MyBase.New(espGraphicObjectType.espTurningFeatureChain)
    End Sub
  End Class

  Partial Public Interface IFeaturePtop
    Inherits IFeatureElements
  End Interface

  ''' <summary>A point-to-point feature (hole positions).</summary>
  Partial Public Class FeaturePtop
    Inherits FeatureBase
    Implements IFeaturePtop

    Public Sub New()
      MyBase.New(espGraphicObjectType.espFeaturePtop)
    End Sub

    Public Property BottomAngle As Double
    Public Property ChamferAngle As Double
    Public Property CounterBoreDepth As Double
    Public Property CounterBoreDiameter As Double
    Public Property Depth As Double
    Public Property Diameter As Double
    Public Property Through As Boolean
    Public Property Type As espFeatureType
  End Class

  Partial Public Class FeatureSet
    Inherits FeatureBase
    Public Sub New()
      MyBase.New(espGraphicObjectType.espFeatureSet)
    End Sub
  End Class

  Partial Public Interface IDraftConicFeature
    ReadOnly Property Area As Double
    ReadOnly Property IsClosed As Boolean
  End Interface

  Partial Public Class DraftConicFeature
    Inherits FeatureBase
    Implements IDraftConicFeature

    Public Sub New()
      MyBase.New(espGraphicObjectType.espDraftConic)
    End Sub

    ''' <summary>
    ''' Nothing in this stub ever sets this property, so it always reads 0, whereas the host works
    ''' out the area from the feature's geometry.
    ''' </summary>
    Public ReadOnly Property Area As Double Implements IDraftConicFeature.Area
    ''' <summary>
    ''' Nothing in this stub ever sets this property, so it always reads False, whereas the host
    ''' reports whether the feature actually closes.
    ''' </summary>
    Public ReadOnly Property IsClosed As Boolean Implements IDraftConicFeature.IsClosed
  End Class

  Partial Public Interface IRuledFeature
    Inherits IFeatureElements
    ReadOnly Property Area As Double
    ReadOnly Property IsClosed As Boolean
  End Interface

  Partial Public Class RuledFeature
    Inherits FeatureBase
    Implements IRuledFeature

    Public Sub New()
      MyBase.New(espGraphicObjectType.espRuledFeature)
    End Sub

    ''' <summary>
    ''' Nothing in this stub ever sets this property, so it always reads 0, whereas the host works
    ''' out the area from the feature's geometry.
    ''' </summary>
    Public ReadOnly Property Area As Double Implements IRuledFeature.Area
    ''' <summary>
    ''' Nothing in this stub ever sets this property, so it always reads False, whereas the host
    ''' reports whether the feature actually closes.
    ''' </summary>
    Public ReadOnly Property IsClosed As Boolean Implements IRuledFeature.IsClosed
  End Class

  Partial Public Class FreeFormFeature
    Inherits FeatureBase
    Public Sub New()
      MyBase.New(espGraphicObjectType.espFreeFormFeature)
    End Sub
  End Class

  Partial Public Class HolesFeature
    Inherits FeatureBase
    Public Sub New()
      MyBase.New(espGraphicObjectType.espHoles)
    End Sub
  End Class

  Partial Public Class AdditiveFeature
    Inherits FeatureBase
    Public Sub New()
      MyBase.New(espGraphicObjectType.espNull)
    End Sub
  End Class

  Partial Public Class CadFeature
    Public Property Faces As Global.EspritSolids.SolidFaces
  End Class

  Partial Public Interface IPartOperation
    ReadOnly Property ToolPath As ToolPath
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Integer) As PartOperation
  End Interface

  ''' <summary>A machining operation: its technology, feature, tool path and state flags.</summary>
  Partial Public Class PartOperation
    Inherits GraphicObject
    Implements IPartOperation

    Public Sub New()
      MyBase.New(espGraphicObjectType.espPartOperation)
    End Sub

    Public Property Technology As Global.EspritTechnology.Technology
    Public Property Feature As IFeature
    Public Property ToolPath As New ToolPath() Implements IPartOperation.ToolPath
    Public Property Parent As Object
    Public Property Part As Part
    Public Property Suppress As Boolean
    Public Property NeedsRebuild As Boolean
    Public Property NeedsPartialRebuild As Boolean
    Public Property Rebuildable As Boolean = True
    Public Property SuppressRebuildOnModify As Boolean
    Public Property LengthOfFeed As Double
    Public Property LengthOfRapid As Double
    Public Property GuiTypeName As String = ""
    Public Property TypeName As String = ""
    Public Property WorkPlaneMatrix As Global.EspritGeometry.ComMatrix = New Global.EspritGeometry.ComMatrixClass()
    Public ReadOnly Property InsertTechnologies As New List(Of Object)
    Public Property MachineSetup As New MachineSetup()

    ''' <summary>The operations grouped under this one (numbered from 1).</summary>
    Public ReadOnly Property ChildOperations As New List(Of PartOperation)

    Public ReadOnly Property Count As Integer Implements IPartOperation.Count
      Get
        Return ChildOperations.Count
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As PartOperation Implements IPartOperation.Item
      Get
        Return ChildOperations(index - 1)
      End Get
    End Property


    Public ReadOnly Property InsertTechnologyCount As Integer
      Get
        Return InsertTechnologies.Count
      End Get
    End Property

    Public Function InsertTechnologyItem(index As Integer) As Object
      Return InsertTechnologies(index - 1)
    End Function

    Public Sub InsertTechnology(index As Integer, technology As Object)
      InsertTechnologies.Insert(Math.Min(Math.Max(index - 1, 0), InsertTechnologies.Count), technology)
    End Sub

    Public Sub RemoveInsertTechnology(index As Integer)
      InsertTechnologies.RemoveAt(index - 1)
    End Sub

    ''' <summary>The technology page is a dialog of the host; the stand-in answers OK without showing it.</summary>
    Public Function EditTechnology() As espGuiReturnVal
      Return espGuiReturnVal.espGUI_OK
    End Function

    Public Sub FireProgrammableEvent()
    End Sub

    Public Sub MakeDirty()
      NeedsRebuild = True
    End Sub

    Public Sub PartialRebuild()
      NeedsPartialRebuild = False
    End Sub

    Public Sub Rebuild(Optional force As Boolean = False)
      ' The stub ignores force and only clears both rebuild flags, leaving ToolPath as it was,
      ' whereas the host's rebuild regenerates the operation's tool path.
      NeedsRebuild = False
      NeedsPartialRebuild = False
    End Sub

    Public Function GetMachineSetupForOperation(Optional index As Integer = 0) As MachineSetup
      Return MachineSetup
    End Function
  End Class

  Partial Public Class MachineSetup
    Public Property MachineDefinition As New MachineDefinition()
  End Class

  Partial Public Class MachineDefinition
    Public Property Turrets As New Turrets()
    Public Property SpindleMaxRPM As Double = 10000

    Public Function WorkpieceSpindleMaxRPM(Optional part As Part = Nothing) As Double
      Return SpindleMaxRPM
    End Function
  End Class

  Partial Public Class Turrets
    Inherits HostCollection(Of Turret)
    Public Function Add(turret As Turret) As Turret
      _items.Add(turret)
      Return turret
    End Function
  End Class

  Partial Public Class Turret
    Public Property TurretID As Integer
    Public Property Stations As New Stations()
  End Class

  Partial Public Class Station
    Public Property StationID As Integer
    Public Property AutomaticToolChange As Boolean
  End Class

  Partial Public Class Stations
    Inherits HostCollection(Of Station)
    Public Function Add(station As Station) As Station
      _items.Add(station)
      Return station
    End Function
  End Class

  Partial Public Class DigitizeInformation
    Public Property DigitizedObject As Object
    Public Property DigitizedPoint As Global.EspritGeometryBase.IComPoint
  End Class

End Namespace
