' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritGeometry

  Partial Public Class ComArc
    Public Property CenterPoint As Object
    Public Property EndAngle As Double
    Public Property Radius As Double
    Public Function SnapPoint(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property StartAngle As Double
    Public Property Unbound As Object
  End Class

  Partial Public Class ComArcClass
    Public Property CenterPoint As Object
    Public Property EndAngle As Double
    Public Property Radius As Double
    Public Property StartAngle As Double
    Public Property U As Object
    Public Property V As Object
  End Class

  Partial Public Class ComCircle
  End Class

  Partial Public Class ComCircleClass
    Public Property CenterPoint As Object
    Public Property Radius As Double
    Public Property U As Object
    Public Property V As Object
  End Class

  Partial Public Class ComComplexArc
    Public Property CenterPoint As Object
    Public Property DeltaZ As Double
  End Class

  Partial Public Class ComComplexArcClass
    Public Property CenterPoint As Object
    Public Property DeltaZ As Double
    Public Property EndParameter As Double
    Public Property MajorRadius As Double
    Public Property MinorRadius As Double
    Public Property StartParameter As Double
    Public Property U As Object
    Public Property V As Object
  End Class

  Partial Public Class ComCurve
  End Class

  Partial Public Class ComEllipse
  End Class

  Partial Public Class ComEllipseArc
    Public Property CenterPoint As Object
    Public Property DeltaZ As Double
  End Class

  Partial Public Class ComEllipseArcClass
    Public Property CenterPoint As Object
    Public Property DeltaZ As Double
    Public Property EndParameter As Double
    Public Property MajorRadius As Double
    Public Property MinorRadius As Double
    Public Property StartParameter As Double
    Public Property U As Object
    Public Property V As Object
  End Class

  Partial Public Class ComEllipseClass
    Public Property CenterPoint As Object
    Public Property MajorRadius As Double
    Public Property MinorRadius As Double
    Public Property U As Object
    Public Property V As Object
  End Class

  Partial Public Class ComLine
    Public Function IsCoincident(Optional arg1 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Public Property Point As Global.Esprit.Point
    Public Property Vector As Object
  End Class

  Partial Public Class ComLineClass
    Public Property Point As Global.Esprit.Point
    Public Property Vector As Object
  End Class

  Partial Public Class ComMatrix
    Public Function Clone() As Object
      Return Nothing
    End Function
    Public Function Inverse() As Object
      Return Nothing
    End Function
    Public Property P As Object
    Public Property W As Object
  End Class

  Partial Public Class ComMatrixClass
    Public Property P As Object
    Public Property U As Object
    Public Property V As Object
    Public Property W As Object
  End Class

  Partial Public Class ComPoint
    Public Sub GetXyz(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing)
    End Sub
    Public Function IsSame(Optional arg1 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Public Function IsSameTolerance(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Boolean
      Return Nothing
    End Function
  End Class

  Partial Public Class ComPointClass
    Public Sub SetXyz(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing)
    End Sub
  End Class

  Partial Public Class ComSegment
    Public Property EndPoint As Object
    Public Property Length As Double
    Public Function Reverse() As Object
      Return Nothing
    End Function
    Public Function SnapPoint(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property StartPoint As Object
    Public Property Unbound As Object
  End Class

  Partial Public Class ComSegmentClass
    Public Property EndPoint As Object
    Public Property StartPoint As Object
  End Class

  Partial Public Class ComVector
    Public Function Reverse() As Object
      Return Nothing
    End Function
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
  End Class

  Partial Public Class ComVectorClass
    Public Sub SetXyz(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing)
    End Sub
  End Class

End Namespace
