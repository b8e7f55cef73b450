' Builds fixed orientation matrices for isometric and top views, each from three axis vectors
' passed to the geometry helpers.
Imports EspritGeometry

Public Class ViewUtilities
  ''' <summary>
  ''' Rounded, these are 0.7071, 0.5774, 0.4082 and 0.8165. They make each axis below unit length;
  ''' for the X axis, the squared components give 1/2 + 1/6 + 1/3 = 1.
  ''' </summary>
  Public Shared ReadOnly InvRoot2 As Double = 1 / Math.Sqrt(2)
  Public Shared ReadOnly InvRoot3 As Double = 1 / Math.Sqrt(3)
  Public Shared ReadOnly InvRoot6 As Double = 1 / Math.Sqrt(6)
  Public Shared ReadOnly InvRoot6x2 As Double = 2 / Math.Sqrt(6)

  Public Shared Function GetStandardIsoViewMatrix() As ComMatrix
    ' The axes are mutually perpendicular: X·Y = −1/2 + 1/6 + 1/3 = 0 and X·Z = 0 + 2/6 − 1/3 = 0.
    Dim comVectorXAxis As ComVector = ComGeometryUtilities.GetComVector(InvRoot2, InvRoot6, -InvRoot3, True)
    Dim comVectorYAxis As ComVector = ComGeometryUtilities.GetComVector(-InvRoot2, InvRoot6, -InvRoot3, True)
    Dim comVectorZAxis As ComVector = ComGeometryUtilities.GetComVector(0, InvRoot6x2, InvRoot3, True)
    Return ComGeometryUtilities.GetComMatrix(comVectorXAxis, comVectorYAxis, comVectorZAxis)
  End Function

  Public Shared Function GetZXIsoViewMatrix() As ComMatrix
    Dim comVectorXAxis As ComVector = ComGeometryUtilities.GetComVector(InvRoot2, InvRoot6, -InvRoot3, True)
    Dim comVectorYAxis As ComVector = ComGeometryUtilities.GetComVector(0, InvRoot6x2, InvRoot3, True)
    Dim comVectorZAxis As ComVector = ComGeometryUtilities.GetComVector(InvRoot2, -InvRoot6, InvRoot3, True)
    Return ComGeometryUtilities.GetComMatrix(comVectorXAxis, comVectorYAxis, comVectorZAxis)
  End Function

  Public Shared Function GetZXTopViewMatrix() As ComMatrix
    ' Each axis is a plain basis vector, so this matrix only permutes the coordinate axes.
    Dim comVectorXAxis As ComVector = ComGeometryUtilities.GetComVector(0, 1, 0, True)
    Dim comVectorYAxis As ComVector = ComGeometryUtilities.GetComVector(0, 0, 1, True)
    Dim comVectorZAxis As ComVector = ComGeometryUtilities.GetComVector(1, 0, 0, True)
    Return ComGeometryUtilities.GetComMatrix(comVectorXAxis, comVectorYAxis, comVectorZAxis)
  End Function
End Class
