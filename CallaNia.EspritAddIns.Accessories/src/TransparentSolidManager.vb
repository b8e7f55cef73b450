' Makes solids show as per-face visual attributes in the solid's colour, then ungroups each solid
' and hides its layer. The face attribute lists are built once per solid key and cached in a
' shared dictionary, so they outlive any one instance. They are reused on every later pick or
' refresh pass.
Imports System.Collections.Generic
Imports CallaNia.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports Esprit
Imports EspritConstants

Public Class TransparentSolidManager

    ''' <summary>
    ''' Solid key to its face visual attributes; once stored, a list is reused as is, so a solid
    ''' recoloured later keeps its first colour here.
    ''' </summary>
    Private Shared transparentSolids As New Dictionary(Of String, List(Of VisualAttribute))
    Private WithEvents SelectionSetHandler As SelectionSetHandler

    Public Sub New()

        SelectionSetHandler = New SelectionSetHandler("Pick solid to make transparent", New EspritConstants.espDigitizeType() {espDigitizeType.espSolids}, False)

    End Sub

    ''' <summary>
    ''' Set Transparent Solids
    ''' </summary>
    Private Sub SetTransparentSolids()
        ' Remove all VisualizationAttributes
        EspritManager.Document.VisualAttributes.RemoveAll()
        If transparentSolids Is Nothing Then transparentSolids = New Dictionary(Of String, List(Of VisualAttribute))

        For Each solid As Solid In EspritManager.Document.Solids
            ' Only solids whose Grouped flag is set are processed, and that flag is cleared below;
            ' because RemoveAll ran first, attributes survive only for solids handled in this
            ' pass.
            If solid.Grouped Then
                Dim faceVisualAttributes As List(Of VisualAttribute) = Nothing
                If Not transparentSolids.TryGetValue(solid.Key, faceVisualAttributes) Then
                    faceVisualAttributes = GetFaceVisualAttributes(solid)
                    transparentSolids.Add(solid.Key, faceVisualAttributes)
                End If
                VisualAttributeUtilities.AddVisualizations(faceVisualAttributes)

                solid.Grouped = False
                solid.Layer.Visible = False
            End If
        Next

        EspritManager.Document.Refresh()

    End Sub

    Private Shared Function GetFaceVisualAttributes(ByVal solid As Solid) As List(Of VisualAttribute)
        Dim faceVisualAttributes As New List(Of VisualAttribute)
        Dim body As EspritSolids.SolidBody = DirectCast(solid.SolidBody, EspritSolids.SolidBody)

        For Each sface As EspritSolids.SolidFace In body.SolidFaces
            ' One attribute per face, built with the solid's colour, the thickest weight and a
            ' solid line type.
            faceVisualAttributes.Add(VisualAttributeUtilities.GetVisualAttribute(sface, solid.Color, espLineWeight.espThickest, espLineType.espSolid, True))
        Next

        Return faceVisualAttributes
    End Function

    ''' <summary>
    ''' Unlike SetTransparentSolids, picked solids are handled regardless of their Grouped flag, and
    ''' the document is refreshed only when at least one solid was picked.
    ''' </summary>
    Private Sub SelectionSetHandler_OnAdd(ByVal objects() As Object, ByVal DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd
        Dim solids = objects.OfType(Of Solid)()
        If solids.Any Then
            For Each solid As Solid In solids
                Dim faceVisualAttributes As List(Of VisualAttribute) = Nothing
                If Not transparentSolids.TryGetValue(solid.Key, faceVisualAttributes) Then
                    faceVisualAttributes = GetFaceVisualAttributes(solid)
                    transparentSolids.Add(solid.Key, faceVisualAttributes)
                End If
                VisualAttributeUtilities.AddVisualizations(faceVisualAttributes)

                solid.Grouped = False
                solid.Layer.Visible = False
            Next
            EspritManager.Document.Refresh()
        End If


    End Sub

End Class
