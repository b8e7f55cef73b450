' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritGeometryBase

  Partial Public Class ComGeoBase
    Public Function Clone() As Object
      Return Nothing
    End Function
    Public Property Type As Object
  End Class

  Partial Public Class ComGeoBounded
    Public Function Box(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Clone As Object
    Public Function ExtremityPoint(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function ExtremityTangent(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function IsPointOn(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Public Property Length As Double
    Public Function LengthAlong(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function Limit(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function PointAlong(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function SnapPoint(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function SnapTangent(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Type As Object
  End Class

  Partial Public Class ComGeoBoundUnbound
    Public Function SnapPoint(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function Unbound() As Object
      Return Nothing
    End Function
  End Class

  Public Enum geoElementType
    geoArc = 0
    geoCircle = 1
    geoCurve = 2
    geoLine = 3
    geoPoint = 4
    geoSegment = 5
  End Enum

  Public Enum geoExtremityType
    geoEnd = 0
    geoStart = 1
  End Enum

  Public Enum geoSnapType
    geoSnapEnd = 0
    geoSnapMean = 1
    geoSnapStart = 2
    geoSnapToEnd = 3
    geoSnapToStart = 4
  End Enum

  Partial Public Interface IComArc
    Property CenterPoint As Object
    Property EndAngle As Double
    Property Radius As Double
    Function SnapPoint(Optional arg1 As Object = Nothing) As Object
    Property StartAngle As Double
    Property U As Object
    Property V As Object
  End Interface

  Partial Public Interface IComCircle
    Property CenterPoint As Object
    Property Radius As Double
    Property U As Object
    Property V As Object
  End Interface

  Partial Public Interface IComComplexArc
    Property CenterPoint As Object
  End Interface

  Partial Public Interface IComCurve
  End Interface

  Partial Public Interface IComLine
    Property Point As Global.Esprit.Point
    Property Vector As Object
  End Interface

  Partial Public Interface IComMatrix
    Property P As Object
    Property U As Object
    Property V As Object
    Property W As Object
  End Interface

  Partial Public Interface IComPoint
    Sub GetXyz(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing)
    Function IsSame(Optional arg1 As Object = Nothing) As Boolean
    Function IsSameTolerance(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Boolean
    Sub SetXyz(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing)
    Property X As Double
    Property Y As Double
    Property Z As Double
  End Interface

  Partial Public Interface IComSegment
    Property EndPoint As Object
    Property StartPoint As Object
  End Interface

  Partial Public Interface IComVector
    Function Clone() As Object
    Sub Normalize()
    Function Reverse() As Object
    Property X As Double
    Property Y As Double
    Property Z As Double
  End Interface

  Partial Public Interface IManipulation
    Function ManipulateByMatrix(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Function Mirror(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Function ProjectW(Optional arg1 As Object = Nothing) As Object
    Function Rotate(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
    Function Scale(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
    Function ScaleXYZ(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
    Function SymmetryByLine(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Function SymmetryByPoint(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Function Translate(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
  End Interface

End Namespace
