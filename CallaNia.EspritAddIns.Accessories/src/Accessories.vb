Imports System.Drawing
Imports System.IO
Imports Esprit
Imports EspritConstants
Imports EspritFeatures
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids
Imports CallaNia
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Accessories

#Region "Visualize Features"

    ''' <summary>
    ''' Visualizations are cached by chain Key. The cache is cleared on each call to VisualizeChains,
    ''' so every chain is built from its current geometry.
    ''' </summary>
    Private Shared ReadOnly visualizedFeatureChains As New Dictionary(Of String, List(Of Esprit.VisualAttribute))

    ''' <summary>
    ''' Clears every visual attribute in the document, then re-adds them only for grouped chains, so
    ''' ungrouped chains end up with none.
    ''' </summary>
    Public Shared Sub VisualizeChains(ByVal document As Esprit.Document)
        ' Remove all visual attributes
        document.VisualAttributes.RemoveAll()
        visualizedFeatureChains.Clear()
        Dim visualization As List(Of Esprit.VisualAttribute)
        ' Loop through all the defined feature chains
        For Each featureChain As Esprit.FeatureChain In document.FeatureChains
            ' Only look at grouped chains.
            If featureChain.Grouped Then
                visualization = Nothing
                ' Check if they were already visualized
                If Not visualizedFeatureChains.TryGetValue(featureChain.Key, visualization) Then
                    visualization = VisualizeChain(featureChain)
                    visualizedFeatureChains.Add(featureChain.Key, visualization)
                End If
                ' Added again on every call, because RemoveAll above dropped the cached attributes
                ' from the document.
                VisualAttributeUtilities.AddVisualizations(visualization)
            End If
        Next
        document.Refresh()
    End Sub

    ''' <summary>
    ''' Only these three element types have a color; any other element type in a grouped chain makes
    ''' the lookup in VisualizeChain throw KeyNotFoundException.
    ''' </summary>
    Private Shared ReadOnly chainElementColors As New Dictionary(Of EspritConstants.espGraphicObjectType, Color) From {
        {EspritConstants.espGraphicObjectType.espArc, Color.LimeGreen},
        {EspritConstants.espGraphicObjectType.espSpline, Color.Orange},
        {EspritConstants.espGraphicObjectType.espSegment, Color.Magenta}
        }

    ''' <summary>
    ''' Builds three attributes per chain element: a red marker of size 6 at each end and the
    ''' element itself at size 3 in its type color.
    ''' </summary>
    Private Shared Function VisualizeChain(ByVal featureChain As Esprit.FeatureChain) As List(Of Esprit.VisualAttribute)
        Dim visualizeList As New List(Of Esprit.VisualAttribute)
        ' This will retrieve the Start and End of the chain element
        With featureChain
            ' Chain items are indexed from 1 to Count.
            For colorIndex As Integer = 1 To .Count
                Dim graphicObject As Esprit.IGraphicObject = .Item(colorIndex)
                Dim snapPoints As Esprit.Point() = GeometryUtilities.GetSnapPoints(graphicObject)
                ' Snap point 0 is drawn as the start and snap point 2 as the end.
                visualizeList.Add(VisualAttributeUtilities.GetVisualAttribute(snapPoints(0), Color.Red, 6, 0, False))
                visualizeList.Add(VisualAttributeUtilities.GetVisualAttribute(graphicObject, chainElementColors(graphicObject.GraphicObjectType), 3, 0, False))
                visualizeList.Add(VisualAttributeUtilities.GetVisualAttribute(snapPoints(2), Color.Red, 6, 0, False))
            Next
        End With
        Return visualizeList
    End Function

#End Region

