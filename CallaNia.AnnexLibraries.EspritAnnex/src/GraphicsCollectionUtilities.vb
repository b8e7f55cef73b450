Imports Esprit
Imports EspritConstants

''' <summary>Adds to and looks up the graphics collection of the active document.</summary>
Public Class GraphicsCollectionUtilities

    ''' <summary>Adds an element (COM geometry or a host object); False when the host refuses it.</summary>
    Public Shared Function TryAdd(element As Object, ByRef returnGraphicObject As IGraphicObject) As Boolean
        ' Any exception is swallowed and reported as False with the output set to Nothing. This
        ' covers the host refusing the element, a missing graphics collection, and an added object
        ' that cannot be cast to IGraphicObject.
        Try
            returnGraphicObject = AttributesUtilities.CheckAttributes(CType(EspritManager.GraphicsCollection.Add(element), IGraphicObject))
        Catch ex As Exception
            returnGraphicObject = Nothing
        End Try
        ' The result is also False when CheckAttributes hands back Nothing.
        Return returnGraphicObject IsNot Nothing
    End Function

    ''' <summary>Adds the elements that the host takes and returns what was added.</summary>
    Public Shared Function AddRange(elements As IEnumerable) As IEnumerable(Of IGraphicObject)
        ' Refused elements are skipped silently. The list keeps the input order but can be shorter
        ' than elements, and elements itself must not be Nothing.
        Dim added As New List(Of IGraphicObject)
        For Each element In elements
            Dim graphicObject As IGraphicObject = Nothing
            If TryAdd(element, graphicObject) Then added.Add(graphicObject)
        Next
        Return added
    End Function

    ''' <summary>
    ''' Each keyed lookup matches both the object type and the key through FindKey. TryCast then
    ''' turns a match of an unexpected .NET type into False instead of an exception.
    ''' </summary>
    Public Shared Function PartOperationExists(key As String, ByRef returnPartOperation As PartOperation) As Boolean
        returnPartOperation = TryCast(FindKey(key, espGraphicObjectType.espPartOperation), PartOperation)
        Return returnPartOperation IsNot Nothing
    End Function

    Public Shared Function FreeFormFeatureExists(key As String, ByRef returnFreeFormFeature As FreeFormFeature) As Boolean
        returnFreeFormFeature = TryCast(FindKey(key, espGraphicObjectType.espFreeFormFeature), FreeFormFeature)
        Return returnFreeFormFeature IsNot Nothing
    End Function

    Public Shared Function SolidExists(key As String, ByRef returnSolid As Solid) As Boolean
        returnSolid = TryCast(FindKey(key, espGraphicObjectType.espSolid), Solid)
        Return returnSolid IsNot Nothing
    End Function

    Public Shared Function SolidExists(key As String, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        Dim solid As Solid = Nothing
        ' The solid is resolved by key first. A found solid with no SolidBody still gives False.
        returnSolidBody = If(SolidExists(key, solid), solid.SolidBody, Nothing)
        Return returnSolidBody IsNot Nothing
    End Function

    ''' <summary>
    ''' Returns the first match in collection order, or Nothing when the active document has no
    ''' graphics collection.
    ''' </summary>
    Private Shared Function FindKey(key As String, graphicObjectType As espGraphicObjectType) As GraphicObject
        If EspritManager.GraphicsCollection Is Nothing Then Return Nothing
        Return EspritManager.GraphicsCollection.Cast(Of GraphicObject)().FirstOrDefault(Function(item) item.GraphicObjectType = graphicObjectType AndAlso item.Key = key)
    End Function

End Class
