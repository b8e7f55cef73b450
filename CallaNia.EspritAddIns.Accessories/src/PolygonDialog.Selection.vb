Partial Public Class PolygonDialog

    ''' <summary>Starts the picks once the dialog shows: each point picked gets a feature, until the dialog closes.</summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        SelectionSetHandler = New SelectionSetHandler(Me, My.Resources.FeatureShapesPolygonPrompt, {EspritConstants.espDigitizeType.espDigitizePoints}, txtPrompt)
    End Sub

End Class
