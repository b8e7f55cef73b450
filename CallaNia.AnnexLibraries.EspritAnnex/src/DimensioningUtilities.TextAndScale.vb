Imports Esprit

Partial Public Class DimensioningUtilities

    ''' <summary>Moves the text of the dimension so that its first line starts at the point.</summary>
    Public Shared Sub MoveDimensionText(dimension As Dimension, point As IPoint)
        If dimension.Notes.Count = 0 Then Return
        Dim first = dimension.Notes(1)
        Dim dx As Double = point.X - first.X, dy As Double = point.Y - first.Y, dz As Double = point.Z - first.Z
        For index As Integer = 1 To dimension.Notes.Count
            With dimension.Notes(index)
                .X += dx : .Y += dy : .Z += dz
            End With
        Next
        EspritManager.Document.Refresh()
    End Sub

    ''' <summary>Scales the sizes and distances of the dimensioning settings by the factor.</summary>
    Public Shared Sub ScaleDimensioningParameters(scaleFactor As Double)
        With EspritManager.Configuration.ConfigurationDimension
            .ArrowHeight *= scaleFactor
            .ArrowWidth *= scaleFactor
            .DatumDistance *= scaleFactor
            .LeaderDistance *= scaleFactor
            .WitnessDistance *= scaleFactor
            .WitnessExtentDistance *= scaleFactor
        End With
    End Sub

End Class
