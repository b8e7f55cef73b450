Imports Esprit

''' <summary>The layers of the active document, found by name.</summary>
Partial Public Class LayerUtilities

    Public Shared Function GetActiveLayer() As Layer
        Return EspritManager.Document.ActiveLayer
    End Function

    Public Shared Function GetLayers() As IEnumerable(Of Layer)
        Return EspritManager.Document.Layers.Cast(Of Layer)()
    End Function

    Public Shared Function LayerExists(name As String, Optional ByRef returnLayer As Layer = Nothing) As Boolean
        returnLayer = GetLayers().FirstOrDefault(Function(layer) layer.Name = name)
        Return returnLayer IsNot Nothing
    End Function

    ''' <summary>
    ''' The layer of that name, added when there is none; a new layer gets the visibility asked
    ''' for. With makeActive the layer becomes the active one, so new objects go onto it.
    ''' </summary>
    Public Shared Function GetLayer(name As String, Optional visible As Boolean = True, Optional makeActive As Boolean = False) As Layer
        Dim layer As Layer = Nothing
        If Not LayerExists(name, layer) Then
            layer = EspritManager.Document.Layers.Add(name)
            layer.Visible = visible
        End If
        If makeActive Then EspritManager.Document.ActiveLayer = layer
        Return layer
    End Function

    ''' <summary>
    ''' Removes a layer with the objects on it. When it was the active layer, the first layer left
    ''' becomes active. The last layer is kept.
    ''' </summary>
    Public Shared Function RemoveLayer(name As String) As Boolean
        Dim layer As Layer = Nothing
        With EspritManager.Document
            If Not LayerExists(name, layer) OrElse .Layers.Count < 2 Then Return False
            GraphicObjectUtilities.RemoveGraphicObjects(.GraphicsCollection.Cast(Of GraphicObject)().Where(Function(item) item.Layer Is layer).ToList())
            .Layers.Remove(name)
            If .ActiveLayer Is layer Then .ActiveLayer = .Layers.Item(1)
        End With
        Return True
    End Function

End Class