#Region "Smash Features"

    ''' <summary>
    ''' Deferred query: it reads the graphics collection again each time it is enumerated.
    ''' </summary>
    Public Shared Function GetGroupedFeatures() As IEnumerable(Of Esprit.IFeature)
        Return EspritManager.GraphicsCollection.OfType(Of Esprit.IFeature) _
            .Where(Function(f) f.Grouped)
    End Function

    ''' <summary>
    ''' All smashes share one undo transaction. CloseUndoTransaction is told whether anything was
    ''' actually added.
    ''' </summary>
    Public Shared Sub SmashFeatures()
        'use Undo Transaction Open and Close to efficiently communicate changes to core.
        EspritManager.Document.OpenUndoTransaction()
        Dim anyFeatureWasSmashed As Boolean
        For Each feature In GetGroupedFeatures()
            Dim featureMarkers As Dictionary(Of geoFeatureMarker, List(Of ComGeoBounded)) = Nothing
            If FeatureUtilities.TrySmash(feature, featureMarkers) Then
                For Each featureMarker In featureMarkers
                    ' The flag is set only when AddRange reports at least one added object, so
                    ' features that smash to nothing do not count.
                    If GraphicsCollectionUtilities.AddRange(featureMarker.Value).Any Then
                        anyFeatureWasSmashed = True
                    End If
                Next
            End If
        Next
        EspritManager.Document.CloseUndoTransaction(anyFeatureWasSmashed)
        ' The refresh is skipped when nothing changed.
        If anyFeatureWasSmashed Then EspritManager.Document.Refresh()
    End Sub

#End Region

#Region "Face grouping"

    ''' <summary>
    ''' Groups a revolved face with others on the same axis line. The line and its reversed copy are
    ''' both tested, so faces whose axes point in opposite directions still share a group. The face
    ''' goes into the first matching group only; with no match, a new group keyed by the forward
    ''' line is added.
    ''' </summary>
    Friend Shared Sub AddByCoincidentAxisLine(ByVal revolvedFaceData As FaceRevolvedData, ByVal associatedFaces As Dictionary(Of ComLine, List(Of FaceRevolvedData)))
        Dim axisVector As IComVector = revolvedFaceData.CenterAxisVector
        Dim reversedAxisVector As ComVector = ComGeometryUtilities.Reverse(axisVector)
        Dim axisStartPoint As IComPoint = revolvedFaceData.CenterAxisGlobal.StartPoint
        Dim axisLines As ComLine() = {ComGeometryUtilities.GetComLine(axisStartPoint, axisVector), ComGeometryUtilities.GetComLine(axisStartPoint, reversedAxisVector)}
        For Each associatedFace As KeyValuePair(Of ComLine, List(Of FaceRevolvedData)) In associatedFaces
            If axisLines(0).IsCoincident(associatedFace.Key) OrElse axisLines(1).IsCoincident(associatedFace.Key) Then
                associatedFace.Value.Add(revolvedFaceData)
                Return
            End If
        Next
        associatedFaces.Add(axisLines(0), New List(Of FaceRevolvedData) From {revolvedFaceData})
    End Sub

    ''' <summary>
    ''' Adds the face to the first group whose key is parallel to its normal and returns True. When
    ''' no group matches, it returns False and adds nothing, so the caller has to create the new
    ''' group.
    ''' </summary>
    Friend Shared Function AddByParallelVector(ByVal planarFaceData As FacePlanarData, ByVal associatedFaces As Dictionary(Of IComVector, List(Of FacePlanarData))) As Boolean
        For Each associatedFace As KeyValuePair(Of IComVector, List(Of FacePlanarData)) In associatedFaces
            If ComGeometryUtilities.AreParallel(planarFaceData.Normal, associatedFace.Key) Then
                associatedFace.Value.Add(planarFaceData)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Groups revolved faces whose bounding boxes overlap along the plane's local X. A face that
    ''' overlaps several groups merges them into the first one. For example, groups spanning 0..10
    ''' and 20..30 plus a face spanning 8..22 become one group spanning 0..30.
    ''' </summary>
    Friend Shared Function GroupByBoundingBoxAlongU(ByVal revolvedFacesData As IEnumerable(Of FaceRevolvedData), ByVal planeMatrix As IComMatrix) As List(Of BoundingBoxCombo)
        ' One selection set is reused; it is cleared per face so Box3D measures only that face.
        Dim selectionSet As SelectionSet = SelectionSetUtilities.GetSelectionSet()
        ' The inverse matrix gives boxes in the plane's local frame, so their X runs along the
        ' plane's U.
        Dim inverseMatrix As IComMatrix = planeMatrix.Inverse()
        Dim boundingBoxCombos As New List(Of BoundingBoxCombo)
        For Each revolvedFaceData As FaceRevolvedData In revolvedFacesData
            Dim faceBoundingBox As ESPBOUNDINGBOX
            selectionSet.Clear()
            selectionSet.Add(revolvedFaceData.SolidFace)
            faceBoundingBox = selectionSet.Box3D(inverseMatrix)
            ' ToList takes a snapshot, because boundingBoxCombos is changed while merging below.
            Dim overlappingCombos As List(Of BoundingBoxCombo) = boundingBoxCombos.Where(Function(item) BoundingBoxUtilities.OverlapX(faceBoundingBox, item.BoundingBox)).ToList()
            Dim firstCombo As BoundingBoxCombo = overlappingCombos.FirstOrDefault()
            If firstCombo IsNot Nothing Then
                With firstCombo
                    For Each otherCombo As BoundingBoxCombo In overlappingCombos.Skip(1)
                        .Add(otherCombo)
                        boundingBoxCombos.Remove(otherCombo)
                    Next
                    .Add(faceBoundingBox, revolvedFaceData)
                End With
            Else
                boundingBoxCombos.Add(New BoundingBoxCombo(faceBoundingBox, revolvedFaceData, planeMatrix))
            End If
        Next
        Return boundingBoxCombos
    End Function

#End Region

#Region "Even step over"

    ''' <summary>
    ''' Returns the even step over value and a number of steps needed to cover a given span,
    ''' using a maximum step over value as a reference.
    ''' </summary>
    ''' <param name="span">A value referring to a span, distance or path.</param>
    ''' <param name="maximumStepOver">A value referring to a maximum step over.</param>
    ''' <param name="returnNumberOfSteps">Upon returning, refers to the number of steps if any.</param>
    Public Shared Function EvenStepOver(ByVal span As Double, ByVal maximumStepOver As Double, Optional ByRef returnNumberOfSteps As Integer = 0) As Double
        ' Example: span 10 with maximum 3 gives 3.33, rounded up to 4 steps of 2.5. An exact fit
        ' (span 9) gives 3 steps of 3. Floating point can add a step: 1.1 / 0.1 is
        ' 11.000000000000002, which gives 12 steps. A span of 0 returns 0 / 0 = NaN with 0 steps.
        ' A maximum of 0 makes CInt throw OverflowException.
        Dim steps As Double = Math.Abs(span / maximumStepOver)
        Dim stepsFloor As Integer = CInt(Math.Floor(steps))
        'ceiling
        If steps > stepsFloor Then stepsFloor += 1
        returnNumberOfSteps = stepsFloor
        Return span / stepsFloor
    End Function

    ''' <summary>
    ''' Returns the even step over value and number of steps needed to cover a span,
    ''' using a maximum step over value as a reference.
    ''' </summary>
    Public Shared Function EvenStepOver(ByVal startValue As Double, ByVal endValue As Double, ByVal maximumStepOver As Double, Optional ByRef returnNumberOfSteps As Integer = 0) As Double
        ' The step is negative when endValue is below startValue.
        Return EvenStepOver(endValue - startValue, maximumStepOver, returnNumberOfSteps)
    End Function

