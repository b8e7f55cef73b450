Imports System.CodeDom.Compiler
Imports System.Runtime.CompilerServices

Public Class CadFeatureUtilities

  ''' <summary>
  ''' Tries to get the bounding box for <paramref name="cadFeature"/>.
  ''' </summary>
  ''' <param name="cadFeature">The CAD-Feature for which to determine the bounding box.</param>
  ''' <param name="matrix">Coordinate system matrix in which to get the bounding box.</param>
  ''' <param name="returnBoundingBox">Returns an array of vertices that define the bounding box.</param>
  ''' <returns>True if the bounding box could be determined; otherwise false.</returns>
  Public Shared Function HasBoundingBox(cadFeature As Esprit.CadFeature,
                                        matrix As EspritGeometryBase.IComMatrix,
                                        ByRef returnBoundingBox As EspritGeometryBase.IComPoint()) _
    As Boolean
    Dim solidFaces As EspritSolids.SolidFaces = cadFeature.Faces
    ' A feature with no faces returns False and leaves returnBoundingBox untouched, so callers
    ' must check the result before reading it.
    Dim boundingBoxFound As Boolean = solidFaces.Count > 0
    If boundingBoxFound Then returnBoundingBox = SolidEntityUtilities.GetBoundingBox(solidFaces, matrix)
    Return boundingBoxFound
  End Function

End Class
