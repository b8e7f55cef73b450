Imports System.Drawing
Imports Esprit
Imports EspritConstants
Imports EspritGeometryBase

''' <summary>
''' Visual attributes: temporary drawings of objects in the graphics window. They are made here
''' and shown once added to the document's VisualAttributes.
''' </summary>
Partial Public Class VisualAttributeUtilities

    ''' <summary>A drawing of the object in a colour, weight and line type; half transparent when asked.</summary>
    Public Shared Function GetVisualAttribute(drawnObject As Object, color As Color, lineWeight As espLineWeight,
                                              Optional lineType As espLineType = 0, Optional transparent As Boolean = False) As VisualAttribute
        Return New VisualAttribute With {.Object = drawnObject, .Color = UtilityAnnex.ColorUtilities.ToUInt32(color),
            .LineWeight = lineWeight, .LineType = lineType, .TransparencyFactor = If(transparent, 0.5, 0)}
    End Function

    Public Shared Function GetVisualAttributes(drawnObjects As IEnumerable, color As Color, lineWeight As espLineWeight,
                                               Optional lineType As espLineType = 0, Optional transparent As Boolean = False) As List(Of VisualAttribute)
        Return drawnObjects.Cast(Of Object)().Select(Function(item) GetVisualAttribute(item, color, lineWeight, lineType, transparent)).ToList()
    End Function

    ''' <summary>A point drawn with the three axes of a frame at it.</summary>
    Public Shared Function GetVisualAttributeWithUVW(point As IComPoint, u As IComVector, v As IComVector, w As IComVector, color As Color,
                                                     lineWeight As espLineWeight, Optional transparent As Boolean = False) As VisualAttribute
        Dim attribute As VisualAttribute = GetVisualAttribute(point, color, lineWeight, 0, transparent)
        attribute.U.Vector = u
        attribute.V.Vector = v
        attribute.W.Vector = w
        attribute.U.Enabled = True
        attribute.V.Enabled = True
        attribute.W.Enabled = True
        Return attribute
    End Function

    ''' <summary>A point drawn with one axis, a normal, at it.</summary>
    Public Shared Function GetVisualAttributeWithW(point As IComPoint, w As IComVector, color As Color,
                                                   lineWeight As espLineWeight, Optional transparent As Boolean = False) As VisualAttribute
        Dim attribute As VisualAttribute = GetVisualAttribute(point, color, lineWeight, 0, transparent)
        attribute.W.Vector = w
        attribute.W.Enabled = True
        Return attribute
    End Function

End Class
