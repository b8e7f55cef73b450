' Clones graphic objects into their own document and tests an object's kind, optionally returning
' the typed object in the same call. Clone adds the object to the owning document's graphics
' collection, then copies attributes onto what Add returns. Every Is method goes through
' IsGraphicObjectOfType. That routine decides by the GraphicObjectType code the object reports and
' casts only once that code matches, so If obj.IsLine(l) Then tests and casts together.
Imports System.Runtime.CompilerServices
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports EspritGeometryBase
Imports Esprit

Public Module GraphicObjectExtensions
    ''' <summary>
    ''' Generic over IGraphicObject, so the copy comes back typed as the caller's T. The object must
    ''' also convert to ComGeoBase, since that is what Add is given here.
    ''' </summary>
    <Extension()>
    Public Function Clone(Of T As IGraphicObject)(graphicObject As T) As T
        ' The copy goes into the document that owns the source object, not into some other active
        ' document.
        Dim activeDoc As IDualDocument = graphicObject.Document
        Dim gObject = activeDoc.GraphicsCollection.Add(CType(graphicObject, ComGeoBase))
        ' Attributes go from the original onto the object Add returned, so this must run after
        ' Add. This overload passes no layer flag to CopyAttributes.
        AttributesUtilitiesBase.CopyAttributes(graphicObject, gObject)
        ' If Add hands back an object that is not a T, this cast throws InvalidCastException.
        Return CType(gObject, T)
    End Function

    <Extension()>
    Public Function Clone(Of T As IGraphicObject)(graphicObject As T, includeLayerAttribute As Boolean) As T
        Dim activeDoc As IDualDocument = graphicObject.Document
        Dim gObject = activeDoc.GraphicsCollection.Add(CType(graphicObject, ComGeoBase))
        ' Same steps as the one-argument Clone, except that includeLayerAttribute is forwarded so
        ' the caller decides whether the layer is copied.
        AttributesUtilitiesBase.CopyAttributes(graphicObject, gObject, includeLayerAttribute)
        Return CType(gObject, T)
    End Function

    ''' <summary>
    ''' T is inferred from the ByRef argument of each Is method, so this one routine serves all of
    ''' them. A Nothing graphicObject fails on the property read below.
    ''' </summary>
    Private Function IsGraphicObjectOfType(Of T As IGraphicObject)(graphicObject As IGraphicObject,
                                                                   matchingType As espGraphicObjectType,
                                                                   ByRef returnObject As T) As Boolean
        If graphicObject.GraphicObjectType = matchingType Then
            ' The cast relies on the type code alone, so matchingType and T must name the same
            ' kind or this line throws instead of returning False.
            returnObject = CType(graphicObject, T)
            Return True
        Else
            ' Cleared on a miss, so a variable reused across several Is calls never keeps an
            ' object from an earlier match.
            returnObject = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' Optional ByRef allows obj.IsArc() as a plain test or obj.IsArc(a) to also receive the cast
    ''' arc. When the argument is omitted, the result lands in a discarded temporary.
    ''' </summary>
    <Extension()> Public Function IsArc(ByVal graphicObject As IGraphicObject, Optional ByRef returnArc As Arc = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espArc, returnArc)
    End Function

    <Extension()> Public Function IsCircle(ByVal graphicObject As IGraphicObject, Optional ByRef returnCircle As Circle = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espCircle, returnCircle)
    End Function

    <Extension()> Public Function IsCurve(graphicObject As IGraphicObject, Optional ByRef returnCurve As Curve = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espCurve, returnCurve)
    End Function

    <Extension()> Public Function IsDimension(graphicObject As IGraphicObject, Optional ByRef returnDimension As Dimension = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espDimension, returnDimension)
    End Function

    <Extension()> Public Function IsDraftConicFeature(graphicObject As IGraphicObject, Optional ByRef returnDraftConicFeature As DraftConicFeature = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espDraftConicFeature, returnDraftConicFeature)
    End Function

    <Extension()> Public Function IsFeatureChain(graphicObject As IGraphicObject, Optional ByRef returnFeatureChain As FeatureChain = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espFeatureChain, returnFeatureChain)
    End Function

    <Extension()> Public Function IsFeaturePtop(graphicObject As IGraphicObject, Optional ByRef returnFeaturePtop As FeaturePtop = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espFeaturePtop, returnFeaturePtop)
    End Function

    <Extension()> Public Function IsFeatureSet(graphicObject As IGraphicObject, Optional ByRef returnFeatureSet As FeatureSet = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espFeatureSet, returnFeatureSet)
    End Function

    <Extension()> Public Function IsFreeFormFeature(graphicObject As IGraphicObject, Optional ByRef returnFreeFormFeature As FreeFormFeature = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espFreeFormFeature, returnFreeFormFeature)
    End Function

    <Extension()> Public Function IsHatch(graphicObject As IGraphicObject, Optional ByRef returnHatch As Hatch = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espHatch, returnHatch)
    End Function

    <Extension()> Public Function IsLeader(graphicObject As IGraphicObject, Optional ByRef returnLeader As Leader = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espLeader, returnLeader)
    End Function

    <Extension()> Public Function IsLine(graphicObject As IGraphicObject, Optional ByRef returnLine As Line = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espLine, returnLine)
    End Function

    <Extension()> Public Function IsNotes(graphicObject As IGraphicObject, Optional ByRef returnNotes As Notes = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espNotes, returnNotes)
    End Function

    ''' <summary>
    ''' The only pairing in this module whose type code name and class name differ: espOperation
    ''' goes with PartOperation.
    ''' </summary>
    <Extension()> Public Function IsOperation(graphicObject As IGraphicObject, Optional ByRef returnOperation As PartOperation = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espOperation, returnOperation)
    End Function

    <Extension()> Public Function IsPoint(graphicObject As IGraphicObject, Optional ByRef returnPoint As Point = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espPoint, returnPoint)
    End Function

    <Extension()> Public Function IsRuledFeature(graphicObject As IGraphicObject, Optional ByRef returnRuledFeature As RuledFeature = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espRuledFeature, returnRuledFeature)
    End Function

    <Extension()> Public Function IsSegment(graphicObject As IGraphicObject, Optional ByRef returnSegment As Segment = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espSegment, returnSegment)
    End Function

    <Extension()> Public Function IsSolid(graphicObject As IGraphicObject, Optional ByRef returnSolid As Solid = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espSolid, returnSolid)
    End Function

    <Extension()> Public Function IsSTL_Model(graphicObject As IGraphicObject, Optional ByRef returnSTL_Model As STL_Model = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espSTL_Model, returnSTL_Model)
    End Function

    <Extension()> Public Function IsWorkCoordinate(graphicObject As IGraphicObject, Optional ByRef returnWorkCoordinate As WorkCoordinate = Nothing) As Boolean
        Return IsGraphicObjectOfType(graphicObject, espGraphicObjectType.espWorkCoordinate, returnWorkCoordinate)
    End Function
End Module
