Imports Esprit
Imports EspritConstants

Partial Public Class GraphicsCollectionUtilities

    ''' <summary>Finds the operation with the key given in the graphics collection of the document given.</summary>
    Public Shared Function PartOperationExists(document As Document, key As String, ByRef returnPartOperation As PartOperation) As Boolean
        returnPartOperation = document.GraphicsCollection.Cast(Of GraphicObject)().
            Where(Function(item) item.GraphicObjectType = espGraphicObjectType.espPartOperation AndAlso item.Key = key).
            Cast(Of PartOperation)().FirstOrDefault()
        Return returnPartOperation IsNot Nothing
    End Function

End Class