#End Region

#Region "Save As New Name / Pack And Save As New Name"

    ''' <summary>
    ''' Save As New Name command. Allows the user to input a new name with which the current Esprit document will be saved and renamed.
    ''' </summary>
    ''' <param name="saveAsName">When specified, uses this filename is used instead of asking the user for input.</param>
    ''' <returns>A Boolean value indicating whether the save-as-new-name operation was successful.</returns>
    Public Shared Function SaveAsNewName(Optional ByVal saveAsName As String = Nothing) As Boolean
        ' When the document has a path whose directory exists, the copy is saved next to it under
        ' the new name. Otherwise the code falls through to the plain Save below. If SaveAs throws,
        ' the error is shown and False is returned.
        Dim fullDocumentName As String = EspritAddIn.Document.DocumentProperties.Path
        If Not String.IsNullOrWhiteSpace(fullDocumentName) Then
            Dim saveAsDirectory As String = Path.GetDirectoryName(fullDocumentName)
            If Directory.Exists(saveAsDirectory) Then
                Dim drawingName As String = Nothing
                Dim saveAsFullName As String
                If String.IsNullOrWhiteSpace(saveAsName) Then
                    ' The default is the current name followed by " - Copy".
                    Dim defaultFilename As String = StringUtilities.SafeFormat(My.Resources.SaveAsNewNameDefaultFilename, "{0} - Copy", Path.GetFileNameWithoutExtension(fullDocumentName))
                    drawingName = InputBox(My.Resources.SaveAsNewNameEnterNewFilename, My.Resources.SaveAsNewNameToolTip, defaultFilename)
                    ' An empty InputBox result, as from Cancel, returns False without saving.
                    If String.IsNullOrWhiteSpace(drawingName) Then
                        Return False
                    Else
                        ' Keeps asking until the name is valid or left blank.
                        While PathNameUtilities.ContainsInvalidFileNameCharacters(drawingName)
                            drawingName = InputBox(My.Resources.SaveAsNewNameInvalidFilenameCharacters, My.Resources.SaveAsNewNameToolTip, drawingName)
                            If String.IsNullOrWhiteSpace(drawingName) Then
                                Return False
                            End If
                        End While
                    End If
                Else
                    ' Only the base name of saveAsName is used; its folder and extension are
                    ' dropped, and the file still goes into the current document's folder.
                    drawingName = Path.GetFileNameWithoutExtension(saveAsName)
                End If
                saveAsFullName = Path.Combine(saveAsDirectory, drawingName & ".esprit")
                Try
                    EspritAddIn.Document.SaveAs(saveAsFullName)
                    ' Success is judged by the file existing afterwards.
                    Return File.Exists(saveAsFullName)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Resources.SaveAsNewNameToolTip)
                    Return False
                End Try
            End If
        End If
        ' Reached when the document has no saved path or its folder is gone.
        If Not String.IsNullOrWhiteSpace(saveAsName) Then
            EspritAddIn.Document.FileName = Path.GetFileNameWithoutExtension(saveAsName) & ".esprit"
        End If
        EspritAddIn.Document.Save()
        ' Returns True when the document has a path after the save.
        Return Not String.IsNullOrWhiteSpace(EspritAddIn.Document.DocumentProperties.Path)
    End Function

    ''' <summary>
    ''' Pack and Save As New Name command. Allows the user to provide a new name with which the current drawing will be packed and saved.
    ''' </summary>
    Public Shared Sub PackAndSaveAsNewName()
        Dim packAndSaveAsNewNameFilename As String = FileUtilities.GetSaveFileName(".zip", My.Resources.PackAndSaveAsNewNameToolTip, Nothing, Nothing, False, True)
        If Not String.IsNullOrWhiteSpace(packAndSaveAsNewNameFilename) Then
            ' The drawing is first saved as an .esprit named after the chosen zip, in the current
            ' drawing's folder, and only then packed into the zip path.
            If Accessories.SaveAsNewName(packAndSaveAsNewNameFilename) Then
                Try
                    EspritAddIn.Document.PackAndGo(packAndSaveAsNewNameFilename)
                Catch e As Exception
                    ' We ignore these messages - if the pack is executed while the add-in is actually commiting before an active export, an exception is raised.
                End Try
            End If
        End If
    End Sub

