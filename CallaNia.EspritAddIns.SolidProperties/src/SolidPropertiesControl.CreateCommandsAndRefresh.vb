' Carries out the commands offered by the control's menus and by the item browser dialog's context
' menu, and refreshes the grids after solids change. Each command takes the selected grid object,
' casts it to the matching solid entity data, and acts on the Esprit document. Most document
' changes run inside an undo transaction and finish with a document redraw. The methods share
' several pieces of control state: lastSelectedSolid, activeMainTabIndex, lastViewMode,
' cachedVisualAttributes and the deferred-refresh flags. SetViewModeWireframe must run before
' ResetViewMode for any view mode to be restored, and the item browser dialog is built on first
' use.
Option Strict On


Imports System.Collections.Generic
Imports System.Drawing
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritGeometryAnnex
Imports CallaNia.AnnexLibraries.EspritSolidAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class SolidPropertiesControl
    Inherits UserControl

#Region "Private Methods"

    ''' <summary>
    ''' Does nothing for Nothing, and throws InvalidCastException unless selectedObject is a
    ''' SolidEntityData. Show with an owner is modeless, so this returns while the BoundingSolid
    ''' dialog is still open; cleanup is left to boundingSolidDialog_FormClosed.
    ''' </summary>
    Private Sub CreateBoundingSolid(selectedObject As Object)

        If selectedObject IsNot Nothing Then

            ' Both flags are set before AddCube runs, so they are already in place while the cube
            ' is being added to the document.
            _IgnoreGraphicsCollectionEvents = True
            ignoreNextGroupOnChanged = True

            ' The workpiece count is read before AddCube; if the count grew afterwards, the extra
            ' workpiece is taken to be the one AddCube created.
            Dim originalWorkpieceCount As Integer = document.Workpieces.Count
            Dim boundingCube As Esprit.Solid = AddCube()

            Dim workpieces = document.Workpieces
            If workpieces.Count > originalWorkpieceCount Then

                ' Need to delete the newly-created workpiece to avoid "White screen of doom" when changing machines...
                document.PartSetup.BeginEdit()
                ' Esprit collections are 1-based, so index Count is the last workpiece. For
                ' example, with 2 before and 3 after, item 3 is removed by its Key, inside the
                ' PartSetup BeginEdit/EndEdit pair.
                workpieces.Remove(workpieces(workpieces.Count).Key)
                document.PartSetup.EndEdit()

            End If

            If boundingCube IsNot Nothing Then

                ' A new list replaces any earlier cache. Every document visual attribute is copied
                ' into it and then removed from the document, so the document has none while the
                ' dialog is open.
                cachedVisualAttributes = New List(Of Esprit.VisualAttribute)

                With document.VisualAttributes

                    ' The count is read once before the loop, and items are visited from 1 to
                    ' count because the collection is 1-based.
                    Dim count As Integer = .Count

                    For i As Integer = 1 To count
                        cachedVisualAttributes.Add(.Item(i))
                    Next

                    .RemoveAll()

                End With

                Dim entityData = DirectCast(selectedObject, SolidEntityData)
                ' SafeFormat receives the entity type's format resource, a second format from
                ' EntityTagTextSafe, and the entity's tag.
                Dim tagText As String = SafeFormat(EntityTagText(entityData.Type), EntityTagTextSafe(entityData.Type), entityData.Tag)
                boundingSolidDialog = New BoundingSolid(entityData.BoundingBox, tagText, boundingCube)

                AddHandler boundingSolidDialog.FormClosed, AddressOf boundingSolidDialog_FormClosed

                boundingSolidDialog.Show(Connect.ApplicationWindow)

            Else

                ' The hidden centered form exists only for the duration of the error call and is
                ' disposed when the Using block ends.
                Using parentForm = FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)

                    Connect.HelpManager.ShowError(Me, My.Resources.BoundingSolidUnableToCreateEspritEdge, My.Resources.AddInFriendlyName, NameOf(CreateBoundingSolid))

                End Using

            End If

        End If

    End Sub

    ''' <summary>
    ''' The plane name is built from activeFaceData.Tag, so activeFaceData must be set before this
    ''' is called. withView is passed through unchanged.
    ''' </summary>
    Private Function CreateCenterAxisPlane(axisSegment As IComSegment, Optional withView As Boolean = False) As Esprit.Plane

        Dim faceTag As String = SafeFormat(My.Resources.FaceTag, "Face {0}", activeFaceData.Tag)

        Return SolidDataUtilitiesLocal.GetAxisPlane(document, axisSegment, faceTag, withView)

    End Function

    ''' <summary>
    ''' Does nothing for Nothing. TopOnly has its own creation call, and every other value goes
    ''' through CreateFacingFeatures with an allSides flag. The document is redrawn afterwards.
    ''' </summary>
    Private Sub CreateFacingFeatures(selectedObject As Object, sides As BoudingSolidData.FacingFeatureSides)

        If selectedObject IsNot Nothing Then

            Dim entityData = DirectCast(selectedObject, SolidEntityData)
            Dim tagText As String = SafeFormat(EntityTagText(entityData.Type), EntityTagTextSafe(entityData.Type), entityData.Tag)

            If sides = BoudingSolidData.FacingFeatureSides.TopOnly Then
                entityData.BoundingBox.CreateFacingFeatureTopOnly(document, tagText, True)
            Else
                ' Only AllSides gives True. For example, AllExceptBottom makes allSides False.
                Dim allSides = (sides = BoudingSolidData.FacingFeatureSides.AllSides)
                entityData.BoundingBox.CreateFacingFeatures(document, tagText, allSides, True)
            End If

            document.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Returns silently when the face entity cannot be found or when the face is not planar (its
    ''' FaceTypeDetails is not SurfacePlaneData). The plane and feature names use activeFaceData.Tag
    ''' rather than faceData.Tag.
    ''' </summary>
    Private Sub CreateWallFeature(faceData As SolidFaceData, Optional rotatePlaneAboutX As Boolean = True)

        Dim solidfacesurface = faceData.TryGetEntity

        If solidfacesurface IsNot Nothing Then

            Dim planeData = TryCast(faceData.FaceTypeDetails, SurfacePlaneData)

            If planeData IsNot Nothing Then

                document.OpenUndoTransaction()
                ' The plane starts as a copy of the XYZ plane and is rotated about one axis by the
                ' face's rotary angle, converted from degrees by D2R. For example, an X angle of
                ' 30 gives RotateUVW(0.5236, 0, 0).
                Dim newplane = PlaneUtilities.ClonePlane(PlaneUtilities.GetXYZPlane)

                If rotatePlaneAboutX Then
                    newplane.RotateUVW(planeData.RotaryAngles.X.D2R(), 0, 0)
                    newplane.Name = SafeFormat(My.Resources.CreateWallFeatureRotateXPlaneName, "Face {0} Wall rotated about X by {1} degrees.", activeFaceData.Tag, planeData.RotaryAngles.XRounded)
                Else
                    newplane.RotateUVW(0, planeData.RotaryAngles.Y.D2R(), 0)
                    newplane.Name = SafeFormat(My.Resources.CreateWallFeatureRotateYPlaneName, "Face {0} Wall rotated about Y by {1} degrees.", activeFaceData.Tag, planeData.RotaryAngles.YRounded)
                End If

                ' Starts as Nothing so that both the exception path and a Nothing result from
                ' CreateWallFeatures (through ?.) skip the naming step below.
                Dim wallfeaturechains As List(Of Esprit.FeatureChain) = Nothing

                Try

                    ' Failures inside CreateWallFeatures are reported, which leaves the list
                    ' Nothing. The undo transaction below is then closed with nothing added.
                    wallfeaturechains = document.FeatureRecognition.CreateWallFeatures(New SolidFace() {solidfacesurface}, newplane)?.Cast(Of Esprit.FeatureChain).ToList

                Catch ex As Exception

                    Connect.HelpManager.ShowError(Me, ex.Message, My.Resources.AddInFriendlyName, NameOf(CreateWallFeature))

                End Try

                ' Runs after both the Try path and the Catch path, so the transaction opened above
                ' is closed either way.
                document.CloseUndoTransaction()

                ' For a Nothing or empty list, nothing is renamed and there is no redraw.
                ' Otherwise every chain gets the same name.
                If wallfeaturechains IsNot Nothing AndAlso wallfeaturechains.Any Then

                    Dim wallfeatureName As String = SafeFormat(My.Resources.CreateWallFeatureFeatureName, "Face {0} Wall", activeFaceData.Tag)

                    wallfeaturechains.ForEach(Sub(fc) fc.Name = wallfeatureName)

                    document.Refresh()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Does nothing for Nothing. The inverse of the active window's view matrix is used to express
    ''' the entity's bounding box globally, and its two corners are zoomed with a 0.95 factor. If
    ''' GetBoundingBoxGlobal returns Nothing, the view is left unchanged.
    ''' </summary>
    Private Sub FitView(selectedObject As Object)

        If selectedObject IsNot Nothing Then

            Dim entityData = DirectCast(selectedObject, SolidEntityData)
            Dim worldReferenceMatrixInverse As IComMatrix = document.Windows.ActiveWindow.ViewMatrix.Inverse()
            Dim globalBoundingBox = entityData.GetBoundingBoxGlobal(worldReferenceMatrixInverse)

            If globalBoundingBox IsNot Nothing Then
                WindowUtilities.ZoomArea(globalBoundingBox(0), globalBoundingBox(1), 0.95)
            End If

        End If

    End Sub

    ''' <summary>
    ''' For non-revolved faces, both the ByRef argument and the return value are Nothing. For
    ''' revolved faces, the matrix is applied to the segment returned by CopyToNew, not to
    ''' CenterAxis itself. Callers may omit the ByRef argument.
    ''' </summary>
    Private Function GetCenterAxisLocalSegment(faceData As SolidFaceData, Optional ByRef returnRevolvedFaceData As IRevolvedFaceData = Nothing) As ComSegment

        returnRevolvedFaceData = TryCast(faceData.FaceTypeDetails, IRevolvedFaceData)

        If returnRevolvedFaceData IsNot Nothing Then

            Dim segment = returnRevolvedFaceData.CenterAxis.CopyToNew
            DirectCast(segment, IManipulation).ManipulateByMatrix(BoundingBoxData.ReferenceMatrix, False)
            Return segment

        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Builds the dialog and its context menu tree: Center Axis (Create Feature, Create Work Plane
    ''' with two sub-items, Smash), bounding box and bounding solid, facing features (three sides
    ''' options), wall feature (X or Y rotation), smash, view commands, help and options. The
    ''' center-axis and wall-feature labels reuse the text of this control's own menu items.
    ''' </summary>
    Private Sub GetItemBrowserDialog()
        itemBrowserDialog = New ItemBrowserDialog With {
            .Text = My.Resources.ItemBrowserDialogText
        }
        itemBrowserDialogCenterAxisMenuItem = New ToolStripMenuItem(mnuCenterAxis.Text)
        itemBrowserDialogCenterAxisCreateFeature = New ToolStripMenuItem(mnuCenterAxisCreateFeature.Text)
        itemBrowserDialogCenterAxisCreateWorkPlane = New ToolStripMenuItem(mnuCenterAxisCreatePlane.Text)
        itemBrowserDialogCenterAxisCreateWorkPlaneOnly = New ToolStripMenuItem(mnuCenterAxisCreatePlaneWorkPlaneOnly.Text)
        itemBrowserDialogCenterAxisCreateWorkPlaneWithView = New ToolStripMenuItem(mnuCenterAxisCreatePlaneWithViewPlane.Text)
        itemBrowserDialogCenterAxisSmash = New ToolStripMenuItem(mnuCenterAxisSmash.Text)
        itemBrowserDialogCreateBoundingBoxMenuItem = New ToolStripMenuItem(My.Resources.CreateBoundingBox)
        itemBrowserDialogCreateBoundingSolidMenuItem = New ToolStripMenuItem(My.Resources.CreateBoundingSolid)
        itemBrowserDialogCreateFacingFeaturesMenuItem = New ToolStripMenuItem(My.Resources.CreateFacingFeatures)
        itemBrowserDialogCreateFacingFeaturesAllSidesMenuItem = New ToolStripMenuItem(My.Resources.FacingFeaturesAllSides)
        itemBrowserDialogCreateFacingFeaturesAllExceptBottomMenuItem = New ToolStripMenuItem(My.Resources.FacingFeaturesAllExceptBottom)
        itemBrowserDialogCreateFacingFeaturesTopOnly = New ToolStripMenuItem(My.Resources.FacingFeaturesTopOnly)
        itemBrowserDialogCreateWallFeatureMenuItem = New ToolStripMenuItem(mnuCreateWallFeature.Text)
        itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutX = New ToolStripMenuItem(mnuWithPlaneRotatedAboutX.Text)
        itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutY = New ToolStripMenuItem(mnuWithPlaneRotatedAboutY.Text)
        itemBrowserDialogCenterViewMenuItem = New ToolStripMenuItem(My.Resources.CenterView)
        itemBrowserDialogFitViewMenuItem = New ToolStripMenuItem(My.Resources.FitView)
        itemBrowserDialogHelpMenuItem = New ToolStripMenuItem(My.Resources.HelpMenuItemText)
        itemBrowserDialogOptionsMenuItem = New ToolStripMenuItem(My.Resources.OptionsMenuItemText)
        itemBrowserDialogSmashMenuItem = New ToolStripMenuItem(My.Resources.SmashMenuItemText)
        With itemBrowserDialog.ItemBrowserContextMenu.Items
            .Add(itemBrowserDialogCenterAxisMenuItem)
            .Add(itemBrowserDialogCreateBoundingBoxMenuItem)
            .Add(itemBrowserDialogCreateBoundingSolidMenuItem)
            .Add(itemBrowserDialogCreateFacingFeaturesMenuItem)
            .Add(itemBrowserDialogCreateWallFeatureMenuItem)
            .Add(itemBrowserDialogSmashMenuItem)
            .Add(New ToolStripSeparator)
            .Add(itemBrowserDialogCenterViewMenuItem)
            .Add(itemBrowserDialogFitViewMenuItem)
            .Add(New ToolStripSeparator)
            .Add(itemBrowserDialogHelpMenuItem)
            .Add(itemBrowserDialogOptionsMenuItem)
        End With
        With itemBrowserDialogCenterAxisMenuItem.DropDownItems
            .Add(itemBrowserDialogCenterAxisCreateFeature)
            .Add(itemBrowserDialogCenterAxisCreateWorkPlane)
            With itemBrowserDialogCenterAxisCreateWorkPlane.DropDownItems
                .Add(itemBrowserDialogCenterAxisCreateWorkPlaneOnly)
                .Add(itemBrowserDialogCenterAxisCreateWorkPlaneWithView)
            End With
            .Add(itemBrowserDialogCenterAxisSmash)
        End With
        With itemBrowserDialogCreateFacingFeaturesMenuItem.DropDownItems
            .Add(itemBrowserDialogCreateFacingFeaturesAllSidesMenuItem)
            .Add(itemBrowserDialogCreateFacingFeaturesAllExceptBottomMenuItem)
            .Add(itemBrowserDialogCreateFacingFeaturesTopOnly)
        End With
        With itemBrowserDialogCreateWallFeatureMenuItem.DropDownItems
            .Add(itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutX)
            .Add(itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutY)
        End With
        ' The bounding solid entry starts disabled in the dialog's menu.
        itemBrowserDialogCreateBoundingSolidMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' False both before the dialog has been created and while it is hidden.
    ''' </summary>
    Private Function ItemBrowserDialogVisible() As Boolean

        Return itemBrowserDialog IsNot Nothing AndAlso itemBrowserDialog.Visible

    End Function

    ''' <summary>
    ''' Refreshes both grids and the face colors/types state before refreshing the control itself.
    ''' </summary>
    Public Overloads Sub Refresh()

        BodyDetailsGrid.Refresh()
        ExploreDetailsGrid.Refresh()

        RefreshFaceColorsAndFaceTypes()

        MyBase.Refresh()

    End Sub

    ''' <summary>
    ''' Reacts only when the changed solids include lastSelectedSolid. Explore visualizations are
    ''' removed only when the main tab index is 0. A surviving solid is rebound through
    ''' SetBodySelection, while a deleted one is forgotten.
    ''' </summary>
    Public Overloads Sub Refresh(solids As IEnumerable(Of Esprit.Solid), Optional solidsDeleted As Boolean = False)

        Dim exploreVisualizationsRemoved As Boolean

        If solids.Contains(lastSelectedSolid) Then

            If activeMainTabIndex = 0 Then

                exploreVisualizationsRemoved = RemoveExploreVisualizations()

                If Not solidsDeleted Then
                    ResetSelectedGridItem(ExploreDetailsGrid)
                End If

            End If

            If Not solidsDeleted Then
                ' Renew the Body Details and Explore Details data
                SetBodySelection(lastSelectedSolid)
            Else
                lastSelectedSolid = Nothing
            End If

        End If

        ' Applies whether or not lastSelectedSolid was among the solids, so any deletion leaves
        ' both grids empty.
        If solidsDeleted Then
            ' Show the Body Grid and Explore Grid with no data
            SetDataBindings(False)
        End If

        Refresh()

        ' The document is redrawn only when RemoveExploreVisualizations reports that something was
        ' removed.
        If exploreVisualizationsRemoved Then
            document.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Matches deleted solids by Key. The grids are unbound even when the shown solid was not
    ''' deleted.
    ''' </summary>
    Public Overloads Sub Refresh(solidKeysDeleted As List(Of String))

        Dim exploreVisualizationsRemoved As Boolean

        ' lastSelectedSolid may be Nothing when no solid is currently shown.
        If lastSelectedSolid IsNot Nothing AndAlso solidKeysDeleted.Contains(lastSelectedSolid.Key) Then

            If activeMainTabIndex = 0 Then
                exploreVisualizationsRemoved = RemoveExploreVisualizations()
                ResetSelectedGridItem(ExploreDetailsGrid)
            End If

            lastSelectedSolid = Nothing

        End If

        SetDataBindings(False)

        Refresh()

        If exploreVisualizationsRemoved Then
            document.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while the control is disabled, and then no flags are set either. Only the
    ''' visible tab (4 for face colors, 5 for face types) is rebuilt now; the other is marked as
    ''' needing a refresh.
    ''' </summary>
    Private Sub RefreshFaceColorsAndFaceTypes()

        If Me.Enabled Then

            If activeMainTabIndex = 4 Then
                RefreshFaceColorsGrid()
            Else
                faceColorsNeedsRefresh = True
            End If

            If activeMainTabIndex = 5 Then
                RefreshFaceTypes()
            Else
                faceTypesNeedsRefresh = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Restores the view mode saved by SetViewModeWireframe and then clears it, so a second call
    ''' does nothing.
    ''' </summary>
    Private Sub ResetViewMode()

        If lastViewMode IsNot Nothing Then

            With document.Windows.ActiveWindow

                If .ViewMode <> lastViewMode.Value Then
                    .ViewMode = lastViewMode.Value
                    .Refresh()
                End If

            End With

            lastViewMode = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Does nothing for Nothing or a body. Edge and vertex geometry is added to the graphics
    ''' collection, a loop's edge geometries are added in one AddElements call, and a face is
    ''' smashed through a temporary selection set.
    ''' </summary>
    Private Sub Smash(selectedObject As Object)

        If selectedObject IsNot Nothing Then

            Dim entityData = DirectCast(selectedObject, ISolidEntityData)

            Select Case entityData.Type

                Case SolidEntityType.Body
                    Exit Sub

                Case SolidEntityType.Edge
                    Dim edge = DirectCast(entityData, SolidEdgeData).TryGetEntity()
                    If edge IsNot Nothing Then
                        TryAdd(edge.EdgeGeometry)
                    End If

                Case SolidEntityType.Loop
                    Dim edgeLoop = DirectCast(entityData, SolidLoopData).TryGetEntity()
                    If edgeLoop IsNot Nothing Then
                        ' Each SolidEdge's EdgeGeometry is collected into a ComGeoBase array.
                        TryAddElements(edgeLoop.SolidEdges.Cast(Of SolidEdge).Select(Of Object)(Function(item) item.EdgeGeometry).Cast(Of ComGeoBase).ToArray)
                    End If

                Case SolidEntityType.Vertex
                    Dim vertex = DirectCast(entityData, SolidVertexData).TryGetEntity()
                    If vertex IsNot Nothing Then
                        TryAdd(vertex.Geometry)
                    End If

                Case SolidEntityType.Face
                    Dim face = DirectCast(entityData, SolidFaceData).TryGetEntity
                    If face IsNot Nothing Then
                        ' The set is removed by name after the smash, whether the smash succeeded
                        ' or threw.
                        Dim smashSet = SelectionSetUtilities.GetSelectionSet("SmashSolidFace")
                        smashSet.Add(face)
                        Try
                            document.OpenUndoTransaction()
                            ' The default system tolerance is passed for both tolerance arguments.
                            smashSet.Smash(False, True, False, espWireFrameElementType.espWireFrameElementAll, SystemToleranceProvider.DefaultSystemTolerance.Value, SystemToleranceProvider.DefaultSystemTolerance.Value)
                            document.CloseUndoTransaction()
                        Catch ex As Exception
                            ' The exception is swallowed, and the transaction is closed with False
                            ' instead of the default call used on success.
                            document.CloseUndoTransaction(False)
                        End Try
                        document.SelectionSets.Remove(smashSet.Name)
                    End If

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Adds one geometry to the graphics collection and calls CheckAttributes on the resulting
    ''' graphic object. Any exception is swallowed, and the undo transaction is closed with False.
    ''' </summary>
    Private Sub TryAdd(geometry As Object)
        Try
            document.OpenUndoTransaction()
            CType(document.GraphicsCollection.Add(geometry), Esprit.IGraphicObject).CheckAttributes()
            document.CloseUndoTransaction()
        Catch ex As Exception
            document.CloseUndoTransaction(False)
        End Try
    End Sub

    ''' <summary>
    ''' Works like TryAdd but for several elements at once, calling CheckAttributes on the sequence
    ''' of graphic objects AddElements returns.
    ''' </summary>
    Private Sub TryAddElements(elements As Object)
        Try
            document.OpenUndoTransaction()
            document.GraphicsCollection.AddElements(elements).Cast(Of Esprit.IGraphicObject).CheckAttributes()
            document.CloseUndoTransaction()
        Catch ex As Exception
            document.CloseUndoTransaction(False)
        End Try
    End Sub

    Private Sub SetViewModeWireframe()

        With document.Windows.ActiveWindow

            If .ViewMode <> espViewModeType.espViewModeWireframe Then

                lastViewMode = .ViewMode
                .ViewMode = espViewModeType.espViewModeWireframe
                .Refresh()

            End If

        End With

    End Sub

#End Region

#Region "Private Methods (Module Level)"

    ''' <summary>
    ''' Maps a rounded-component property name to a signed bounding box direction. Any value above
    ''' zero gives Up, while zero or negative gives Down. For example, X = 0 on XRounded gives XDown
    ''' and Y = -0.3 on YRounded gives YDown. Any other name returns Nothing.
    ''' </summary>
    Private Function GetBoundingBoxDirection(vectorData As ComVectorData, propertyDescriptorName As String) As BoundingBoxDirection?

        Select Case propertyDescriptorName
            Case NameOf(ComVectorData.XRounded) : Return If(vectorData.X > 0, BoundingBoxDirection.XUp, BoundingBoxDirection.XDown)
            Case NameOf(ComVectorData.YRounded) : Return If(vectorData.Y > 0, BoundingBoxDirection.YUp, BoundingBoxDirection.YDown)
            Case NameOf(ComVectorData.ZRounded) : Return If(vectorData.Z > 0, BoundingBoxDirection.ZUp, BoundingBoxDirection.ZDown)
        End Select

        Return Nothing

    End Function

    ''' <summary>
    ''' Physical properties are expanded only once, after which the whole explore grid is expanded.
    ''' Browsable items clear the explore visualizations, create the item browser on first use, and
    ''' load it. Any other non-root item goes to the overload that takes only the grid item, and
    ''' root items are ignored.
    ''' </summary>
    Private Sub SelectedGridItemChanged(newSelection As GridItem, clearHistory As Boolean)

        Dim physicalProperties = TryCast(newSelection.Value, SolidBodyDataPhysicalProperties)

        If physicalProperties IsNot Nothing AndAlso Not physicalProperties.Expanded Then

            physicalProperties.Expand()
            ExploreDetailsGrid.ExpandAllGridItems()

        End If

        Dim browsableItems = TryCast(newSelection.Value, IBrowsableItems)

        If browsableItems IsNot Nothing Then

            If RemoveExploreGridItemsVisualizations() Then
                document.Refresh()
            End If

            If itemBrowserDialog Is Nothing Then
                GetItemBrowserDialog()
            End If

            With itemBrowserDialog
                .SetBrowsableItems(browsableItems, clearHistory)
                ' Show is called only when the dialog is hidden, so an open dialog keeps its
                ' position and just receives the new items.
                If Not .Visible Then
                    .Show(Connect.ApplicationWindow)
                End If
            End With

        ElseIf newSelection.Parent IsNot Nothing Then

            SelectedGridItemChanged(newSelection)

        End If

    End Sub

#End Region

End Class
End Namespace
