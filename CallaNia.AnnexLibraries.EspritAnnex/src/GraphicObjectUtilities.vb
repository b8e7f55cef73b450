Imports Esprit
Imports EspritConstants

''' <summary>Checks, copies and removes the graphic objects of the active document.</summary>
Partial Public Class GraphicObjectUtilities

    ''' <summary>True when the item is a graphic object; the object is returned through the last argument.</summary>
    Public Shared Function IsGraphicObject(item As Object, Optional ByRef returnGraphicObject As GraphicObject = Nothing) As Boolean
        returnGraphicObject = TryCast(item, GraphicObject)
        Return returnGraphicObject IsNot Nothing
    End Function

    Public Shared Function IsArc(item As Object, Optional ByRef returnArc As Arc = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espArc, returnArc)
    End Function

    Public Shared Function IsCircle(item As Object, Optional ByRef returnCircle As Circle = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espCircle, returnCircle)
    End Function

    Public Shared Function IsCurve(item As Object, Optional ByRef returnCurve As Curve = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espCurve, returnCurve)
    End Function

    Public Shared Function IsDimension(item As Object, Optional ByRef returnDimension As Dimension = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espDimension, returnDimension)
    End Function

    Public Shared Function IsFeatureChain(item As Object, Optional ByRef returnFeatureChain As FeatureChain = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espFeatureChain, returnFeatureChain)
    End Function

    Public Shared Function IsFeaturePtop(item As Object, Optional ByRef returnFeaturePtop As FeaturePtop = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espFeaturePtop, returnFeaturePtop)
    End Function

    Public Shared Function IsNotes(item As Object, Optional ByRef returnNotes As Notes = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espNotes, returnNotes)
    End Function

    Public Shared Function IsPartOperation(item As Object, Optional ByRef returnPartOperation As PartOperation = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espPartOperation, returnPartOperation)
    End Function

    Public Shared Function IsSegment(item As Object, Optional ByRef returnSegment As Segment = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espSegment, returnSegment)
    End Function

    Public Shared Function IsSTL_Model(item As Object, Optional ByRef returnSTL_Model As STL_Model = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espSTL_Model, returnSTL_Model)
    End Function

    Public Shared Function IsSurface(item As Object, Optional ByRef returnSurface As GraphicObject = Nothing) As Boolean
        Return IsOfType(item, espGraphicObjectType.espSurface, returnSurface)
    End Function

    ''' <summary>True when the item is a graphic object of that type and of class T.</summary>
    Private Shared Function IsOfType(Of T As Class)(item As Object, graphicObjectType As espGraphicObjectType, ByRef returnItem As T) As Boolean
        Dim graphicObject As GraphicObject = Nothing
        returnItem = Nothing
        If IsGraphicObject(item, graphicObject) AndAlso graphicObject.GraphicObjectType = graphicObjectType Then returnItem = TryCast(item, T)
        Return returnItem IsNot Nothing
    End Function

    ''' <summary>Removes the objects from their document; objects in no document are skipped.</summary>
    Public Shared Sub RemoveGraphicObjects(graphicObjects As IEnumerable)
        If graphicObjects Is Nothing Then Return
        For Each graphicObject In graphicObjects.OfType(Of GraphicObject)().ToList()
            graphicObject.Document?.GraphicsCollection.Remove(graphicObject)
        Next
    End Sub

    ''' <summary>A copy of the object in the same document, made by copying it in place through a selection set.</summary>
    Public Shared Function Clone(Of T As GraphicObject)(graphicObject As T) As T
        Dim selectionSet As SelectionSet = SelectionSetUtilities.GetSelectionSet()
        Try
            selectionSet.Add(graphicObject)
            selectionSet.AddCopiesToSelectionSet = True
            selectionSet.Translate(0, 0, 0, 1)
            Return If(selectionSet.Count > 1, TryCast(selectionSet.Item(2), T), Nothing)
        Finally
            SelectionSetUtilities.RemoveSelectionSet(selectionSet)
        End Try
    End Function

    ''' <summary>Reverses a feature chain; False for anything else.</summary>
    Public Shared Function TryReverse(item As Object) As Boolean
        Dim featureChain As FeatureChain = Nothing
        If Not IsFeatureChain(item, featureChain) Then Return False
        featureChain.Reverse()
        Return True
    End Function

    ''' <summary>The objects a technology geometry text stands for; Nothing when it cannot be decoded.</summary>
    Public Shared Function Decode(encodedElements As String) As Object()
        Try
            ' A single entity decodes to the object itself rather than an array.
            Dim decoded As Object = EspritManager.Document.DecodeTechnologyGeometry(encodedElements)
            Return If(decoded Is Nothing, Nothing, If(TryCast(decoded, Object()), New Object() {decoded}))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