#End Region

#Region "Smash/explode a face into a wireframe element"

    Private Shared Function GetGraphicObjects() As IEnumerable(Of Esprit.GraphicObject)
        Return EspritManager.GraphicsCollection.OfType(Of Esprit.GraphicObject)()
    End Function

    Private Shared Function GetSurfaces() As IEnumerable(Of Esprit.GraphicObject)
        Return GetGraphicObjects().Where(Function(g) g.GraphicObjectType = EspritConstants.espGraphicObjectType.espSurface)
    End Function

    ''' <summary>
    ''' Smashes a face inside one undo transaction. New surfaces are found by comparing the surfaces
    ''' before and after the smash, and get default attributes when the configuration asks for them.
    ''' The temporary selection set is removed at the end.
    ''' </summary>
    Friend Shared Sub SmashFace(ByVal face As SolidFace)
        Dim document As Document = EspritManager.Document
        Dim selectionSet As SelectionSet = SelectionSetUtilities.GetSelectionSet()
        With selectionSet
            .Add(face)
            .AddCopiesToSelectionSet = True
        End With
        document.OpenUndoTransaction()
        If document.Application.Configuration.UseDefaultAttributes Then
            Dim surfaces As List(Of Esprit.GraphicObject) = GetSurfaces().ToList()
            selectionSet.Smash(False, True, False, espWireFrameElementType.elmNone, SystemToleranceProvider.DefaultSystemTolerance.Value, 0)
            Dim newSurfaces As List(Of Esprit.GraphicObject) = GetSurfaces().ToList().Except(surfaces).ToList()
            newSurfaces.ForEach(Sub(item)
                                    'applies new surface attributes
                                    AttributesUtilities.CheckAttributes(item)
                                End Sub)
        Else
            selectionSet.Smash(False, True, False, espWireFrameElementType.elmNone, SystemToleranceProvider.DefaultSystemTolerance.Value, 0)
        End If
        document.CloseUndoTransaction(True)
        document.Refresh()
        'cleanup
        document.SelectionSets.Remove(selectionSet.Name)
    End Sub

    ''' <summary>
    ''' Smashes faces one at a time so each new surface can be matched to its face. SingleOrDefault
    ''' throws if one face yields more than one new surface, and the value is Nothing when it yields
    ''' none. A face listed twice makes Add throw ArgumentException.
    ''' </summary>
    Friend Shared Function SmashFaces(ByVal faces As IEnumerable(Of SolidFace)) As Dictionary(Of SolidFace, Esprit.GraphicObject)
        Dim facesAndObjects As New Dictionary(Of SolidFace, Esprit.GraphicObject)
        Dim selectionSet As SelectionSet = SelectionSetUtilities.GetSelectionSet()
        Dim surfaces As List(Of Esprit.GraphicObject) = GetSurfaces().ToList()
        With selectionSet
            For Each face As SolidFace In faces
                .Add(face)
                .Smash(False, True, False, espWireFrameElementType.elmNone, EspritManager.Configuration.SurfaceSolidTolerance, 0)
                Dim newSurface As Esprit.GraphicObject = GetSurfaces().Except(surfaces).SingleOrDefault()
                facesAndObjects.Add(face, newSurface)
                'keep track of new surfaces already created
                If newSurface IsNot Nothing Then
                    ' Adding the new surface to the snapshot keeps it out of the next face's
                    ' difference.
                    surfaces.Add(newSurface)
                End If
                ' Clearing the selection set makes the next Smash act on the next face only.
                .Clear()
            Next
        End With
        Return facesAndObjects
    End Function

#End Region

#Region "Utilities"

    ''' <summary>
    ''' Rotates the plane passed in and returns that same object, so the caller's plane changes. The
    ''' two rotations are applied in this order.
    ''' </summary>
    Friend Shared Function FlipUtoVtoW(ByVal plane As Esprit.Plane) As Esprit.Plane
        plane.RotateUVW(0, 0, Math.PI / 2)
        plane.RotateUVW(Math.PI / 2, 0, 0)
        Return plane
    End Function

#End Region

#Region "Licensing"

    ''' <summary>
    ''' Produces the main message, a blank line, then the license ID and name.
    ''' </summary>
    Friend Shared Function GetNotLicensedMessage(ByVal mainMessage As String, ByVal featureId As Integer, ByVal featureName As String) As String
        Return mainMessage & vbCrLf & vbCrLf & GetLicenseFeatureIdAndName(featureId, featureName)
    End Function

    Friend Shared Function GetLicenseFeatureIdAndName(ByVal featureId As Integer, ByVal featureName As String) As String
        Return StringUtilities.SafeFormat(My.Resources.LicenseFeatureIdAndName, "ID = {0}; Name = {1}", featureId, featureName)
    End Function

#End Region

End Class
