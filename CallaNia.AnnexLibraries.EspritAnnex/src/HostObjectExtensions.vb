Imports System.Runtime.CompilerServices
Imports Esprit
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids

''' <summary>
''' Extension forms of the Shared utilities, for the callers that write them as members of the
''' host's objects.
''' </summary>
Public Module HostObjectExtensions

    <Extension()>
    Public Function CheckAttributes(Of T As IGraphicObject)(graphicObject As T) As T
        Return AttributesUtilities.CheckAttributes(graphicObject)
    End Function

    <Extension()>
    Public Function CheckAttributes(Of T As IGraphicObject)(graphicObjects As IEnumerable(Of T)) As IEnumerable(Of T)
        Return AttributesUtilities.CheckAttributes(graphicObjects)
    End Function

    ''' <summary>The vector from this point to another, of unit length unless asked otherwise.</summary>
    <Extension()>
    Public Function GetComVector(fromPoint As IPoint, toPoint As IPoint, Optional makeUnitVector As Boolean = True) As ComVector
        Return ComGeometryUtilities.GetComVector(fromPoint, toPoint, makeUnitVector)
    End Function

    ''' <summary>
    ''' The same for COM points, called unqualified: a caller that imports both this namespace and
    ''' ComGeometryUtilities finds GetComVector here first.
    ''' </summary>
    Public Function GetComVector(fromPoint As IComPoint, toPoint As IComPoint, Optional makeUnitVector As Boolean = True) As ComVector
        Return ComGeometryUtilities.GetComVector(fromPoint, toPoint, makeUnitVector)
    End Function

    ''' <summary>The height of the point above a plane.</summary>
    <Extension()>
    Public Function LocalZ(point As Point, plane As Plane) As Double
        Return PlaneUtilities.LocalZ(CType(point, IPoint), plane)
    End Function

    <Extension()>
    Public Function GetPlaneMatrix(plane As IPlane) As ComMatrix
        Return PlaneUtilities.GetPlaneMatrix(CType(plane, Plane))
    End Function

    ''' <summary>True when the values differ by no more than the system tolerance.</summary>
    <Extension()>
    Public Function EqualWithinTolerance(value1 As Double, value2 As Double) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(value1, value2)
    End Function

    <Extension()>
    Public Function GetBoundingBox(solidLoop As ISolidLoop, matrix As IComMatrix) As IComPoint()
        Return SolidEntityUtilities.GetBoundingBox(solidLoop, matrix)
    End Function

    <Extension()>
    Public Function GetBoundingBox(solidSurface As ISolidSurface, matrix As IComMatrix) As IComPoint()
        Return SolidEntityUtilities.GetBoundingBox(solidSurface, matrix)
    End Function

    ''' <summary>
    ''' The two corners of the box of a body, face, loop, edge or vertex in the coordinates of a
    ''' matrix; False for other entities or when the host gives no box.
    ''' </summary>
    <Extension()>
    Public Function TryGetBoundingBox(solidEntity As ISolidEntity, matrix As IComMatrix, ByRef returnBoundingBox As IComPoint()) As Boolean
        returnBoundingBox = Nothing
        Try
            Select Case True
                Case TypeOf solidEntity Is ISolidBody
                    returnBoundingBox = SolidEntityUtilities.GetBoundingBox(AddressOf DirectCast(solidEntity, ISolidBody).Box, matrix)
                Case TypeOf solidEntity Is ISolidFace
                    returnBoundingBox = SolidEntityUtilities.GetBoundingBox(AddressOf DirectCast(solidEntity, ISolidFace).Box, matrix)
                Case TypeOf solidEntity Is ISolidEdge
                    returnBoundingBox = SolidEntityUtilities.GetBoundingBox(AddressOf DirectCast(solidEntity, ISolidEdge).Box, matrix)
                Case TypeOf solidEntity Is ISolidLoop
                    returnBoundingBox = SolidEntityUtilities.GetBoundingBox(DirectCast(solidEntity, ISolidLoop), matrix)
                Case TypeOf solidEntity Is ISolidVertex
                    Dim point As IComPoint = DirectCast(solidEntity, ISolidVertex).Geometry
                    Dim x, y, z As Double
                    PlaneUtilities.GetXYZLocal(point, matrix, x, y, z)
                    returnBoundingBox = {New ComPoint With {.X = x, .Y = y, .Z = z}, New ComPoint With {.X = x, .Y = y, .Z = z}}
            End Select
        Catch ex As Exception
            returnBoundingBox = Nothing
        End Try
        Return returnBoundingBox IsNot Nothing
    End Function

End Module
