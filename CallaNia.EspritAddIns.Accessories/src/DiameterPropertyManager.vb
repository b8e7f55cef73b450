' Reads a diameter from circles, arcs and horizontal segments or lines, stores it as custom
' properties on the object, and writes a radius back into the geometry. HasDiameter measures the
' diameter and reports whether a horizontal item lies in the ZX plane. UpdateRadius uses that same
' flag to decide which coordinate to set. AddDiameter keeps two double custom properties per
' object: the first hidden and the second shown under a caption, both holding the same value.
Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class DiameterPropertyManager

    Private ReadOnly diameterPropertyName As String()
    Private graphicsCollection As Esprit.GraphicsCollection
    Private group As Esprit.Group

    ''' <summary>
    ''' Returns Nothing when the object's custom properties cannot be cast or read, so callers must
    ''' check for Nothing.
    ''' </summary>
    Private Function GetCustomProperties(graphicObj As Esprit.GraphicObject) As EspritProperties.CustomProperties
        Try
            Return CType(graphicObj.CustomProperties, EspritProperties.CustomProperties)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each of the two property names gets a double property, added with value 0 when the check
    ''' reports it missing. Both are then set to the diameter.
    ''' </summary>
    Private Sub AddDiameter(graphicObject As Esprit.GraphicObject, diameter As Double)
        Dim propertyCollection As EspritProperties.CustomProperties = CType(graphicObject.CustomProperties, EspritProperties.CustomProperties)
        Dim diameterProperties(1) As EspritProperties.CustomProperty
        For i As Integer = 0 To 1
            If Not CustomPropertyUtilities.HasCustomDouble(propertyCollection, diameterPropertyName(i), diameterProperties(i)) Then
                diameterProperties(i) = CustomPropertyUtilities.AddCustomDouble(propertyCollection, diameterPropertyName(i), 0, False, True, Nothing, Nothing)
            End If
        Next
        diameterProperties(0).Value = diameter
        diameterProperties(0).Visible = False
        diameterProperties(1).Caption = My.Resources.DiameterPropertyCaption
        diameterProperties(1).Value = diameter
    End Sub

    ''' <summary>
    ''' Returns False for vertical or angled segments and lines and for other object types, leaving
    ''' returnDiameter unchanged. returnInZX is only ever set to True here, so the caller's incoming
    ''' value is kept for items that are not in ZX.
    ''' </summary>
    Private Function HasDiameter(graphicObject As Esprit.GraphicObject, ByRef returnDiameter As Double, Optional ByRef returnInZX As Boolean = False) As Boolean
        Dim found As Boolean
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espCircle
                Dim circleItem As Esprit.Circle = CType(graphicObject, Esprit.Circle)
                returnDiameter = 2 * circleItem.Radius
                found = True
            Case EspritConstants.espGraphicObjectType.espArc
                Dim arcItem As Esprit.Arc = CType(graphicObject, Esprit.Arc)
                returnDiameter = 2 * arcItem.Radius
                found = True
            Case EspritConstants.espGraphicObjectType.espSegment
                Dim segmentItem As Esprit.Segment = CType(graphicObject, Esprit.Segment)
                If GeometryUtilities.IsHorizontalZX(segmentItem) Then
                    ' The radius is the X coordinate, which is equal at both ends of a horizontal
                    ' item, so their sum is the diameter. For example, XStart = 5 and XEnd = 5
                    ' give 10.
                    returnDiameter = segmentItem.XStart + segmentItem.XEnd
                    returnInZX = True
                    found = True
                ElseIf GeometryUtilities.IsHorizontal(segmentItem) Then
                    returnDiameter = segmentItem.YStart + segmentItem.YEnd
                    found = True
                End If
            Case EspritConstants.espGraphicObjectType.espLine
                Dim lineItem As Esprit.Line = CType(graphicObject, Esprit.Line)
                If GeometryUtilities.IsHorizontalZX(lineItem) Then
                    returnDiameter = 2 * lineItem.X
                    returnInZX = True
                    found = True
                ElseIf GeometryUtilities.IsHorizontal(lineItem) Then
                    returnDiameter = 2 * lineItem.Y
                    found = True
                End If
        End Select
        Return found
    End Function

    ''' <summary>
    ''' Expects a radius, that is half of what HasDiameter returns. inZX must match the flag
    ''' HasDiameter reported, or the wrong coordinate is changed.
    ''' </summary>
    Private Sub UpdateRadius(graphicObject As Esprit.GraphicObject, radius As Double, Optional inZX As Boolean = False)
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espCircle
                CType(graphicObject, Esprit.Circle).Radius = radius
            Case EspritConstants.espGraphicObjectType.espArc
                CType(graphicObject, Esprit.Arc).Radius = radius
            Case EspritConstants.espGraphicObjectType.espSegment
                Dim segmentItem As Esprit.Segment = CType(graphicObject, Esprit.Segment)
                If inZX Then
                    ' Both ends get the same value so that the segment stays horizontal at the new
                    ' radius.
                    segmentItem.XStart = radius
                    segmentItem.XEnd = radius
                Else
                    segmentItem.YStart = radius
                    segmentItem.YEnd = radius
                End If
            Case EspritConstants.espGraphicObjectType.espLine
                Dim lineItem As Esprit.Line = CType(graphicObject, Esprit.Line)
                If inZX Then
                    lineItem.X = radius
                Else
                    lineItem.Y = radius
                End If
        End Select
    End Sub

End Class
