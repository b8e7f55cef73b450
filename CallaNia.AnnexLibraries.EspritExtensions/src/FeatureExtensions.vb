' Extension methods on Esprit features. Start changes, splitting and sub-chains pass straight to
' FeatureUtilities. Moving and projecting instead work through a temporary selection set from
' SelectionSetUtilities: each such method adds the feature, runs its transforms on the set, and
' removes the set from the document by name before returning.
Imports Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports System.Runtime.CompilerServices
Public Module FeatureExtensions


#Region "Feature Extensions"

    <Extension>
    Public Function ChangeStart(featureChain As FeatureChain, newStartElementNumber As Integer) As FeatureChain

        Return FeatureUtilities.ChangeStartElement(featureChain, newStartElementNumber)

    End Function

    <Extension>
    Public Function ChangeStart(featureChain As FeatureChain, newStartPoint As Point) As FeatureChain

        Return FeatureUtilities.ChangeStartPoint(featureChain, newStartPoint)

    End Function

    <Extension>
    Public Function ChangeStart(featurePtop As FeaturePtop, newStartElementNumber As Integer) As FeaturePtop

        Return FeatureUtilities.ChangeStartElement(featurePtop, newStartElementNumber)

    End Function

    <Extension>
    Public Function ChangeStart(featurePtop As FeaturePtop, newStartPoint As Point) As FeaturePtop

        Return FeatureUtilities.ChangeStartPoint(featurePtop, newStartPoint)

    End Function

    <Extension>
    Public Function Split(featureChain As FeatureChain, splitPoint As Point) As Boolean

        Return FeatureUtilities.Split(featureChain, splitPoint)

    End Function

    <Extension>
    Public Sub MoveToPointInPlane(feature As IFeature, point As Point, plane As Plane, Optional rotateByAngle As Double = Nothing)

        With SelectionSetUtilities.GetSelectionSet

            .Add(feature)

            .AlignPlane(plane, espAlignPlaneMode.espAlignFromPlane)

            .Translate(point.X, point.Y, point.Z)

            ' The optional Double defaults to Nothing, which is 0, so an angle of 0 skips
            ' rotation. Rotation comes after alignment and translation, about the normal to the
            ' plane through the target point.
            If Not rotateByAngle = Nothing Then

                .Rotate(GeometryUtilities.NormalToPlaneThroughPoint(plane, point), rotateByAngle, 0)

            End If

            .Document.SelectionSets.Remove(.Name)

        End With

    End Sub

    <Extension>
    Public Function ProjectNormal(featureChain As FeatureChain,
                      ontoPlane As Plane,
                      ByRef returnProjectedFeature As FeatureChain) As Boolean

        returnProjectedFeature = Nothing

        With SelectionSetUtilities.GetSelectionSet

            .Add(featureChain)

            ' Set before projecting so that the projected copies join the set. The chain added
            ' above is the first item, and the result is read from the second.
            .AddCopiesToSelectionSet = True

            .ProjectNormal(ontoPlane, True)

            If .Count > 1 Then

                ' Only the second item is taken. If it is not a FeatureChain, TryCast leaves
                ' Nothing and the function returns False.
                returnProjectedFeature = TryCast(.Item(2), FeatureChain)

            End If

            .Document.SelectionSets.Remove(.Name)

        End With

        Return (Not returnProjectedFeature Is Nothing)

    End Function

    <Extension>
    Public Function SubFeatureChain(parentFeature As FeatureChain,
                                    startIndex As Integer,
                                    endIndex As Integer) As FeatureChain

        Return FeatureUtilities.SubFeatureChain(parentFeature, startIndex, endIndex)

    End Function

#End Region
End Module
