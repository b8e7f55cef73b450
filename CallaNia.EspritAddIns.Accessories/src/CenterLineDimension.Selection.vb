Partial Public Class CenterLineDimension

    ''' <summary>
    ''' Starts the picks once the dialog shows: each arc, circle or hole feature picked gets its
    ''' center lines, until the dialog closes.
    ''' </summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        SelectionSetHandler = New SelectionSetHandler(Me, My.Resources.CenterLineDimensionPrompt,
            {EspritConstants.espDigitizeType.espDigitizeArcs, EspritConstants.espDigitizeType.espDigitizeCircles, EspritConstants.espDigitizeType.espDigitizeFeatures}, txtPrompt)
    End Sub

End Class
