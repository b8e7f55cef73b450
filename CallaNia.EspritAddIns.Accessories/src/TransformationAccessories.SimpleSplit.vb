Imports Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class TransformationAccessories

#Region " Split "

    ''' <summary>
    ''' Splits one picked element at one picked point, pick after pick, until the user presses
    ''' Escape. Each split is one undo step; a point off the element or at one of its ends leaves
    ''' the element whole.
    ''' </summary>
    Public Shared Sub SimpleSplit()
        Dim document As Document = EspritManager.Document
        Dim graphicObjectTypes() As EspritConstants.espGraphicObjectType = {EspritConstants.espGraphicObjectType.espSegment,
                                                                           EspritConstants.espGraphicObjectType.espArc,
                                                                           EspritConstants.espGraphicObjectType.espCircle,
                                                                           EspritConstants.espGraphicObjectType.espCurve,
                                                                           EspritConstants.espGraphicObjectType.espFeatureChain}
        Do
            Dim element As IGraphicObject
            Try
                element = CType(document.GetAnyElement(My.Resources.SimpleSplitPickElementToSplit, graphicObjectTypes), IGraphicObject)
            Catch ex As Exception
                'Press ESCAPE to exit
                Exit Do
            End Try
            Dim point As Point = Nothing
            If Not GraphicSelectionUtilities.TryGetPoint(My.Resources.SimpleSplitPickPointToSplitAt, point) Then Exit Do
            document.OpenUndoTransaction()
            Dim wasSplit As Boolean = Split(element, point)
            document.CloseUndoTransaction(True)
            If wasSplit Then document.Refresh()
        Loop
    End Sub

#End Region

End Class
