Imports Esprit

''' <summary>
''' Gives new objects the attributes the host would: the configured default colour, line type
''' and line weight when UseDefaultAttributes is on, else the document's active ones. An object
''' without a layer goes onto the active layer.
''' </summary>
Partial Public Class AttributesUtilities
    Inherits AttributesUtilitiesBase

    Public Shared Function CheckAttributes(Of T As IGraphicObject)(graphicObject As T) As T
        If graphicObject Is Nothing Then Return graphicObject
        Dim document As Document = EspritManager.Document
        If document Is Nothing Then Return graphicObject
        With document.Application.Configuration
            If .UseDefaultAttributes Then
                SetAttributes(graphicObject, CUInt(.DefaultColor), .DefaultLineType, .DefaultLineWeight)
            Else
                SetAttributes(graphicObject, CUInt(document.ActiveColor), document.ActiveLineType, document.ActiveLineWeight)
            End If
        End With
        If graphicObject.Layer Is Nothing Then graphicObject.Layer = document.ActiveLayer
        Return graphicObject
    End Function

    Public Shared Function CheckAttributes(Of T As IGraphicObject)(graphicObjects As IEnumerable(Of T)) As IEnumerable(Of T)
        Dim checkedObjects = graphicObjects.ToList()
        checkedObjects.ForEach(Sub(item) CheckAttributes(item))
        Return checkedObjects
    End Function

    Public Shared Function CheckAttributes(Of T As IGraphicObject)(graphicObjects As T()) As T()
        For Each item In graphicObjects
            CheckAttributes(item)
        Next
        Return graphicObjects
    End Function

End Class
