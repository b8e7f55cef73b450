' Copies free form features onto newly created solids that carry an "OriginalKey" custom string
' pointing to another solid that still exists. When graphics are created, solids with no such key
' get their own key stored; solids whose stored key differs from their own are paired with the
' solid body tag of the solid that key names. Features whose first solid body matches one of those
' tags, and that come from a single solid body, are copied to each paired solid. All copies share
' one undo transaction, and each copy plus a final summary is traced to the output window.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Friend Class FreeFormFeatureCopier
    Private ReadOnly activeDocument As Esprit.Document
    Private graphicsCollection As Esprit.GraphicsCollection

    Private Sub activeDocument_BeforeDocumentClose()
        Disconnect()
    End Sub

    Private Sub graphicsCollection_OnCreate(ByVal GraphicsArray As Object)
        ' With no solids or no features in the document there is nothing to match or copy.
        If activeDocument.Solids.Count = 0 OrElse activeDocument.FreeFormFeatures.Count = 0 Then
            Exit Sub
        End If

        ' UniqueSolidBodies and UniqueSolidBodyTags are parallel: index i pairs a target solid
        ' with its source body tag. WIPSolidBodyTags holds each tag once; two new solids from body
        ' tag 7 give [7, 7] and [7].
        Dim UniqueSolidBodies As New List(Of Esprit.Solid)
        Dim UniqueSolidBodyTags As New List(Of Integer)
        Dim WIPSolidBodyTags As New List(Of Integer)
        For Each Graphic As Esprit.Solid In EspritAnnex.GraphicsArrayUtilities.GetSolids(GraphicsArray)
            Dim Solid As Esprit.Solid = Graphic
            Dim customProperty As EspritProperties.CustomProperty = Nothing
            Dim customProperties As EspritProperties.CustomProperties = Solid.CustomProperties
            If CustomPropertyUtilities.HasCustomString(customProperties, "OriginalKey", customProperty) = True Then
                Dim originalSolidKey As String = customProperty.Value.ToString()
                If originalSolidKey <> Solid.Key Then
                    Dim foundSolid As Esprit.Solid = Nothing
                    If GraphicsCollectionUtilities.SolidExists(originalSolidKey, foundSolid) Then
                        UniqueSolidBodies.Add(Graphic)
                        Dim SolidBodyTag As Integer = SolidUtilities.GetSolidBody(foundSolid).Tag
                        UniqueSolidBodyTags.Add(SolidBodyTag)
                        If Not WIPSolidBodyTags.Contains(SolidBodyTag) Then
                            WIPSolidBodyTags.Add(SolidBodyTag)
                        End If
                    End If
                End If
            Else
                ' A solid seen without the property gets its own key recorded and is not queued as
                ' a copy target.
                CustomPropertyUtilities.AddCustomString(customProperties, "OriginalKey", Nothing, False, True, Nothing, Nothing).Value = Solid.Key
            End If
        Next

        If UniqueSolidBodies.Any() Then
            Dim successfulCopyCount As Integer = 0, failedCopyCount As Integer = 0
            ' The transaction opens only when at least one target solid was found.
            activeDocument.OpenUndoTransaction()
            ' Only the distinct tags are used to prefilter features; the inner loop then checks
            ' every pairing.
            For Each FreeFormFeature As Esprit.FreeFormFeature In FindFreeFormFeaturesContainingFirstSolidBodyMatching(WIPSolidBodyTags)
                Dim sourceKey As Integer
                ' sourceKey is compared against every pairing, so one feature can be copied to
                ' several target solids.
                If FreeFormFeatureUtilities.IsFromSingleSolidBody(FreeFormFeature, sourceKey) Then
                    For i As Integer = 0 To UniqueSolidBodyTags.Count() - 1
                        If UniqueSolidBodyTags(i) = sourceKey Then
                            Dim targetSolid As Esprit.Solid = UniqueSolidBodies(i)
                            Dim ClonedFreeFormFeature As Esprit.FreeFormFeature = FreeFormFeatureUtilities.CopyFreeFormFeature(FreeFormFeature, targetSolid)
                            If ClonedFreeFormFeature IsNot Nothing Then
                                successfulCopyCount += 1
                                OutputWindowUtilities.WriteTrace(TraceLevel.Verbose, StringUtilities.SafeFormat(My.Resources.FreeFormFeatureCopierSuccessful, "{0} successfully copied to Solid {1}.", FreeFormFeature.Name, targetSolid.Key), Nothing)
                            Else
                                failedCopyCount += 1
                                OutputWindowUtilities.WriteTrace(TraceLevel.Warning, StringUtilities.SafeFormat(My.Resources.FreeFormFeatureCopierFailed, "Attempt to copy {0} to Solid {1} failed.", FreeFormFeature.Name, targetSolid.Key), Nothing)
                            End If
                        End If
                    Next
                End If
            Next

            OutputWindowUtilities.WriteTrace(TraceLevel.Info, StringUtilities.SafeFormat(My.Resources.FreeFormFeatureCopierCountSummary, "Total {0} FreeFormFeatures copied, {1} failed.", successfulCopyCount, failedCopyCount), Nothing)
            ' The transaction is closed with False when every copy failed.
            activeDocument.CloseUndoTransaction(successfulCopyCount > 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns the document's features, in enumeration order, whose first solid body matches any of
    ''' the given tags; reads features through graphicsCollection.Document rather than
    ''' activeDocument.
    ''' </summary>
    Private Function FindFreeFormFeaturesContainingFirstSolidBodyMatching(ByVal UniqueSolidBodyTags As List(Of Integer)) As List(Of Esprit.FreeFormFeature)
        Dim matchingFeatures As New List(Of Esprit.FreeFormFeature)
        With matchingFeatures
            For Each FreeFormFeature As Esprit.FreeFormFeature In graphicsCollection.Document.FreeFormFeatures
                If FreeFormFeatureUtilities.FirstSolidBodyMatchesAny(FreeFormFeature, UniqueSolidBodyTags) Then
                    .Add(FreeFormFeature)
                End If
            Next
        End With
        Return matchingFeatures
    End Function
End Class
