Imports ESPRIT.NetApi.Ribbon

Partial Public Class AddInManager

    ''' <summary>
    ''' Fills the FeatureShapes and View Accessories groups that RefreshRibbon creates for beta
    ''' testers: the feature-shape dialogs, and the one view command whose resources exist. It runs
    ''' before the command ids of the added groups are recorded.
    ''' </summary>
    Private Sub AddFeatureShapesAndViewButtons()
        Dim items As IRibbonItems = FeatureShapesGroup.Items
        For Each id As String In {"FeatureShapesDDHole", "FeatureShapesDHole", "FeatureShapesPolygon", "FeatureShapesRectangle", "FeatureShapesSlot"}
            AddButton(items, id)
        Next
        AddButton(ViewAccessoriesGroup.Items, "ShowCustomIsometricViewsDialog")
    End Sub

End Class
