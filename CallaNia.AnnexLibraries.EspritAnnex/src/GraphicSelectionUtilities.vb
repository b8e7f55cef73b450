Imports Esprit
Imports EspritConstants

''' <summary>
''' Asks the user to pick one object of a kind in the graphics window, and names what was picked.
''' </summary>
Public Class GraphicSelectionUtilities

    Public Enum EspritSelectableObjectType
        none
        graphicObject
        solidEntity
    End Enum

    ''' <summary>Tells whether the object is a graphic object or a solid entity, and hands it on as that.</summary>
    Public Shared Function GetEspritSelectableObjectType(obj As Object, ByRef returnGraphicObject As IGraphicObject,
                                                         ByRef returnSolidEntity As EspritSolids.ISolidEntity) As EspritSelectableObjectType
        returnGraphicObject = TryCast(obj, IGraphicObject)
        If returnGraphicObject IsNot Nothing Then Return EspritSelectableObjectType.graphicObject
        returnSolidEntity = TryCast(obj, EspritSolids.ISolidEntity)
        If returnSolidEntity IsNot Nothing Then Return EspritSelectableObjectType.solidEntity
        Return EspritSelectableObjectType.none
    End Function

    Public Shared Function TryGetPoint(prompt As String, ByRef returnPoint As Point) As Boolean
        Return TryGetElement(prompt, espGraphicObjectType.espPoint, returnPoint)
    End Function

    Public Shared Function TryGetOperation(prompt As String, ByRef returnOperation As PartOperation) As Boolean
        Return TryGetElement(prompt, espGraphicObjectType.espOperation, returnOperation)
    End Function

    Public Shared Function TryGetFeaturePtop(prompt As String, ByRef returnFeaturePtop As FeaturePtop) As Boolean
        Return TryGetElement(prompt, espGraphicObjectType.espFeaturePtop, returnFeaturePtop)
    End Function

    Public Shared Function TryGetDimension(prompt As String, ByRef returnDimension As Dimension) As Boolean
        Return TryGetElement(prompt, espGraphicObjectType.espDimension, returnDimension)
    End Function

    ''' <summary>
    ''' The host's pick prompt throws when the user presses Escape: that, or a pick of another kind,
    ''' gives False.
    ''' </summary>
    Private Shared Function TryGetElement(Of T As Class)(prompt As String, graphicObjectType As espGraphicObjectType, ByRef returnElement As T) As Boolean
        Try
            returnElement = TryCast(EspritManager.Document.GetAnyElement(prompt, graphicObjectType), T)
        Catch ex As Exception
            returnElement = Nothing
        End Try
        Return returnElement IsNot Nothing
    End Function

    ''' <summary>
    ''' The host's type name of a graphic object with its key and name, for example "Segment 12 (Top)";
    ''' for a solid entity, its type and identity.
    ''' </summary>
    Public Shared Function GetDisplayName(obj As Object) As String
        Dim graphicObject As IGraphicObject = Nothing
        Dim solidEntity As EspritSolids.ISolidEntity = Nothing
        Select Case GetEspritSelectableObjectType(obj, graphicObject, solidEntity)
            Case EspritSelectableObjectType.graphicObject
                Dim name As String = TryCast(CallByName(graphicObject, "Name", CallType.Get), String)
                Return graphicObject.GuiTypeName & " " & graphicObject.Key & If(String.IsNullOrEmpty(name), String.Empty, " (" & name & ")")
            Case EspritSelectableObjectType.solidEntity
                Return solidEntity.Type.ToString() & " " & solidEntity.Identity
            Case Else
                Return If(obj Is Nothing, String.Empty, TypeName(obj))
        End Select
    End Function

End Class
