' This form lists the tools in the active Esprit document that have custom tool geometry or a
' custom holder or shank. The user can filter them by tool kind, preview the selected tools'
' geometry as temporary visual attributes, and plot that geometry into the document. On load the
' full list is built into slot 0 of a four-slot cache, and the combo index then chooses which slot
' the grid shows. Slots 1 to 3 are filtered from slot 0 the first time they are needed. Preview
' attributes are kept in one list, so each update removes the previous set before adding a new
' one. Closing the form removes any preview and saves the option states to settings.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex

Public Class CustomToolPlotter
    Inherits System.Windows.Forms.Form

    Private document As Esprit.Document
    Private dataGridManager As AnnexLibraries.UtilityAnnex.DataGridViewManager
    Private formManager As AnnexLibraries.UtilityAnnex.FormManager
    ''' <summary>
    ''' Holds the visual attributes currently shown as a preview. RemoveVisualizations empties it
    ''' and UpdateVisualizations refills it, so it always matches what is on screen.
    ''' </summary>
    Private ReadOnly activeVisualizations As New List(Of Esprit.VisualAttribute)
    ''' <summary>
    ''' Has four slots indexed by the combo selection: 0 holds all tools, 1 turning tools, 2 milling
    ''' tools and 3 additive tools.
    ''' </summary>
    Private ReadOnly customGeoToolsData(3) As List(Of CustomToolData)

    ''' <summary>
    ''' Frees the native icon handle created by GetHicon.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        MyBase.OnFormClosing(e)

        ' The view is refreshed only when the removal call reports True.
        If RemoveVisualizations() AndAlso document IsNot Nothing Then
            document.Refresh()
        End If

        With My.Settings
            .CustomToolPlotterCustomToolType = cboCustomToolType.SelectedIndex
            .CustomToolPlotterPlotHolderShank = chkPlotHolderShank.Checked
            .CustomToolPlotterPlotToSeparateLayers = chkSeparateLayer.Checked
            .CustomToolPlotterShowPreview = chkShowPreview.Checked
            .Save()
        End With
    End Sub
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, "PlotCustomToolGeometry", Nothing)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        document = EspritAddIn.Document
        dataGridManager = New AnnexLibraries.UtilityAnnex.DataGridViewManager(dgvCustomTools, "F6")
        Dim iconHandle = My.Resources.PlotCustomToolGeometry16.GetHicon
        ' Icon.FromHandle does not take ownership of the handle. The clone makes an independent
        ' icon, so the native handle can be destroyed afterwards.
        Using ownedIcon = System.Drawing.Icon.FromHandle(iconHandle)
            Me.Icon = CType(ownedIcon.Clone(), System.Drawing.Icon)
        End Using
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
        formManager = New AnnexLibraries.UtilityAnnex.FormManager(Me, My.Settings, True)
        cboCustomToolType.DataSource = New String() {My.Resources.CustomToolPlotterAllToolsWithCustomGeometry, My.Resources.CustomToolPlotterTurningTools, My.Resources.CustomToolPlotterMillingTools, My.Resources.CustomToolPlotterAdditiveTools}.ToList()
        With My.Settings
            ' The restored index is read later by the selection handler that SetDataSource calls.
            ' Restoring it first means the grid opens on the saved filter.
            cboCustomToolType.SelectedIndex = .CustomToolPlotterCustomToolType
            chkPlotHolderShank.Checked = .CustomToolPlotterPlotHolderShank
            chkSeparateLayer.Checked = .CustomToolPlotterPlotToSeparateLayers
            chkShowPreview.Checked = .CustomToolPlotterShowPreview
        End With
        SetDataSource()
    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        ' Captured so the user's layer can be put back after per-tool layers were requested.
        Dim activeLayer = LayerUtilities.GetActiveLayer
        document.OpenUndoTransaction()
        For Each row As DataGridViewRow In dgvCustomTools.SelectedRows
            Dim item = CType(row.DataBoundItem, CustomToolData)
            If chkSeparateLayer.Checked Then
                ' Requests the layer named after the tool id before this tool's geometry is added.
                LayerUtilities.GetLayer(item.ToolId, True, True)
            End If
            If item.HasCustomGeometry Then
                GraphicsCollectionUtilities.AddRange(item.CustomGeometryElements)
            End If
            If chkPlotHolderShank.Checked AndAlso item.HasCustomHolderOrShank Then
                If chkSeparateLayer.Checked Then
                    ' Builds the shank layer name from the resource pattern and the tool id.
                    LayerUtilities.GetLayer(UtilityAnnex.StringUtilities.SafeFormat(My.Resources.CustomToolPlotterShankLayerName, "{0} - Shank", item.ToolId), True, True)
                End If
                GraphicsCollectionUtilities.AddRange(item.CustomHolderOrShankElements)
            End If
        Next
        ' All selected rows share one undo transaction, so a single undo removes the whole plot.
        document.CloseUndoTransaction(True)
        If chkSeparateLayer.Checked Then
            document.ActiveLayer = activeLayer
        End If
        document.Refresh()
    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Connect.HelpManager.ShowHelpAt(Me, "PlotCustomToolGeometry", Nothing)
    End Sub
    Private Sub cboCustomToolType_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomToolType.SelectionChangeCommitted
        ' Case 0 needs no work because SetDataSource fills slot 0. Each filtered list is built
        ' once and reused on later selections.
        Select Case cboCustomToolType.SelectedIndex
            Case 1
                If customGeoToolsData(1) Is Nothing Then
                    customGeoToolsData(1) = (From item In customGeoToolsData(0) Where item.IsTurningTool).ToList()
                End If
            Case 2
                If customGeoToolsData(2) Is Nothing Then
                    customGeoToolsData(2) = (From item In customGeoToolsData(0) Where item.IsMillTool).ToList()
                End If
            Case 3
                If customGeoToolsData(3) Is Nothing Then
                    customGeoToolsData(3) = (From item In customGeoToolsData(0) Where item.IsAdditiveTool).ToList()
                End If
        End Select
        ' If SetDataSource returned early because there was no document, every slot is Nothing and
        ' the grid gets no data source.
        dgvCustomTools.DataSource = customGeoToolsData(cboCustomToolType.SelectedIndex)
    End Sub
    Private Sub chkShowPreview_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowPreview.CheckedChanged
        If chkShowPreview.Checked Then
            UpdateVisualizations()
        ElseIf RemoveVisualizations() Then
            document.Refresh()
        End If
    End Sub
    Private Sub dgvCustomTools_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCustomTools.SelectionChanged
        If chkShowPreview.Checked Then
            UpdateVisualizations()
        End If
    End Sub
    Private Sub mnuHelp_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelpAt(Me, "PlotCustomToolGeometry", Nothing)
    End Sub
    Private Sub mnuSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles mnuSelectAll.Click
        dgvCustomTools.SelectAll()
    End Sub

    ''' <summary>
    ''' A tool can match both queries. Distinct drops the second copy, so each tool appears once.
    ''' </summary>
    Friend Shared Function GetToolsWithCustomGeometry() As IEnumerable(Of EspritTechnology.Tool)
        Dim allTools = From tool As EspritTechnology.Tool In EspritManager.Tools
        Dim customTools = From item In allTools Where ToolUtilities.IsCustomTool(item)
        Dim customShanks = From item In allTools Where ToolUtilities.HasCustomShank(item)
        Return customTools.Concat(customShanks).Distinct()
    End Function
    ''' <summary>
    ''' Returns False when no preview is shown; otherwise it returns the utility's result. The list
    ''' is cleared after the call either way.
    ''' </summary>
    Private Function RemoveVisualizations() As Boolean
        If activeVisualizations.Any() Then
            Dim result = VisualAttributeUtilities.RemoveVisualizations(activeVisualizations)
            activeVisualizations.Clear()
            Return result
        End If
        Return False
    End Function
    Private Sub SetDataSource()
        If document Is Nothing Then
            Return
        End If

        ' Wraps each tool in a CustomToolData for grid binding. This is called only from OnLoad,
        ' so the filtered slots are still Nothing at this point.
        customGeoToolsData(0) = (From item In GetToolsWithCustomGeometry() Select New CustomToolData(item)).ToList()
        ' Calls the selection handler directly, with Nothing arguments, to bind the grid for the
        ' current combo index.
        cboCustomToolType_SelectionChangeCommitted(Nothing, Nothing)
    End Sub
    Private Sub UpdateVisualizations()
        ' The old preview is cleared first so that the new one reflects only the current
        ' selection.
        RemoveVisualizations()
        If document Is Nothing Then
            Return
        End If
        For Each row In dgvCustomTools.SelectedRows.Cast(Of DataGridViewRow)()
            Dim rowData = CType(row.DataBoundItem, CustomToolData)
            If rowData.HasCustomGeometry Then
                activeVisualizations.AddRange(rowData.CustomGeometryElementsPreview)
            End If
            ' Holder or shank previews follow the same checkbox that btnApply checks, so the
            ' preview matches what would be plotted.
            If chkPlotHolderShank.Checked AndAlso rowData.HasCustomHolderOrShank Then
                activeVisualizations.AddRange(rowData.CustomHolderOrShankElementsPreview)
            End If
        Next
        ' All collected attributes are added in one call and then drawn by the refresh.
        VisualAttributeUtilities.AddVisualizations(activeVisualizations)
        document.Refresh()
    End Sub

End Class
