Imports Esprit

Partial Public Class GraphicsArrayUtilities

    ''' <summary>The operations among the objects of a graphics collection event.</summary>
    Public Shared Function GetOperations(graphicsArray As Object) As IEnumerable(Of PartOperation)
        ' Keeps only the items that are PartOperation objects. GetPartOperations below returns the
        ' same list, so either name can be used.
        Return ItemsOfType(Of PartOperation)(graphicsArray)
    End Function

    Public Shared Function GetPartOperations(graphicsArray As Object) As IEnumerable(Of PartOperation)
        Return ItemsOfType(Of PartOperation)(graphicsArray)
    End Function

    Public Shared Function GetFeatureChains(graphicsArray As Object) As IEnumerable(Of FeatureChain)
        Return ItemsOfType(Of FeatureChain)(graphicsArray)
    End Function

    ''' <summary>
    ''' Anything that is not enumerable, Nothing included, gives an empty sequence instead of an
    ''' error. Otherwise the items of type T are copied into a list, so enumerating the result again
    ''' does not read graphicsArray.
    ''' </summary>
    Private Shared Function ItemsOfType(Of T)(graphicsArray As Object) As IEnumerable(Of T)
        Dim items As IEnumerable = TryCast(graphicsArray, IEnumerable)
        If items Is Nothing Then Return Enumerable.Empty(Of T)()
        Return items.OfType(Of T)().ToList()
    End Function

End Class
