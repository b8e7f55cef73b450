' Shows the document's layers in a tree view where they can be grouped under folder nodes, and
' keeps that arrangement in a document custom property. OnLoad reads the property, rebuilds the
' saved tree and appends any current layer it lacks, or lists every layer flat if the text does
' not deserialize. OnFormClosing serializes the tree back into the same property, so the next load
' restores it. The property name field ties both ends together.
Imports CallaNia.AnnexLibraries
Imports CallaNia.EspritAddIns.Accessories.Connect
Public Class LayerManager

    Private allNodeData As List(Of AnnexLibraries.EspritFieldMarshals.TreeNodeData)
    Private ReadOnly customPropertyName As String = "Accessories.LayerManager"
    Private dataProperty As EspritProperties.CustomProperty
    Private formManager As AnnexLibraries.UtilityAnnex.FormManager
    Private imageList As ImageList

    Private Declare Function DestroyIcon Lib "user32" (hIcon As IntPtr) As Boolean

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)

        ' Captures the current tree shape, including groups added or moved during this session.
        Dim treeViewData As New EspritFieldMarshals.TreeViewData(treeLayers)

        ' Fetches the property here as well in case OnLoad never assigned it.
        If dataProperty Is Nothing Then
            dataProperty = OptionsProvider.GetDocumentCustomPropertyString(customPropertyName)
        End If

        dataProperty.Value = Serialization.SerializationUtilities.SerializeDataContract(treeViewData)

    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        ' Marking the event handled lets the base call see the request as already answered.
        HelpManager.ShowHelp(Me) : hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        Dim iconHandle As IntPtr = My.Resources.OrganizeLayers16.GetHicon
        ' The form keeps a clone so the unmanaged handle from GetHicon can be released at once
        ' below.
        Icon = CType(Icon.FromHandle(iconHandle).Clone(), Icon)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)

        formManager = New AnnexLibraries.UtilityAnnex.FormManager(Me, My.Settings, False)

        imageList = New ImageList
        ' Image index 0 (folder) marks group nodes and index 1 marks layer nodes; AddNewNode and
        ' the layer nodes below pass these indexes.
        imageList.Images.Add(My.Resources.BrowseFolder)
        imageList.Images.Add(My.Resources.OrganizeLayers16)
        treeLayers.ImageList = imageList

        dataProperty = OptionsProvider.GetDocumentCustomPropertyString(customPropertyName)

        Dim allLayers = EspritAnnex.LayerUtilities.GetLayers

        Dim treeViewData As AnnexLibraries.EspritFieldMarshals.TreeViewData = Nothing
        If Serialization.SerializationUtilities.TryDeserialize(
            dataProperty.Value.ToString(),
            treeViewData) Then

            'Populate the treeview from last
            treeViewData.TryPopulateTree(treeLayers, allNodeData)

            'Add any Layers that weren't in the Layers treeview from before
            For Each layer In allLayers
                ' Matching is by name, ignoring case, so "Top" and "TOP" count as one layer; if
                ' allNodeData is Nothing, every layer is appended.
                Dim n = allNodeData?.FirstOrDefault(Function(item) layer.Name.Equals(item.Text, StringComparison.OrdinalIgnoreCase))
                If n Is Nothing Then
                    treeLayers.Nodes.Add(New TreeNode(layer.Name, 1, 1))
                End If
            Next

        Else

            ' Without usable saved data, each layer becomes a top-level node in GetLayers order.
            For Each layer In allLayers
                treeLayers.Nodes.Add(New TreeNode(layer.Name, 1, 1))
            Next


        End If

    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click, mnuNewLayer.Click
        AddNewNode(1)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click, mnuDelete.Click

    End Sub

    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click, mnuRename.Click
    End Sub

    Private Sub mnuActivate_Click(sender As Object, e As EventArgs) Handles mnuActivate.Click

    End Sub

    Private Sub mnuNewLayerGroup_Click(sender As Object, e As EventArgs) Handles mnuNewLayerGroup.Click
        AddNewNode(0)
    End Sub

    Private Sub mnuAccessoriesHelp_Click(sender As Object, e As EventArgs) Handles mnuViewAccessoriesHelp.Click, mnuAccessoriesHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub mnuViewElementsOn_Click(sender As Object, e As EventArgs) Handles mnuViewElementsOnLayer.Click

    End Sub

    Private Sub treeLayers_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles treeLayers.AfterLabelEdit

    End Sub

    Private Sub treeLayers_BeforeLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles treeLayers.BeforeLabelEdit

    End Sub

    Private Sub treeLayers_DoubleClick(sender As Object, e As EventArgs) Handles treeLayers.DoubleClick

    End Sub

    Private Sub treeLayers_DragDrop(sender As Object, e As DragEventArgs) Handles treeLayers.DragDrop

    End Sub

    Private Sub AddNewNode(ByVal imageIndex As Integer)
        ' Both buttons use this caption; only the image index tells a group from a layer.
        Dim newNode = New TreeNode("New Layer Group", imageIndex, imageIndex)
        treeLayers.Nodes.Add(newNode)
        newNode.BeginEdit()
    End Sub

End Class
