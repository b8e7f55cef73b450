Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class DiameterPropertyManager

    ''' <summary>
    ''' Follows the active document: circles, arcs and horizontal segments and lines that are made
    ''' or grouped get their diameter as a custom property.
    ''' </summary>
    Public Sub New()
        ' Index 0 names the hidden copy of the diameter and index 1 the visible one; OnModify
        ' compares the two to tell whether the user or the geometry changed.
        diameterPropertyName = {"Accessories.DiameterPropertyManager.Diameter", "Accessories.Diameter"}
        graphicsCollection = EspritManager.Document.GraphicsCollection
        group = EspritManager.Document.Group
        ' Each handler added here is removed in Disconnect, which sets both sources to Nothing, so
        ' a second Disconnect removes nothing.
        AddHandler graphicsCollection.OnCreate, AddressOf graphicsCollection_OnCreate
        AddHandler graphicsCollection.OnModify, AddressOf graphicsCollection_OnModify
        AddHandler group.OnAdd, AddressOf group_OnAdd
    End Sub

    Friend Sub Disconnect()
        If graphicsCollection IsNot Nothing Then
            RemoveHandler graphicsCollection.OnCreate, AddressOf graphicsCollection_OnCreate
            RemoveHandler graphicsCollection.OnModify, AddressOf graphicsCollection_OnModify
        End If
        If group IsNot Nothing Then RemoveHandler group.OnAdd, AddressOf group_OnAdd
        graphicsCollection = Nothing
        group = Nothing
    End Sub

    Private Sub graphicsCollection_OnCreate(GraphicsArray As Object)
        ' The event gives an untyped object, so it is cast to IEnumerable so that UpdateDiameters
        ' can filter out the graphic objects.
        UpdateDiameters(CType(GraphicsArray, IEnumerable))
    End Sub

    Private Sub group_OnAdd(ByRef objects As Array, digitizedInfo As Object)
        UpdateDiameters(objects)
    End Sub

    ''' <summary>
    ''' A visible diameter that no longer matches the hidden copy was edited by the user: the
    ''' geometry takes it. Otherwise the geometry changed and the diameter follows it.
    ''' </summary>
    Private Sub graphicsCollection_OnModify(GraphicsArray As Object)
        ' OfType skips any item in the array that is not a GraphicObject.
        For Each graphicObject As Esprit.GraphicObject In CType(GraphicsArray, IEnumerable).OfType(Of Esprit.GraphicObject)()
            Dim diameter As Double, inZX As Boolean
            ' Objects without a diameter are skipped; inZX is kept for UpdateRadius.
            If Not HasDiameter(graphicObject, diameter, inZX) Then Continue For
            Dim customProperties = GetCustomProperties(graphicObject)
            Dim hidden As EspritProperties.CustomProperty = Nothing, shown As EspritProperties.CustomProperty = Nothing
            ' If hidden is 10 and shown is 12, the user edited it: the radius becomes 6 and 12 is
            ' written. If both are 10 and the geometry now gives 14, 14 is written. If either
            ' property is missing, the geometry's value is used.
            If customProperties IsNot Nothing AndAlso
               CustomPropertyUtilities.HasCustomDouble(customProperties, diameterPropertyName(0), hidden) AndAlso
               CustomPropertyUtilities.HasCustomDouble(customProperties, diameterPropertyName(1), shown) AndAlso
               CDbl(shown.Value) <> CDbl(hidden.Value) Then
                diameter = CDbl(shown.Value)
                UpdateRadius(graphicObject, diameter / 2, inZX)
            End If
            ' The diameter is written in both cases, whether it came from the user's edit or from
            ' the geometry.
            AddDiameter(graphicObject, diameter)
        Next
    End Sub

    Private Sub UpdateDiameters(graphicObjects As IEnumerable)
        For Each graphicObject As Esprit.GraphicObject In graphicObjects.OfType(Of Esprit.GraphicObject)()
            Dim diameter As Double
            ' Unlike OnModify, there is no comparison here: the geometry's diameter is written,
            ' but only when the object has custom properties.
            If HasDiameter(graphicObject, diameter) AndAlso GetCustomProperties(graphicObject) IsNot Nothing Then AddDiameter(graphicObject, diameter)
        Next
    End Sub

End Class
