' Plain stand-in of the host CAM program's API (not the maker's code): the interfaces of the COM
' geometry (points, vectors, segments, arcs, ...). The XxxClass classes in EspritGeometry
' implement them and compute simple answers from their stored values.

Imports EspritGeometry

Namespace EspritGeometryBase

  Public Enum geoElementType
    geoPoint = 1
    geoVector = 2
    geoSegment = 3
    geoLine = 4
    geoCircle = 5
    geoArc = 6
    geoCurve = 7
    geoMatrix = 8
    geoEllipse = 10
    geoEllipseArc = 11
    geoComplexArc = 12
    geoFeature = 13
    geoFeatureElement = 14
    geoSpline = 15
    geoPolyline = 16
    geoConic = 17
    geoUnknown = 0
    geoArcType = 18
    geoSegmentType = 19
  End Enum

  Public Enum geoExtremityType
    geoStart = 0
    geoMiddle = 1
    geoEnd = 2
    geoEndPoint = 2
    geoExtremityEnd = 2
    geoExtremityStart = 0
    geoStartPoint = 0
  End Enum

  Public Enum geoSnapType
    geoSnapStart = 1
    geoSnapMean = 0
    geoSnapEnd = 2
    geoSnapToStart = 3
    geoSnapToEnd = 4
    geoSnapCenter = 5
    geoSnapEndPoint = 2
    geoSnapMid = 0
    geoSnapStartPoint = 1
    snapLeft = 9
    snapRight = 10
  End Enum

  ''' <summary>All COM geometry: its element type and a copy of itself.</summary>
  Partial Public Interface ComGeoBase
    ReadOnly Property Type As geoElementType
    Function Clone() As ComGeoBase
  End Interface

  ''' <summary>Geometry with ends; lengths along it are measured from its start.</summary>
  Partial Public Interface ComGeoBounded
    Inherits ComGeoBase
    ReadOnly Property Length As Double
    Function PointAlong(Optional lengthAlong As Double = 0) As ComPoint
    Function LengthAlong(point As IComPoint) As Double
    Function ExtremityPoint(extremity As geoExtremityType) As ComPoint
    Function ExtremityTangent(extremity As geoExtremityType) As ComVector
    Function SnapPoint(Optional snapType As geoSnapType = geoSnapType.geoSnapMean) As ComPoint
    Function SnapTangent(snapType As geoSnapType) As ComVector
    Function IsPointOn(point As IComPoint, tolerance As Double, Optional lengthTolerance As Double = 0, Optional ByRef returnPointOn As IComPoint = Nothing) As Boolean
    Sub Limit(point As IComPoint, extremity As geoExtremityType)
    Sub Reverse()
    Sub Box(ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint)
  End Interface

  ''' <summary>Bounded geometry that has an unbounded form (a segment's line, an arc's circle).</summary>
  Partial Public Interface ComGeoBoundUnbound
    Inherits ComGeoBounded
    Function Unbound() As ComGeoBase
  End Interface

  Partial Public Interface IComPoint
    Inherits ComGeoBase
    Property X As Double
    Property Y As Double
    Property Z As Double
    Sub GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double)
    Sub SetXyz(x As Double, y As Double, z As Double)
    Function IsSame(point As IComPoint) As Boolean
    Function IsSameTolerance(point As IComPoint, tolerance As Double) As Boolean
  End Interface

  Partial Public Interface IComVector
    Inherits ComGeoBase
    Property X As Double
    Property Y As Double
    Property Z As Double
    Sub SetXyz(x As Double, y As Double, z As Double)
    Sub Normalize()
    Sub Reverse()
    Function IsSame(vector As IComVector) As Boolean
    Function IsSameTolerance(vector As IComVector, tolerance As Double) As Boolean
  End Interface

  Partial Public Interface IComSegment
    Inherits ComGeoBoundUnbound
    Property StartPoint As ComPoint
    Property EndPoint As ComPoint
  End Interface

  Partial Public Interface IComArc
    Inherits ComGeoBoundUnbound
    Property CenterPoint As ComPoint
    Property Radius As Double
    Property StartAngle As Double
    Property EndAngle As Double
    Property U As ComVector
    Property V As ComVector
  End Interface

  Partial Public Interface IComCircle
    Inherits ComGeoBounded
    Property CenterPoint As ComPoint
    Property Radius As Double
    Property U As ComVector
    Property V As ComVector
  End Interface

  ''' <summary>An arc that may be elliptic and may rise along its axis by DeltaZ.</summary>
  Partial Public Interface IComComplexArc
    Inherits ComGeoBounded
    Property CenterPoint As ComPoint
    Property MajorRadius As Double
    Property MinorRadius As Double
    Property StartParameter As Double
    Property EndParameter As Double
    Property DeltaZ As Double
    Property U As ComVector
    Property V As ComVector
  End Interface

  Partial Public Interface IComCurve
    Inherits ComGeoBounded
  End Interface

  Partial Public Interface IComLine
    Inherits ComGeoBase
    Property Point As ComPoint
    Property Vector As ComVector
    Function IsCoincident(line As IComLine) As Boolean
  End Interface

  ''' <summary>A frame: origin P and axes U, V, W.</summary>
  Partial Public Interface IComMatrix
    Inherits ComGeoBase
    Property P As IComPoint
    Property U As ComVector
    Property V As ComVector
    Property W As ComVector
    Function Inverse() As ComMatrix
  End Interface

  ''' <summary>Moving and copying geometry; each answers the moved object (a copy when asked).</summary>
  Partial Public Interface IManipulation
    Function ManipulateByMatrix(matrix As IComMatrix, createCopy As Boolean) As Object
    Function Mirror(line As Object, createCopy As Boolean) As Object
    Function ProjectW(matrix As IComMatrix) As Object
    Function Rotate(line As Object, angle As Double, createCopy As Boolean) As Object
    Function Scale(point As Object, factor As Double, createCopy As Boolean) As Object
    Function ScaleXYZ(point As Object, fx As Double, fy As Double, fz As Double) As Object
    Function SymmetryByLine(line As Object, createCopy As Boolean) As Object
    Function SymmetryByPoint(point As Object, createCopy As Boolean) As Object
    Function Translate(vector As Object, createCopy As Boolean) As Object
  End Interface

End Namespace
