Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritFeatures
Imports EspritGeometryBase

Partial Public Class FeatureShapes

    Partial Public MustInherit Class FeatureShapeBase

        ''' <summary>
        ''' Builds the feature from its profile: the elements are aligned to the reference point
        ''' and plane, made into a chain or a draft conic (a ruled feature is made from the draft
        ''' conic) with the data's depth and draft angle, named, and handed to the data, which adds
        ''' it to the document.
        ''' </summary>
        ''' <param name="featureName">The name of the new feature.</param>
        ''' <param name="comFeatureElements">The profile, in order, built around the origin.</param>
        Protected Function TryRebuild(ByVal featureName As String, ByVal comFeatureElements As IEnumerable(Of ComGeoBounded)) As Boolean
            Me.AlignToReference(comFeatureElements)
            Dim featureType As geoFeatureType = If(Me.Data.FeatureType = ShapeFeatureType.Chain, geoFeatureType.geoChain, geoFeatureType.geoDraftConic)
            Dim comFeature As ComFeature = FeatureUtilities.GetComFeature(comFeatureElements, featureType)
            Dim chain = TryCast(comFeature, IComChainFeature)
            If chain IsNot Nothing Then
                chain.Depth = Me.Data.Depth
                chain.DraftAngle = D2R(Me.Data.DraftAngle)
            End If
            Dim draftConic = TryCast(comFeature, IComDraftConicFeature)
            If draftConic IsNot Nothing Then
                draftConic.Depth = Me.Data.Depth
                draftConic.DraftAngle = D2R(Me.Data.DraftAngle)
                If Me.Data.FeatureType = ShapeFeatureType.Ruled Then comFeature = CType(draftConic.CreateRuledFeature(), ComFeature)
            End If
            comFeature.Name = featureName
            Return Me.Data.TrySetFeature(comFeature)
        End Function ' TryRebuild

    End Class ' FeatureShapeBase

End Class ' FeatureShapes
