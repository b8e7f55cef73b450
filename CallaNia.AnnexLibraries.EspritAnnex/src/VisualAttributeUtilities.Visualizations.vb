Imports System.Drawing
Imports Esprit
Imports EspritConstants

Partial Public Class VisualAttributeUtilities

    ''' <summary>A drawing of the object, shown in the active document.</summary>
    Public Shared Function Visualize(drawnObject As Object, color As Color, lineWeight As espLineWeight,
                                     Optional lineType As espLineType = 0, Optional transparent As Boolean = False) As VisualAttribute
        Dim attribute As VisualAttribute = GetVisualAttribute(drawnObject, color, lineWeight, lineType, transparent)
        EspritManager.Document.VisualAttributes.Add(attribute)
        Return attribute
    End Function

    ''' <summary>Restyles a drawing; True when its colour or weight changed.</summary>
    Public Shared Function UpdateVisualization(attribute As VisualAttribute, color As UInt32, lineWeight As espLineWeight) As Boolean
        If attribute Is Nothing OrElse (attribute.Color = color AndAlso attribute.LineWeight = lineWeight) Then Return False
        attribute.Color = color
        attribute.LineWeight = lineWeight
        Return True
    End Function

    Public Shared Function UpdateVisualization(attribute As VisualAttribute, color As Color, lineWeight As espLineWeight) As Boolean
        Return UpdateVisualization(attribute, UtilityAnnex.ColorUtilities.ToUInt32(color), lineWeight)
    End Function

    ''' <summary>Shows the drawings in the active document.</summary>
    Public Shared Sub AddVisualizations(attributes As IEnumerable(Of VisualAttribute))
        For Each attribute As VisualAttribute In attributes
            EspritManager.Document.VisualAttributes.Add(attribute)
        Next
    End Sub

    ''' <summary>
    ''' Takes the drawings out of the active document, and forgets them when asked; True when any
    ''' was shown.
    ''' </summary>
    Public Shared Function RemoveVisualizations(attributes As List(Of VisualAttribute), Optional clear As Boolean = False) As Boolean
        Dim shown As VisualAttributes = EspritManager.Document?.VisualAttributes
        Dim removed As Boolean = False
        If shown IsNot Nothing Then
            For Each attribute As VisualAttribute In attributes
                If shown.Cast(Of VisualAttribute)().Contains(attribute) Then
                    shown.Remove(attribute)
                    removed = True
                End If
            Next
        End If
        If clear Then attributes.Clear()
        Return removed
    End Function

End Class
