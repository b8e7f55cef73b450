' Shows which operations use each tool. Selecting a row in the tools grid binds that tool's
' OperationsUsingTool list to the operations grid, and selecting operations groups them in the
' document. Double-clicks and menu items send a tool's or an operation's technology to
' EditTechnology, which checks AddInManager for an active edit before opening the Esprit editor.
' tools_OnCreate and tools_OnDelete add and remove the matching ToolUsageData rows in toolsData.
' The splitter position is saved to user settings on closing and restored whenever the form
' becomes visible.
Imports CallaNia.AnnexLibraries
Imports EspritTechnology
Imports EspritCommands
Imports EspritTools
Imports EspritConstants
Imports Esprit
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.SecurityAnnex
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.ExtensionsAnnex

Partial Public Class ToolUsageDialog

    Private addIn As AddIn
    Private document As Document
    Private editedTechnology As Technology
    Private technologyUtility As TechnologyUtility
    Private toolsCollection As Tools
    ''' <summary>
    ''' Two-element array, indices 0 and 1.
    ''' </summary>
    Private ReadOnly dataGridManager(1) As DataGridViewManager
    Private formManager As FormManager
    ''' <summary>
    ''' Set in technologyUtility_OnEdit; GetToolIds uses it to choose between a single tool ID and
    ''' an operation's tool list.
    ''' </summary>
    Private editingTool As Boolean
    ''' <summary>
    ''' Tool IDs captured when an edit begins, before the editor can change them.
    ''' </summary>
    Private originalToolIds() As String
    ''' <summary>
    ''' Operations of the selected tool. It is Nothing when no tool row is selected, and the
    ''' operations grid handlers return early in that case.
    ''' </summary>
    Private operationsData As BindingList(Of OperationUsingToolData)
    Private toolsData As BindingList(Of ToolUsageData)

#Region " Operation events "

    Private onCommandUICount As Integer
    Private ReadOnly retryLimit As Integer = 999

#End Region

#Region " Overriden form overrides "

    ''' <summary>
    ''' Handles the FormClosing event of the form.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' The splitter distance is read after the base handler runs and is then persisted with
        ' Save.
        MyBase.OnFormClosing(e)

        Dim config = My.Settings
        config.ToolUsageDialogSplitterDistance = SplitContainer1.SplitterDistance
        config.Save()
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, "ShowToolUsage", Nothing)
        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)
    End Sub

    ''' <summary>
    ''' Handles the VisibleChanged event of the form.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)

        If Me.Visible Then
            ' Runs on every show, not only the first, so the saved splitter position is re-applied
            ' each time the dialog reappears.
            Me.SplitContainer1.SplitterDistance = My.Settings.ToolUsageDialogSplitterDistance
        End If
    End Sub

#End Region

