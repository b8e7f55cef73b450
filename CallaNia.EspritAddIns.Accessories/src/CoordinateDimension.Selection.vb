Partial Public Class CoordinateDimension

    ''' <summary>
    ''' Starts the picks once the dialog shows: a point or solid vertex to dimension, then the
    ''' place of its label, in turn until the dialog closes.
    ''' </summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        SelectionSetHandler = New SelectionSetHandler(Me, My.Resources.CoordinateDimensionPrompt,
            {EspritConstants.espDigitizeType.espDigitizePoints, EspritConstants.espDigitizeType.espDigitizeSolidVertices}, txtPrompt)
    End Sub

End Class
