Imports EspritGeometry
Imports EspritGeometryBase

''' <summary>Moves of geometry given as plain objects, through ManipulationUtilities.</summary>
Partial Public Class GeometryManipulation

    ''' <summary>
    ''' A copy of a bounded element projected along the W axis of a frame onto its plane; False
    ''' for anything that is not bounded geometry or cannot be projected.
    ''' </summary>
    Public Shared Function TryProjectW(element As Object, matrix As ComMatrix, ByRef returnProjected As ComGeoBounded) As Boolean
        returnProjected = Nothing
        Dim bounded As ComGeoBounded = TryCast(element, ComGeoBounded)
        Return bounded IsNot Nothing AndAlso ManipulationUtilities.TryProjectW(bounded, matrix, returnProjected)
    End Function

End Class
