Partial Public Class ComGeometryUtilities

    ''' <summary>
    ''' The vector between two host points (a host point is both a point and a COM point, so this
    ''' picks one way of reading it).
    ''' </summary>
    Public Shared Function GetComVector(ByVal fromPoint As Esprit.Point,
                                        ByVal toPoint As Esprit.Point,
                                        Optional ByVal makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        Return GetComVector(CType(fromPoint, Esprit.IPoint), CType(toPoint, Esprit.IPoint), makeUnitVector)
    End Function

End Class
