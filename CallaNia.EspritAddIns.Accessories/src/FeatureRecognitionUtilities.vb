Imports Esprit
Imports EspritAddInAssistant
Imports EspritFeatures
Imports EspritSolids

Imports EspritComBase
Imports EspritConstants
Imports EspritTools

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Module FeatureRecognitionUtilities

#Region "General Methods"
  ''' <summary>
  ''' Find Holes in FreeForm-features.
  ''' </summary>
  ''' <param name="freeFormFeatureSet"><see cref="FeatureSet"/> with <see cref="FreeFormFeature"/>-objects, which will be evaluated to find hole-<see cref="FeaturePtop"/>s.</param>
  ''' <param name="ignoreOpeningsWithoutHole">Determines whether to remove Openings without the Possibility to create a Hole.</param>
  ''' <remarks>
  ''' FreeForm-features without Holes will be deleted, when <paramref name="ignoreOpeningsWithoutHole"/> is set.
  ''' </remarks>
  Private Function FindHoles(
   freeFormFeatureSet As FeatureSet,
   ignoreOpeningsWithoutHole As Boolean
  ) As FeatureSet
    Dim returnFeatureSet As FeatureSet = Nothing
    Dim freeFormFeatureSetWithoutHoles As List(Of FreeFormFeature) = New List(Of FreeFormFeature)

#Region "Sort out Freeform-features with Holes"
    With freeFormFeatureSet
      ' Feature set items are 1-based.
      For index As Integer = 1 To .Count
        Dim freeFormFeature As FreeFormFeature = TryCast(.Item(index), FreeFormFeature)
        If freeFormFeature IsNot Nothing Then
          ' Try to find Holes
          Dim holeFeatures As IEnumerable(Of FeaturePtop) = Nothing
          ' TryCreateHoles returns Nothing when the feature has no revolved faces. Equals(True) is
          ' False for both Nothing and False, so both cases land in the Else branch.
          If TryCreateHoles(freeFormFeature, holeFeatures).Equals(True) Then
            ' Assign the Plane of the first Hole-Feature to the FreeForm-feature
            freeFormFeature.Plane = holeFeatures.ElementAt(0).Plane

            ' Create new FeatureSet to place the new added Hole-features into
            If returnFeatureSet Is Nothing Then
              returnFeatureSet = freeFormFeatureSet.Document.FeatureSets.Add(espFeatureType.espFeatHolesPrism)
              Const defaultHoleFeatureSetName As String = "Holes from {0}"
              returnFeatureSet.Name = StringUtilities.SafeFormat(My.Resources.FaceOpeningsRecognitionHolesFeatureSetName, defaultHoleFeatureSetName, freeFormFeatureSet.Name)
            End If

            ' Add the Hole-features to a featureset
            holeFeatures.ToList().ForEach(Sub(item) returnFeatureSet.Add(item))
          Else
            ' Openings without holes are only collected here. They are removed after the loop, so
            ' the set is not changed while it is walked by index.
            If ignoreOpeningsWithoutHole Then
              freeFormFeatureSetWithoutHoles.Add(freeFormFeature)
            End If
          End If
        End If
      Next
    End With
#End Region

#Region "Remove unused Freeform-features"
    If freeFormFeatureSetWithoutHoles.Any() Then
      Dim graphicsCollection As GraphicsCollection = freeFormFeatureSet.Document.GraphicsCollection

      ' Remove the FeatureFaces of each remaining Freeform-feature
      freeFormFeatureSetWithoutHoles.ForEach(Sub(fff) graphicsCollection.Remove(fff.GraphicsCollectionIndex))
    End If
