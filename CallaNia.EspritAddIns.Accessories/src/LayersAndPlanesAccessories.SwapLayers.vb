Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class LayersAndPlanesAccessories

    ''' <summary>
    ''' Shows the hidden layers and hides the shown ones. With no hidden layer nothing is done,
    ''' as every layer would be hidden. When the active layer is hidden, the first layer now shown
    ''' becomes active, so new objects stay visible.
    ''' </summary>
    Public Shared Sub SwapLayers()
        Dim layers As List(Of Esprit.Layer) = LayerUtilities.GetLayers().ToList()
        If layers.All(Function(layer) layer.Visible) Then Exit Sub
        EspritManager.Document.OpenUndoTransaction()
        For Each layer As Esprit.Layer In layers
            layer.Visible = Not layer.Visible
        Next
        If Not LayerUtilities.GetActiveLayer().Visible Then
            EspritManager.Document.ActiveLayer = layers.First(Function(layer) layer.Visible)
        End If
        EspritManager.Document.CloseUndoTransaction(True)
        EspritManager.Document.Refresh()
    End Sub

End Class
