' Plain stand-in of the host CAM program's API (not the maker's code): what the MeasurePlus add-in
' calls and the base lacks. The document keeps its visual attributes and its active work
' coordinate (raising OnActiveWorkCoordinateChanged when it changes) and counts its redraws; the
' add-in object raises OnCommandUI when the host asks for the state of the commands
' (UpdateCommandUI); a pick carries the picked graphic object, the digitized point and the U, V
' percentages on a face. Segments, arcs and lines are also their COM geometry: each answer is
' computed from the object's stored values.
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase

Namespace Esprit

  Partial Public Class Application
    Implements IDualApplication

    Public Event BeforeCommandRun(CmdId As Integer, AuxId As Integer, ByRef Override As Boolean)
  End Class

  Partial Public Interface IDualApplication
    ReadOnly Property Configuration As Configuration
  End Interface

  Partial Public Interface IDualDocument
    ReadOnly Property Application As Application
    ReadOnly Property SelectionSets As SelectionSets
    ReadOnly Property VisualAttributes As VisualAttributes
    Sub Refresh()
    Sub OpenUndoTransaction()
    Sub CloseUndoTransaction(Optional commit As Boolean = True)
  End Interface

  Partial Public Class Document
    Implements IDualDocument

    Public Event OnActiveWorkCoordinateChanged(WorkCoordinate As Object)

    Private _VisualAttributes As VisualAttributes
    Private _ActiveWorkCoordinate As WorkCoordinate

    ''' <summary>The temporary drawings shown over the document.</summary>
    Public ReadOnly Property VisualAttributes As VisualAttributes Implements IDualDocument.VisualAttributes
      Get
        If _VisualAttributes Is Nothing Then _VisualAttributes = New VisualAttributes()
        Return _VisualAttributes
      End Get
    End Property

    ''' <summary>The work coordinate in use: the global one at the origin until another is set.</summary>
    Public Property ActiveWorkCoordinate As WorkCoordinate
      Get
        If _ActiveWorkCoordinate Is Nothing Then _ActiveWorkCoordinate = New WorkCoordinate() With {.Document = Me}
        Return _ActiveWorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        _ActiveWorkCoordinate = value
        RaiseEvent OnActiveWorkCoordinateChanged(value)
      End Set
    End Property

    ''' <summary>How many times the graphics were redrawn.</summary>
    Public Property RefreshCount As Integer

    ''' <summary>
    ''' In this stub Refresh only adds one to RefreshCount and draws nothing, unlike the host
    ''' program, whose Document.Refresh redraws the document's graphics.
    ''' </summary>
    Public Sub Refresh() Implements IDualDocument.Refresh
      RefreshCount += 1
    End Sub
  End Class

  Partial Public Class WorkCoordinate
    ''' <summary>The origin and axes of the work coordinate.</summary>
    Public Property Plane As New ESPPLANE With {.Ux = 1, .Vy = 1, .Wz = 1}
  End Class

  Partial Public Class DigitizeInformation
    Public Property DigitizedGraphicObject As IGraphicObject
    Public Property DigitizedSurfacePercentU As Double
    Public Property DigitizedSurfacePercentV As Double
  End Class

  ''' <summary>A segment is also its COM segment.</summary>
  Partial Public Class Segment
    Implements IComSegment

    Private Function AsCom() As ComSegmentClass
      Return New ComSegmentClass() With {.StartPoint = New ComPointClass(XStart, YStart, ZStart), .EndPoint = New ComPointClass(XEnd, YEnd, ZEnd)}
    End Function

    Private Sub SetFrom(com As ComSegmentClass)
      com.StartPoint.GetXyz(_XStart, _YStart, _ZStart)
      com.EndPoint.GetXyz(_XEnd, _YEnd, _ZEnd)
    End Sub

    Private Property IComSegment_StartPoint As ComPoint Implements IComSegment.StartPoint
      Get
        Return New ComPointClass(XStart, YStart, ZStart)
      End Get
      Set(value As ComPoint)
        value.GetXyz(_XStart, _YStart, _ZStart)
      End Set
    End Property

    Private Property IComSegment_EndPoint As ComPoint Implements IComSegment.EndPoint
      Get
        Return New ComPointClass(XEnd, YEnd, ZEnd)
      End Get
      Set(value As ComPoint)
        value.GetXyz(_XEnd, _YEnd, _ZEnd)
      End Set
    End Property

    Private ReadOnly Property ComGeoBase_Type As geoElementType Implements ComGeoBase.Type
      Get
        Return geoElementType.geoSegment
      End Get
    End Property

    Private Function ComGeoBase_Clone() As ComGeoBase Implements ComGeoBase.Clone
      Return AsCom()
    End Function

    Private ReadOnly Property ComGeoBounded_Length As Double Implements ComGeoBounded.Length
      Get
        Return Length
      End Get
    End Property

    Private Function ComGeoBounded_PointAlong(Optional lengthAlong As Double = 0) As ComPoint Implements ComGeoBounded.PointAlong
      Return AsCom().PointAlong(lengthAlong)
    End Function

    Private Function ComGeoBounded_LengthAlong(point As IComPoint) As Double Implements ComGeoBounded.LengthAlong
      Return AsCom().LengthAlong(point)
    End Function

    Private Function ComGeoBounded_ExtremityPoint(extremity As geoExtremityType) As ComPoint Implements ComGeoBounded.ExtremityPoint
      Return AsCom().ExtremityPoint(extremity)
    End Function

    Private Function ComGeoBounded_ExtremityTangent(extremity As geoExtremityType) As ComVector Implements ComGeoBounded.ExtremityTangent
      Return AsCom().ExtremityTangent(extremity)
    End Function

    Private Function ComGeoBounded_SnapPoint(Optional snapType As geoSnapType = geoSnapType.geoSnapMean) As ComPoint Implements ComGeoBounded.SnapPoint
      Return AsCom().SnapPoint(snapType)
    End Function

    Private Function ComGeoBounded_SnapTangent(snapType As geoSnapType) As ComVector Implements ComGeoBounded.SnapTangent
      Return AsCom().SnapTangent(snapType)
    End Function

    Private Function ComGeoBounded_IsPointOn(point As IComPoint, tolerance As Double, Optional lengthTolerance As Double = 0, Optional ByRef returnPointOn As IComPoint = Nothing) As Boolean Implements ComGeoBounded.IsPointOn
      Return AsCom().IsPointOn(point, tolerance, lengthTolerance, returnPointOn)
    End Function

    Private Sub ComGeoBounded_Limit(point As IComPoint, extremity As geoExtremityType) Implements ComGeoBounded.Limit
      Dim com = AsCom()
      com.Limit(point, extremity)
      SetFrom(com)
    End Sub

    Private Sub ComGeoBounded_Reverse() Implements ComGeoBounded.Reverse
      Dim com = AsCom()
      com.Reverse()
      SetFrom(com)
    End Sub

    Private Sub ComGeoBounded_Box(ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint) Implements ComGeoBounded.Box
      AsCom().Box(minimumPoint, maximumPoint)
    End Sub

    Private Function ComGeoBoundUnbound_Unbound() As ComGeoBase Implements ComGeoBoundUnbound.Unbound
      Return AsCom().Unbound()
    End Function
  End Class

  ''' <summary>An arc or a circle is also a bounded COM geometry: each answer is that of its COM copy.</summary>
  Partial Public MustInherit Class CircularObject
    Implements ComGeoBounded

    Protected MustOverride Function AsComGeometry() As ComBoundedGeometry

    ''' <summary>Takes the centre, radius, angles and axes of a COM copy that was changed.</summary>
    Protected MustOverride Sub SetFromComGeometry(com As ComBoundedGeometry)

    Private ReadOnly Property ComGeoBase_Type As geoElementType Implements ComGeoBase.Type
      Get
        Return AsComGeometry().Type
      End Get
    End Property

    Private Function ComGeoBase_Clone() As ComGeoBase Implements ComGeoBase.Clone
      Return AsComGeometry()
    End Function

    Private ReadOnly Property ComGeoBounded_Length As Double Implements ComGeoBounded.Length
      Get
        Return AsComGeometry().Length
      End Get
    End Property

    Private Function ComGeoBounded_PointAlong(Optional lengthAlong As Double = 0) As ComPoint Implements ComGeoBounded.PointAlong
      Return AsComGeometry().PointAlong(lengthAlong)
    End Function

    Private Function ComGeoBounded_LengthAlong(point As IComPoint) As Double Implements ComGeoBounded.LengthAlong
      Return AsComGeometry().LengthAlong(point)
    End Function

    Private Function ComGeoBounded_TangentAlong(lengthAlong As Double) As ComVector Implements ComGeoBounded.TangentAlong
      Return AsComGeometry().TangentAlong(lengthAlong)
    End Function

    Private Function ComGeoBounded_ExtremityPoint(extremity As geoExtremityType) As ComPoint Implements ComGeoBounded.ExtremityPoint
      Return AsComGeometry().ExtremityPoint(extremity)
    End Function

    Private Function ComGeoBounded_ExtremityTangent(extremity As geoExtremityType) As ComVector Implements ComGeoBounded.ExtremityTangent
      Return AsComGeometry().ExtremityTangent(extremity)
    End Function

    Private Function ComGeoBounded_SnapPoint(Optional snapType As geoSnapType = geoSnapType.geoSnapMean) As ComPoint Implements ComGeoBounded.SnapPoint
      Return AsComGeometry().SnapPoint(snapType)
    End Function

    Private Function ComGeoBounded_SnapTangent(snapType As geoSnapType) As ComVector Implements ComGeoBounded.SnapTangent
      Return AsComGeometry().SnapTangent(snapType)
    End Function

    Private Function ComGeoBounded_IsPointOn(point As IComPoint, tolerance As Double, Optional lengthTolerance As Double = 0, Optional ByRef returnPointOn As IComPoint = Nothing) As Boolean Implements ComGeoBounded.IsPointOn
      Return AsComGeometry().IsPointOn(point, tolerance, lengthTolerance, returnPointOn)
    End Function

    Private Sub ComGeoBounded_Limit(point As IComPoint, extremity As geoExtremityType) Implements ComGeoBounded.Limit
      Dim com = AsComGeometry()
      com.Limit(point, extremity)
      SetFromComGeometry(com)
    End Sub

    Private Sub ComGeoBounded_Reverse() Implements ComGeoBounded.Reverse
      Dim com = AsComGeometry()
      com.Reverse()
      SetFromComGeometry(com)
    End Sub

    Private Sub ComGeoBounded_Box(ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint) Implements ComGeoBounded.Box
      AsComGeometry().Box(minimumPoint, maximumPoint)
    End Sub
  End Class

  ''' <summary>An arc is also its COM arc.</summary>
  Partial Public Class Arc
    Implements IComArc

    Private Function AsCom() As ComArcClass
      Return New ComArcClass() With {.CenterPoint = New ComPointClass(CenterPoint.X, CenterPoint.Y, CenterPoint.Z), .Radius = Radius,
                                     .StartAngle = StartAngle, .EndAngle = EndAngle,
                                     .U = New ComVectorClass(Ux, Uy, Uz), .V = New ComVectorClass(Vx, Vy, Vz)}
    End Function

    Private Sub SetFrom(com As ComArcClass)
      CenterPoint = New Point(com.CenterPoint.X, com.CenterPoint.Y, com.CenterPoint.Z) With {.Document = Document}
      Radius = com.Radius : StartAngle = com.StartAngle : EndAngle = com.EndAngle
      Ux = com.U.X : Uy = com.U.Y : Uz = com.U.Z : Vx = com.V.X : Vy = com.V.Y : Vz = com.V.Z
    End Sub

    Private Property IComArc_CenterPoint As ComPoint Implements IComArc.CenterPoint
      Get
        Return New ComPointClass(CenterPoint.X, CenterPoint.Y, CenterPoint.Z)
      End Get
      Set(value As ComPoint)
        CenterPoint = New Point(value.X, value.Y, value.Z) With {.Document = Document}
      End Set
    End Property

    Private Property IComArc_U As ComVector Implements IComArc.U
      Get
        Return New ComVectorClass(Ux, Uy, Uz)
      End Get
      Set(value As ComVector)
        Ux = value.X : Uy = value.Y : Uz = value.Z
      End Set
    End Property

    Private Property IComArc_V As ComVector Implements IComArc.V
      Get
        Return New ComVectorClass(Vx, Vy, Vz)
      End Get
      Set(value As ComVector)
        Vx = value.X : Vy = value.Y : Vz = value.Z
      End Set
    End Property

    Protected Overrides Function AsComGeometry() As ComBoundedGeometry
      Return AsCom()
    End Function

    Protected Overrides Sub SetFromComGeometry(com As ComBoundedGeometry)
      SetFrom(CType(com, ComArcClass))
    End Sub

    Private Function ComGeoBoundUnbound_Unbound() As ComGeoBase Implements ComGeoBoundUnbound.Unbound
      Return AsCom().Unbound()
    End Function
  End Class

  ''' <summary>A line is also its COM line.</summary>
  Partial Public Class Line
    Implements IComLine

    Private Function AsCom() As ComLineClass
      Return New ComLineClass() With {.Point = New ComPointClass(X, Y, Z), .Vector = New ComVectorClass(Ux, Uy, Uz)}
    End Function

    Private Property IComLine_Point As ComPoint Implements IComLine.Point
      Get
        Return New ComPointClass(X, Y, Z)
      End Get
      Set(value As ComPoint)
        X = value.X : Y = value.Y : Z = value.Z
      End Set
    End Property

    Private Property IComLine_Vector As ComVector Implements IComLine.Vector
      Get
        Return New ComVectorClass(Ux, Uy, Uz)
      End Get
      Set(value As ComVector)
        Ux = value.X : Uy = value.Y : Uz = value.Z
      End Set
    End Property

    Private Function IComLine_IsCoincident(line As IComLine) As Boolean Implements IComLine.IsCoincident
      Return AsCom().IsCoincident(line)
    End Function

    Private ReadOnly Property ComGeoBase_Type As geoElementType Implements ComGeoBase.Type
      Get
        Return geoElementType.geoLine
      End Get
    End Property

    Private Function ComGeoBase_Clone() As ComGeoBase Implements ComGeoBase.Clone
      Return AsCom()
    End Function
  End Class

End Namespace

Namespace EspritCommands

  Partial Public Class AddIn
    ''' <summary>The host asking the add-ins for the state of their commands, as it does while idle.</summary>
    Public Sub UpdateCommandUI(Optional cookie As Integer = 0, Optional userId As Integer = 0)
      Dim enabled As Boolean = True, checked As Boolean
      RaiseEvent OnCommandUI(cookie, userId, enabled, checked)
    End Sub
  End Class

End Namespace

Namespace EspritConstants

  ''' <summary>The kinds of element a pick may take.</summary>
  Public Enum espDigitizeType
    espDigitizePoints = 1
    espDigitizeSegments = 2
    espDigitizeArcs = 3
    espDigitizeCircles = 4
    espDigitizeLines = 5
    espDigitizeCurves = 6
    espDigitizeFeatures = 7
    espDigitizeOperations = 8
    espDigitizeSolidEdges = 9
    espDigitizeSolidFaces = 10
    espDigitizeSolidVertices = 11
    espDigitizeWorkCoordinates = 12
    espSolids = 13
    espDIM = 14
    espFACE = 15
    espNotes = 16
  End Enum

End Namespace

Namespace EspritSolids

  ''' <summary>The result of a minimum distance: the distance and the nearest place on each object.</summary>
  Partial Public Interface IMinimumDistanceData
    ReadOnly Property Distance As Double
    ReadOnly Property Item1 As MinimumDistanceItem
    ReadOnly Property Item2 As MinimumDistanceItem
  End Interface

  Partial Public Class MinimumDistanceData
    Implements IMinimumDistanceData
    Public Property Distance As Double Implements IMinimumDistanceData.Distance
    Public Property Item1 As MinimumDistanceItem Implements IMinimumDistanceData.Item1
    Public Property Item2 As MinimumDistanceItem Implements IMinimumDistanceData.Item2
  End Class

  ''' <summary>The nearest place on one object: the point, and its U, V on a face.</summary>
  Partial Public Class MinimumDistanceItem
    Public Property Point As Global.EspritGeometryBase.IComPoint
    Public Property U As Double
    Public Property V As Double
  End Class

End Namespace

Namespace Esprit

  Partial Public Interface IGraphicObject
    ReadOnly Property GraphicsCollectionIndex As Integer
  End Interface

  ''' <summary>A curve answers from its COM curve: length, lengths and points along, extremities.</summary>
  Partial Public Interface ICurve
    ReadOnly Property Length As Double
    Function LengthAlong(point As Object) As Double
    Function PointAlong(lengthAlong As Double) As Point
    Function Extremity(extremityType As espExtremityType) As Point
  End Interface

  Partial Public Class Curve
    Private ReadOnly Property Geometry As ComGeoBounded
      Get
        Return CType(ComCurve, ComGeoBounded)
      End Get
    End Property

    Private ReadOnly Property ICurve_Length As Double Implements ICurve.Length
      Get
        Return Geometry.Length
      End Get
    End Property

    Private Function ICurve_LengthAlong(point As Object) As Double Implements ICurve.LengthAlong
      Dim x As Double = CDbl(CallByName(point, "X", CallType.Get)), y As Double = CDbl(CallByName(point, "Y", CallType.Get)), z As Double = CDbl(CallByName(point, "Z", CallType.Get))
      Return Geometry.LengthAlong(New ComPointClass(x, y, z))
    End Function

    Private Function ICurve_PointAlong(lengthAlong As Double) As Point Implements ICurve.PointAlong
      Dim p As ComPoint = Geometry.PointAlong(lengthAlong)
      Return New Point(p.X, p.Y, p.Z) With {.Document = Document}
    End Function

    Private Function ICurve_Extremity(extremityType As espExtremityType) As Point Implements ICurve.Extremity
      Dim p As ComPoint = Geometry.ExtremityPoint(CType(extremityType, geoExtremityType))
      Return New Point(p.X, p.Y, p.Z) With {.Document = Document}
    End Function
  End Class

  Partial Public Interface IFeatureChain
    Inherits IFeatureElements
  End Interface

  Partial Public Interface IDraftConicFeature
    Inherits IFeatureElements
  End Interface

  Partial Public Interface IFeaturePtop
    ReadOnly Property Key As String
  End Interface

  Partial Public Class FeaturePtop
    Private ReadOnly Property IFeaturePtop_Key As String Implements IFeaturePtop.Key
      Get
        Return Key
      End Get
    End Property
  End Class

  Partial Public Class Arc
    Private ReadOnly Property IComArc_Direction As Integer Implements IComArc.Direction
      Get
        Return 1
      End Get
    End Property
  End Class

End Namespace
