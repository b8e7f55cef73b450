''' <summary>
''' Exposes a graphic object's layer name under a resource-based display name.
''' </summary>
Public Interface IGraphicObjectData
    <DisplayNameResource("Layer", False)> Property LayerName() As String
End Interface