#Region " Form control events "

    ''' <summary>
    ''' Handles the DoubleClick event of the Operations data grid view.
    ''' </summary>
    Private Sub dgvOperations_DoubleClick(sender As Object, e As EventArgs) _
    Handles dgvOperations.DoubleClick
        If operationsData Is Nothing Then Exit Sub
        ' The group is emptied first so that, for a single selected row, only the double-clicked
        ' operation ends up grouped.
        document.Group.Clear()
        EditSelectedOperation(True)
    End Sub

    ''' <summary>
    ''' Handles the SelectionChanged event of the Operations data grid view.
    ''' </summary>
    Private Sub dgvOperations_SelectionChanged(sender As Object, e As EventArgs) _
    Handles dgvOperations.SelectionChanged
        If operationsData Is Nothing Then Exit Sub
        OperationsSelectionChanged()
    End Sub

    ''' <summary>
    ''' Handles the DoubleClick event of the Tools data grid view.
    ''' </summary>
    Private Sub dgvTools_DoubleClick(sender As Object, e As EventArgs) _
    Handles dgvTools.DoubleClick
        ' Rebinds the operations grid for the selected tool, like a selection change, and then
        ' opens that tool's technology in the editor.
        ToolSelectionChanged(True)
    End Sub

    ''' <summary>
    ''' Handles the SelectionChanged event of the Tools data grid view.
    ''' </summary>
    Private Sub dgvTools_SelectionChanged(sender As Object, e As EventArgs) _
    Handles dgvTools.SelectionChanged
        ToolSelectionChanged()
    End Sub

    ''' <summary>
    ''' Handles the Click event of the help menu item.
    ''' </summary>
    Private Sub mnuAccessoriesHelp_Click(sender As Object, e As EventArgs) Handles mnuAccessoriesHelp.Click
        Connect.HelpManager.ShowHelpAt(Me, "ShowToolUsage", Nothing)
    End Sub

    ''' <summary>
    ''' Handles the Click event of the Edit Operation menu item.
    ''' </summary>
    Private Sub mnuEditOperation_Click(sender As Object, e As EventArgs) Handles mnuEditOperation.Click
        EditSelectedOperation()
    End Sub

    ''' <summary>
    ''' Handles the Click event of the Edit Tool menu item.
    ''' </summary>
    Private Sub mnuEditTool_Click(sender As Object, e As EventArgs) Handles mnuEditTool.Click
        ' Only the first selected tool row is edited.
        If dgvTools.SelectedRows.Count > 0 Then
            Dim row = dgvTools.SelectedRows(0)
            Dim item As ToolUsageData = DirectCast(row.DataBoundItem, ToolUsageData)
            EditTechnology(item.Technology)
        End If
    End Sub

    Private Sub mnuRemoveUnusedTools_Click(sender As Object, e As EventArgs) Handles mnuRemoveUnusedTools.Click
        ' StartProcessing and StopProcessing bracket the removal, and the tools grid is rebuilt
        ' only when RemoveUnusedTools returns True.
        ApplicationUtilities.StartProcessing()

        If ToolUtilities.RemoveUnusedTools() Then SetDataSourceTools()

        ApplicationUtilities.StopProcessing()
    End Sub

    Private Sub mnuResetSelected_Click(sender As Object, e As EventArgs) Handles mnuResetSelected.Click
        If dgvOperations.SelectedRows.Count = 0 Then Exit Sub

        For Each row In dgvOperations.SelectedRows.Cast(Of DataGridViewRow)
            Dim item As OperationUsingToolData = DirectCast(row.DataBoundItem, OperationUsingToolData)
            ' Sets to Nothing the technology item whose key is the row's CLCode converted to a
            ' string.
            item.Technology.Item(CStr(item.CLCode)).Value = Nothing
        Next
    End Sub

    Private Sub mnuSelectAllOperations_Click(sender As Object, e As EventArgs) Handles mnuSelectAllOperations.Click
        dgvOperations.SelectAll()
    End Sub

    Private Sub mnuUndoLastReset_Click(sender As Object, e As EventArgs) Handles mnuUndoLastReset.Click

    End Sub

#End Region

#Region " My technology utility events "

    Private Sub technologyUtility_OnEdit(ByVal Technology As Object,
                                         ByVal TechEditType As espTechEditType,
                                         ByRef Override As Boolean,
                                         ByRef ResultCode As Integer)
        ' Records the technology being edited, whether it is a tool, and its tool IDs as they are
        ' before the edit.
        editedTechnology = DirectCast(Technology, Technology)
        editingTool = TechnologyUtilities.IsTool(DirectCast(editedTechnology, ITechnology))
        originalToolIds = GetToolIds(editedTechnology)
    End Sub

#End Region

#Region " Tools collection events "

    Private Sub tools_OnCreate(ByVal Tool As Object)
        Dim newTool = DirectCast(Tool, EspritTechnology.Tool)
        ' Appended at the end, so it is not placed in the ToolNumber order that SetDataSourceTools
        ' uses.
        toolsData.Add(New ToolUsageData(newTool))
    End Sub

    Private Sub tools_OnDelete(ByVal Tool As Object)
        Dim deletedTool = DirectCast(Tool, EspritTechnology.Tool)
        ' Matched by ToolId. If no row matches, nothing is removed.
        Dim toolData = toolsData.FirstOrDefault(
            Function(item)
                Return item.ToolId = deletedTool.ToolID
            End Function
        )
        If toolData IsNot Nothing Then
            toolsData.Remove(toolData)
        End If
    End Sub

#End Region

#Region " Supporting methods "

    ''' <summary>
    ''' With one selected row, that operation is edited directly. With several rows, they must all
    ''' share one OperationNumber: for example, two rows of operation 5 open operation 5's
    ''' technology. Rows from different operations, or no rows at all (distinct count 0), show an
    ''' error instead.
    ''' </summary>
    Private Sub EditSelectedOperation(Optional groupSelection As Boolean = False)
        If dgvOperations.SelectedRows.Count = 1 Then
            Dim selectedRow = dgvOperations.SelectedRows(0)
            Dim item As OperationUsingToolData = DirectCast(selectedRow.DataBoundItem, OperationUsingToolData)
            If groupSelection Then item.Operation.Grouped = True
            EditTechnology(item.Technology)
        Else
            Dim items = dgvOperations.SelectedRows.Cast(Of DataGridViewRow).
                Select(Function(item) item.DataBoundItem).
                Cast(Of OperationUsingToolData)()
            If items.Select(Function(item) item.OperationNumber).Distinct.Count = 1 Then
                EditTechnology(items.First.Technology)
            Else
                Connect.HelpManager.ShowError(My.Resources.ToolUsageEditOperationTooManyOperationsSelected, My.Resources.ShowToolUsageDialogToolTip, "ShowToolUsage")
            End If
        End If
    End Sub

    Private Sub EditTechnology(technology As Technology)
        ' Returns without opening the editor when AddInManager reports an active edit for this
        ' form's Name.
        If AddInManager.EditTechnologyActive(Me.Name) Then Exit Sub
        SetControlsEnabled(False)
        Try
            ' Errors from the editor are reported and not rethrown, so ClearEditTechnologyActive
            ' below still runs.
            document.GUI.EditTechnology(technology)
        Catch ex As Exception
            Connect.HelpManager.ShowError(ex.Message, My.Resources.ShowToolUsageDialogToolTip, "ShowToolUsage")
        End Try
        AddInManager.ClearEditTechnologyActive()
    End Sub

    Private Function GetToolIds(technology As Technology) As String()
        ' A tool yields one ID, read from its "498" item. An operation yields the list from
        ' ToolUtilities.GetToolIDs.
        If editingTool Then
            Return New String() {technology("498").Value.ToString()}
        Else
            Return ToolUtilities.GetToolIDs(technology).ToArray
        End If
    End Function

    Private Sub OperationsSelectionChanged()
        ' Clearing first makes the document group match the grid selection exactly, with no
        ' operations left over from an earlier selection.
        document.Group.Clear()
        For Each row As DataGridViewRow In dgvOperations.SelectedRows.Cast(Of DataGridViewRow)
            Dim item As OperationUsingToolData = DirectCast(row.DataBoundItem, OperationUsingToolData)
            item.Operation.Grouped = True
        Next
    End Sub

    Private Sub SetControlsEnabled(enabled As Boolean)
        dgvOperations.Enabled = enabled
        dgvTools.Enabled = enabled
        mnuEditOperation.Enabled = enabled
        mnuEditTool.Enabled = enabled
        mnuResetSelected.Enabled = enabled
    End Sub

    Private Sub SetDataSourceTools()
        ' Replaces the whole binding list with the tools sorted by ToolNumber. The create and
        ' delete handlers then update this new list.
        toolsData = New BindingList(Of ToolUsageData)(
            toolsCollection.
            Cast(Of EspritTechnology.Tool).
            OrderBy(Function(item) item.ToolNumber).
            Select(Function(item) New ToolUsageData(item)).
            ToList
        )
        dgvTools.DataSource = toolsData
    End Sub

    ''' <summary>
    ''' Shades the rows of each operation in alternating bands. The loop starts at row 1, so row 0
    ''' is left as it is. Each time the OperationNumber changes from the row above, the band colour
    ''' toggles. For operation numbers 3,3,7,7,9: row 1 gets Info, rows 2 and 3 are left unchanged,
    ''' and row 4 gets Info again. The code needs operationsData to hold at least one item, and row
    ''' indexes must match list indexes.
    ''' </summary>
    Private Sub SetOperationsBackColor()
        Dim currentBackColor? As Color = SystemColors.Info
        ' Holds the previous row's item and the current row's item.
        Dim twoItems() As OperationUsingToolData = {Nothing, operationsData(0)}
        For Each row As DataGridViewRow In dgvOperations.Rows.Cast(Of DataGridViewRow).Skip(1)
            twoItems(0) = twoItems(1)
            twoItems(1) = operationsData(row.Index)
            If twoItems(0).OperationNumber <> twoItems(1).OperationNumber Then
                If currentBackColor.HasValue Then
                    currentBackColor = Nothing
                Else
                    currentBackColor = SystemColors.Info
                End If
            End If
            If currentBackColor.HasValue Then row.DefaultCellStyle.BackColor = currentBackColor.Value
        Next
    End Sub

    Private Sub ToolSelectionChanged(Optional editTool As Boolean = False)
        If dgvTools.SelectedRows.Count > 0 Then
            Dim row = dgvTools.SelectedRows(0)
            Dim item As ToolUsageData = DirectCast(row.DataBoundItem, ToolUsageData)
            operationsData = item.OperationsUsingTool
            dgvOperations.DataSource = operationsData
            ' The null-conditional check treats a tool with no operations list the same as one
            ' with an empty list.
            If operationsData?.Any Then
                mnuEditOperation.Enabled = True
                SetOperationsBackColor()
            Else
                mnuEditOperation.Enabled = False
            End If
            If editTool Then
                EditTechnology(item.Technology)
            End If
        Else
            ' With no tool selected, the operations grid is unbound and Edit Operation is
            ' disabled.
            mnuEditOperation.Enabled = False
            operationsData = Nothing
            dgvOperations.DataSource = operationsData
        End If
    End Sub

#End Region

End Class
