Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Provides a custom set of layer and work plane accessories.
''' </summary>
Partial Public Class LayersAndPlanesAccessories

    ''' <summary>
    ''' Reference to ensure proper disposal.
    ''' </summary>
    Friend Shared layerManagerDialog As LayerManager

    ''' <summary>
    ''' Reference to ensure proper disposal.
    ''' </summary>
    Friend Shared customIsometricViewsDialog As CustomIsometricViews

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Shows the Manage Layers dialog.
    ''' </summary>
    Public Shared Sub ManageLayers()
        ModelessFormAssistant.ShowModelessDialog(layerManagerDialog, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the Organize Layers dialog.
    ''' </summary>
    Public Shared Sub OrganizeLayers()
        ' Forms shown with ShowDialog are not disposed when closed. Using disposes this one.
        Using layerOrganizer As New LayerOrganizer
            With layerOrganizer
                .BringToFront()
                ' Modal, and owned by the application window.
                .ShowDialog(EspritAddIn.ApplicationWindow)
            End With
        End Using
    End Sub

    Public Shared Sub ManagePlanes()
    End Sub

    ''' <summary>
    ''' Copies current work plane to selected points.
    ''' </summary>
    Public Shared Sub CopyWorkPlaneToPoints()
        ' Nothing is done when the group is empty.
        If GroupUtilities.GroupIsEmpty(My.Resources.CopyWorkPlaneToPointsGroupEmptyMessage, My.Resources.CopyWorkPlaneToPointsToolTip) _
            Then Exit Sub
        Dim selectionSet As Esprit.SelectionSet = SelectionSetUtilities.GetSelectionSet()
        ' The current group is added to the selection set so the points and vertices can be read
        ' from it.
        selectionSet.AddGroup()
        Dim pointCollection = selectionSet.OfType(Of Esprit.Point).Cast(Of EspritGeometryBase.IComPoint)()
        Dim solidVertexCollection = selectionSet.OfType(Of EspritSolids.SolidVertex)()
        ' Vertices contribute their geometry point, so both kinds go through the same IComPoint
        ' loop.
        If solidVertexCollection.Any() Then pointCollection = pointCollection.Concat(solidVertexCollection.Select(Function(item) item.Geometry))
        If pointCollection.Any() Then
            ' All copies sit in one undo transaction, so a single undo reverts every plane copy.
            EspritManager.Document.OpenUndoTransaction()
            Dim currentPlane As Esprit.Plane = EspritManager.Document.ActivePlane
            For Each point As EspritGeometryBase.IComPoint In pointCollection
                PlaneUtilities.CopyPlaneToPoint(currentPlane, point)
            Next
            EspritManager.Document.CloseUndoTransaction(True)
            EspritManager.Document.Refresh()
        Else
            Connect.HelpManager.ShowError(My.Resources.CopyWorkPlaneToPointsGroupErrorMessage, _
                My.Resources.CopyWorkPlaneToPointsToolTip, _
                "CopyWorkPlanetoPoints")
        End If
        ' The selection set is removed on both the success and the error path.
        SelectionSetUtilities.RemoveSelectionSet(selectionSet)
    End Sub

    ''' <summary>
    ''' Shows the Custom Isometric Views dialog.
    ''' </summary>
    Public Shared Sub ShowCustomIsometricViewsDialog()
        ModelessFormAssistant.ShowModelessDialog(customIsometricViewsDialog, Nothing)
    End Sub

End Class
