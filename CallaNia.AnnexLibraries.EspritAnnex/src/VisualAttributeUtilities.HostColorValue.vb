Imports Esprit
Imports EspritConstants

Partial Public Class VisualAttributeUtilities

    ''' <summary>A drawing of the object in a host colour value (as a graphic object's Color holds it).</summary>
    Public Shared Function GetVisualAttribute(drawnObject As Object, color As UInteger, lineWeight As espLineWeight,
                                              Optional lineType As espLineType = 0, Optional transparent As Boolean = False) As VisualAttribute
        Return New VisualAttribute With {.Object = drawnObject, .Color = color,
            .LineWeight = lineWeight, .LineType = lineType, .TransparencyFactor = If(transparent, 0.5, 0)}
    End Function

End Class