#End Region

    Return returnFeatureSet
  End Function

  ''' <summary>
  ''' Returns a List of SolidLoops without the ExternalLoop.
  ''' </summary>
  ''' <param name="solidFace">A solid face, where the External and solid Loops will be tried to find.</param>
  ''' <param name="returnExternalLoop">The parameter returns the External Loop.</param>
  ''' <returns>List of Internal-Loops, or Nothing</returns>
  ''' <remarks>
  ''' Do not remove the Method from this context, or undesired results could be the case.
  ''' </remarks>
  Public Function FindInternalLoops(
    ByVal solidFace As SolidFace,
    Optional ByRef returnExternalLoop As SolidLoop = Nothing
  ) As List(Of SolidLoop)
    Dim internalLoops As List(Of SolidLoop) = New List(Of SolidLoop)

    ' The first loop is taken as the external candidate, so the face must have at least one loop.
    ' The longest loop ends as the external loop and every other loop is returned as internal. For
    ' lengths 10, 40, 5 the external loop is 40 and the internals are 10 and 5.
    returnExternalLoop = solidFace.SolidLoops.Item(1)
    Dim tmpLength As Double = returnExternalLoop.GetLength()
    Dim loops As SolidLoops = solidFace.SolidLoops
    ' Starts at 2 because item 1 is already the starting candidate.
    For index As Integer = 2 To loops.Count
      Dim loop2 As SolidLoop = loops.Item(index)
      Dim tmpLength2 As Double = loop2.GetLength()
      ' On equal lengths the earlier loop stays external.
      If tmpLength2 <= tmpLength Then
        internalLoops.Add(loop2)
      Else
        tmpLength = tmpLength2
        internalLoops.Add(returnExternalLoop)
        returnExternalLoop = loop2
      End If
    Next
    loops = Nothing

    Return internalLoops
  End Function

  ''' <summary>
  ''' Tries to find feature faces (Prismatic surfaces) in a <see cref="SolidFace"/> <see cref="IEnumerable(Of)"/> and creates prismatic features.
  ''' </summary>
  Public Sub FindFaceOpenings()
    ' Initialize
    Dim faces As IEnumerable(Of SolidFace) = Nothing
    Dim groupEmptyMessage As String = My.Resources.FaceOpeningsRecognitionGroupEmptyMessage
    Dim groupErrorMessage As String = My.Resources.FaceOpeningsRecognitionGroupErrorMessage
    Dim toolTip As String = My.Resources.FaceOpeningsRecognitionToolTip

    ' Get the faces
    Dim selectionSet As SelectionSet = Nothing
    If TryGetGroupedItemsOfType(groupEmptyMessage, groupErrorMessage, toolTip, faces, selectionSet) Then
      ' Ask, whether to try to find holes in the found openings
      Dim runHoleRecognition As Boolean = Connect.HelpManager.ShowMessage(My.Resources.FaceOpeningsRecognitionRunHoleRecognition, My.Resources.FaceOpeningsRecognitionToolTip, "FaceOpenings", Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes
      ' AndAlso asks the second question only after the first was answered Yes. Otherwise openings
      ' are never dropped.
      Dim ignoreOpeningsWithoutHole As Boolean = runHoleRecognition AndAlso
       Connect.HelpManager.ShowMessage(My.Resources.FaceOpeningsRecognitionIgnoreOpeningsWithoutHole, My.Resources.FaceOpeningsRecognitionToolTip, "FaceOpenings", Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes
      Dim featureRecognition As New FeatureRecognition()
      Dim featureSet As FeatureSet = Nothing

      ' Recognize the Openings
      StartProcessing()
      With EspritManager.Document
        ' Every branch below must close this transaction, so all changes are undone in one step.
        .OpenUndoTransaction()

        ' Check for openings
        If featureRecognition.TryFindFaceOpenings(faces, featureSet) Then
          ' Write the holes
          If runHoleRecognition Then
            FindHoles(featureSet, ignoreOpeningsWithoutHole)
          End If

          ' Count already reflects openings dropped by FindHoles. If none remain, the empty set is
          ' removed and the transaction is closed with False.
          If featureSet.Count > 0 Then
            .CloseUndoTransaction(True)
          Else
            ' No Openings remain, so the FeatureSet will be removed
            .GraphicsCollection.Remove(featureSet.GraphicsCollectionIndex)
            .CloseUndoTransaction(False)
          End If
        Else
          .CloseUndoTransaction(False)
        End If

        ' Update screen
        .Refresh()
      End With
      StopProcessing()
    End If
  End Sub

  ''' <summary>
  ''' Returns revolved <see cref="SolidFace">SolidFaces</see>.
  ''' </summary>
  ''' <param name="faces">An IEnumerable(of SolidFaces), which should be evaluated.</param>
  ''' <returns>An IEnumerable(of SolidFaces) cut down to revolved Faces.</returns>
  Private Function GetCylinderFaces(faces As IEnumerable(Of SolidFace)) As IEnumerable(Of SolidFace)
    ' Only revolved surfaces are passed on as hole candidates.
    Return faces.Where(Function(item) item.SolidSurface.SurfaceType = SolidSurfaceType.espRevolved)
  End Function

  ''' <summary>
  ''' Returns the Feature-<see cref="SolidFace">SolidFaces</see> of a single <see cref="FreeFormFeature"/> into a List of SolidFaces.
  ''' </summary>
  ''' <param name="freeFormFeature">A <see cref="FreeFormFeature"/>, form which the Feature-SolidFaces should be represented.</param>
  ''' <returns>A List(of SolidFaces)</returns>
  Private Function GetFeatureFaces(freeFormFeature As FreeFormFeature) As List(Of SolidFace)
    Dim returnFaces As List(Of SolidFace) = New List(Of SolidFace)
    With freeFormFeature
      For index As Integer = 1 To .Count
        ' Elements whose object is not a SolidFace are skipped.
        Dim face As SolidFace = TryCast(CType(.Item(index), IComFreeFormFeatureElement).[Object], SolidFace)
        If face IsNot Nothing Then returnFaces.Add(face)
      Next
    End With
    Return returnFaces
  End Function

  ''' <summary>
  ''' Try to find Holes in cylindric Faces.
  ''' </summary>
  ''' <param name="faces">Faces, which should be examined.</param>
  ''' <param name="returnHoleFeatures">Returns the Holes, probably found.</param>
  ''' <param name="maximumDiameter">Maximum diameter of the Hole, default = 99999.</param>
  ''' <param name="minimumDiameter">Minimum diameter of the Hole, default = 0.</param>
  ''' <param name="minimumHoleOpeningAngleInDegrees">Default = 360 (degree).</param>
  ''' <param name="activeWorkPlaneOnly">Default = False.</param>
  ''' <param name="combineCoaxialHoles">Default = True.</param>
  ''' <param name="propagateHoleFaces">Default = True.</param>
  ''' <returns><see cref="Boolean"/> indicates, whether Holes were found or not.</returns>
  Friend Function TryCreateHoles(
   faces As IEnumerable(Of SolidFace),
   ByRef returnHoleFeatures As IEnumerable(Of FeaturePtop),
   Optional ByVal maximumDiameter As Double = 99999,
   Optional ByVal minimumDiameter As Double = 0,
   Optional ByVal minimumHoleOpeningAngleInDegrees As Double = 360,
   Optional ByVal activeWorkPlaneOnly As Boolean = False,
   Optional ByVal combineCoaxialHoles As Boolean = True,
   Optional ByVal propagateHoleFaces As Boolean = True
  ) As Boolean?
    Dim holeFeatures As Array = Nothing

    ' Any exception leaves holeFeatures as Nothing, so the method returns False instead of
    ' failing. The returned faults are not evaluated.
    Try
      Dim featureRecognition As Esprit.FeatureRecognition = EspritManager.FeatureRecognition
      Dim faceArray As Array = faces.ToArray()
      Dim comFaults As ComFaults = Nothing

      holeFeatures = featureRecognition.CreateHoleFeatures2(faceArray, comFaults)
    Catch ex As Exception
    End Try

    If holeFeatures Is Nothing Then Return False

    ' Only FeaturePtop items are kept. The result is True only if something remains after
    ' CheckAttributes.
    returnHoleFeatures = CheckAttributes(holeFeatures.OfType(Of FeaturePtop)())
    Return returnHoleFeatures.Any()
  End Function

  ''' <summary>
  ''' Try to find Holes in a Freeform-feature.
  ''' </summary>
  ''' <param name="freeFormFeature"><see cref="FreeFormFeature"/>, where the inherintd faces outside the instruction should look for Holes.</param>
  ''' <param name="returnHoleFeatures">Sends back the Holes, probably found.</param>
  ''' <returns><see cref="Boolean"/> indicates, whether Holes were found or not; or <see cref="Nothing"/>, if no holes are possible.</returns>
  Private Function TryCreateHoles(
   freeFormFeature As FreeFormFeature,
   ByRef returnHoleFeatures As IEnumerable(Of FeaturePtop)
  ) As Boolean?
    Dim suitableFaces As IEnumerable(Of SolidFace) = GetCylinderFaces(GetFeatureFaces(freeFormFeature))
    ' Nothing, not False, marks a feature without revolved faces. In that case no hole recognition
    ' is attempted.
    If Not suitableFaces.Any() Then Return Nothing

#Region "Reference on Espritintern: Wie macht man Löcher aus Flächen?"
    Return TryCreateHoles(suitableFaces, returnHoleFeatures)
#End Region
  End Function

#End Region
End Module
