Imports Esprit

''' <summary>The objects a graphics collection event hands over.</summary>
Partial Public Class GraphicsArrayUtilities

    ''' <summary>The solids among the objects of a graphics collection event.</summary>
    Public Shared Function GetSolids(graphicsArray As Object) As IEnumerable(Of Solid)
        Dim items As IEnumerable = TryCast(graphicsArray, IEnumerable)
        If items Is Nothing Then Return Enumerable.Empty(Of Solid)()
        Return items.OfType(Of Solid)().ToList()
    End Function

End Class
