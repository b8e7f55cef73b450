' Runs a dialog for reordering and renumbering the document's layers and toggling their
' visibility. On load it snapshots the document's graphic objects grouped by layer name, plus the
' original layer list, and binds one row per layer, with its object count, to the grid. The move
' buttons reorder that bound list in place while keeping the first row fixed. UpdateLayers pushes
' each row's state back to its layer. TransferGraphicObjects moves objects using the load-time
' grouping, so that grouping must exist before either runs.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class LayerOrganizer

    ''' <summary>
    ''' Captured once when the form is created; every later refresh and lookup goes through this
    ''' same document.
    ''' </summary>
    Private ReadOnly document As Esprit.Document = EspritAddIn.Document
    Private columnWidthManager As ColumnWidthManager

    Private formManager As FormManager

    Private graphicsCollection As Esprit.GraphicsCollection
    Private graphicObjects As List(Of Esprit.GraphicObject)
    ''' <summary>
    ''' Grid rows in display order; MoveItems edits this list directly, and the bound grid follows
    ''' each Insert, Add and RemoveAt.
    ''' </summary>
    Private layersDataSource As BindingList(Of LayerDataWithCount)
    Private originalLayers As List(Of Esprit.Layer)
    Private lastLayerError As Boolean
    Private lastLayerRemoved As String
    ''' <summary>
    ''' Message used when the renumber-error resource is missing; {0} is the layer name and {1} is
    ''' the count of deleted elements.
    ''' </summary>
    Private ReadOnly errorMessage As String = "Encountered an error trying to renumber the layer named {0}: it appears to contain {1} unsupported elements. This layer will not be renumbered."
    ''' <summary>
    ''' Falls back to the literal suffix when the resource string is null, empty or whitespace.
    ''' </summary>
    Private ReadOnly errorSuffix As String = If(Not String.IsNullOrWhiteSpace(My.Resources.OrganizedLayersRenumberErrorSuffix), My.Resources.OrganizedLayersRenumberErrorSuffix, "- Renumber Error")
    Private btnCancel As Button
    ''' <summary>
    ''' Built once in OnLoad and keyed by the layer name at load time, so later lookups by a renamed
    ''' layer's new name return Nothing.
    ''' </summary>
    Private graphicObjectsByLayerName As Dictionary(Of String, IGrouping(Of String, Esprit.GraphicObject))
    Private originalState As Dictionary(Of String, Boolean)
    Private layerVisibleColumnIndex As Integer

#Region " Class Overrides "
    Public Sub New()
        InitializeComponent()
        AddHandler btnApply.Click, AddressOf Apply_Click
    End Sub
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, "OrganizeLayers", Nothing)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        btnCancel = New Button()
        AddHandler btnCancel.Click, AddressOf Cancel_Click
        Me.CancelButton = btnCancel
        Dim iconHandle As IntPtr = My.Resources.OrganizeLayers16.GetHicon
        ' The icon is cloned so it owns its own copy, which lets the handle returned by GetHicon
        ' be released straight away on Windows NT.
        Icon = CType(Icon.FromHandle(iconHandle).Clone(), Icon)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
        formManager = New FormManager(Me, My.Settings, False)

        'keep track of graphicobjects on which the layers are applied
        '
        graphicsCollection = document.GraphicsCollection
        ' HasValidLayer drops the generic object type and any object whose Layer is null or throws
        ' when read, so every grouped object has a usable layer name.
        graphicObjects = (From g In graphicsCollection.OfType(Of Esprit.GraphicObject)()
                                       Where HasValidLayer(g, Nothing)).ToList()

        ' GroupBy already gives distinct keys, so ToDictionary cannot fail on a duplicate layer
        ' name.
        graphicObjectsByLayerName = graphicObjects.GroupBy(Function(g) g.Layer.Name) _
                                                  .ToDictionary(Function(entry) entry.Key)

        'keep track of the layers to handle the graphicsCollection.OnDelete event.
        '
        originalLayers = (From l As Esprit.Layer In document.Layers).ToList

        'populate the grid data
        '
        layersDataSource = New BindingList(Of LayerDataWithCount)
        For Each layer In originalLayers
            Dim itemCount = 0
            Dim graphicObjectsOnLayer = TryGetGraphicObjectsOnLayer(layer.Name)
            ' Layers with no grouped objects keep a count of zero.
            If (graphicObjectsOnLayer IsNot Nothing) Then itemCount = graphicObjectsOnLayer.Count()
            layersDataSource.Add(New LayerDataWithCount(layer, itemCount))
        Next
        dgvLayers.DataSource = layersDataSource


        '* * * * * * * * * * * * *
        '* initialize the form   *
        '* * * * * * * * * * * * *
        '
        '#### toggle the apply button? ####
        'toggle the apply button based on whether or not transfers are required.
        btnApply.Enabled = (originalLayers.Count > 1)
        '
        '#### toggle the update layer? ####
        'toggle the update layer # button based on whether or not renumbering is required.
        chkRenumber.Enabled = layersDataSource.Any(Function(item) item.Number <> layersDataSource.IndexOf(item))

        'set up the datagridview
        '
        columnWidthManager = New ColumnWidthManager(dgvLayers)
        With dgvLayers.Columns
            ' Count is shown fourth and Visible first; the Visible column's index is stored for
            ' the click handler.
            .Item("Count").DisplayIndex = 3
            With .Item("Visible")
                .DisplayIndex = 0
                layerVisibleColumnIndex = .Index
                .Resizable = DataGridViewTriState.False
            End With
        End With
    End Sub

    Private Declare Function DestroyIcon Lib "user32" (hIcon As IntPtr) As Boolean

    Private Sub Cancel_Click(sender As Object, e As EventArgs)
        Me.Close()
        Me.DialogResult = DialogResult.Cancel
    End Sub

#End Region

#Region " GraphicsCollection Overrides "
    Private Sub GraphicsCollection_OnDelete(GraphicsArray As Object)
        ' Any nonzero count sets lastLayerError. The reported message combines the layer name held
        ' in lastLayerRemoved with this count.
        Dim itemsDeleted As Integer = DirectCast(GraphicsArray, Esprit.GraphicsArray).Count
        lastLayerError = (itemsDeleted > 0)
        Connect.HelpManager.ShowError(Me, StringUtilities.SafeFormat(My.Resources.OrganizedLayersRenumberErrorMessage, errorMessage, lastLayerRemoved, itemsDeleted), My.Resources.OrganizeLayersToolTip, "OrganizeLayers")
    End Sub
#End Region

#Region " DataGridView Overrides and helper functions "
    Private Sub Layers_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLayers.CellContentClick
        ' Header clicks give a negative row index and are ignored, as are clicks outside the
        ' Visible column.
        If (e.RowIndex < 0) Then Return
        If (e.ColumnIndex <> layerVisibleColumnIndex) Then Return
        With dgvLayers
            'commit any changes, and redraw the dgv to reflect those changes.
            '
            .CommitEdit(CType(0, DataGridViewDataErrorContexts))
            .Refresh()
            'refresh esprit to reflect the layer visibility state.
            '
            document.Refresh()
        End With
    End Sub

#End Region

#Region " Apply Button Overrides and helper functions "

    Private Sub MoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        MoveItems(True)
    End Sub

    Private Sub MoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        MoveItems(False)
    End Sub

    Private Sub UpdateLayers()
        ' Copied with ToList before iterating, so each row writes its state to its own Esprit
        ' layer. Only then are the grid and the document redrawn.
        layersDataSource.ToList.ForEach(Sub(item) item.UpdateLayer())
        dgvLayers.Refresh()

        document.Refresh()
    End Sub

#End Region

#Region " Helper Functions "
    Private Function GetItemsToMove(selectedRows As IEnumerable(Of Integer)) As List(Of LayerDataWithCount)
        Dim itemsToMove As New List(Of LayerDataWithCount)
        ' Removes from the highest index down, so earlier indices stay valid. As a result the list
        ' it returns is in descending row order.
        For Each index In selectedRows.OrderByDescending(Function(item) item)
            itemsToMove.Add(layersDataSource.ElementAt(index))
            layersDataSource.RemoveAt(index)
        Next
        Return itemsToMove
    End Function


    Private Function HasValidLayer(graphicObject As Esprit.GraphicObject, Optional ByRef returnLayer As Esprit.Layer = Nothing) As Boolean
        ' The generic catch-all object type is rejected before its layer is read.
        If (graphicObject.GraphicObjectType = EspritConstants.espGraphicObjectType.espAnyGraphicObjectType) Then Return False

        Try
            returnLayer = graphicObject.Layer
            Return (Not returnLayer Is Nothing)
        Catch ex As Exception
            Return False
        End Try
    End Function


    Private Sub MoveItems(moveUp As Boolean)
        With dgvLayers
            If (.SelectedCells.Cast(Of DataGridViewCell).Any()) Then
                ' Row 0 is dropped from the selection, so the first layer never moves and nothing
                ' can be placed above it.
                Dim selectedRows = .SelectedCells.Cast(Of DataGridViewCell).Select(Function(item) item.RowIndex).Distinct.Except({0})
                If selectedRows.Any() Then

                    ' Up targets the row just above the block. Down targets two past its bottom,
                    ' because the block's own rows are removed before the reference row's index is
                    ' read again.
                    Dim newPosition = If(moveUp, selectedRows.Min - 1, selectedRows.Max + 2)
                    If newPosition <= 0 AndAlso moveUp Then Return
                    If newPosition > layersDataSource.Count AndAlso Not moveUp Then Return
                    ' The reference row is captured before removal. For example, moving rows 2 and
                    ' 3 down in six rows references row 5; after removal it sits at index 3, and
                    ' inserting there gives 0,1,4,2,3,5.
                    Dim rowReference = If(newPosition < layersDataSource.Count, layersDataSource.ElementAt(newPosition), Nothing)

                    'create the transition list 
                    '
                    Dim itemsToMove = GetItemsToMove(selectedRows)
                    Dim lastRowToSelect As Integer? = Nothing
                    If (rowReference IsNot Nothing) Then
                        'log the start of this cohort
                        '
                        newPosition = layersDataSource.IndexOf(rowReference)
                        'add each selected row in the group -- in order -- before the selected index
                        '
                        itemsToMove.ForEach(Sub(item) layersDataSource.Insert(newPosition, item))

                        'mark the end of the the transition list
                        '
                        lastRowToSelect = newPosition + itemsToMove.Count - 1
                    Else
                        'log the start of this cohort
                        '
                        newPosition = dgvLayers.Rows.Count
                        'append the group -- in order -- to the end of the list
                        '
                        itemsToMove.Reverse()
                        itemsToMove.ForEach(Sub(item) layersDataSource.Add(item))
                    End If

                    'clear the selection and extend the selection accordingly.
                    '
                    .ClearSelection()
                    With .Rows
                        ' Reselects the moved block: up to lastRowToSelect after an insert, or
                        ' through the final row after an append.
                        For index = newPosition To If(lastRowToSelect, .Count - 1)
                            .Item(index).Selected = True
                        Next
                        ' When the last row is not selected, the current cell's selection is also
                        ' cleared.
                        If Not .Item(.Count - 1).Selected Then
                            dgvLayers.CurrentCell.Selected = False
                        End If
                    End With
                    .Refresh()
                End If
            End If
        End With
    End Sub


    Private Sub TransferGraphicObjects(sourceData As LayerDataWithCount, destinationLayer As Esprit.Layer)
        ' Looked up by the row's original name, because the grouping reflects layer membership at
        ' load time.
        Dim graphicsObjectsOnLayer = TryGetGraphicObjectsOnLayer(sourceData.OriginalName)
        If (graphicsObjectsOnLayer IsNot Nothing) Then
            graphicsObjectsOnLayer.ToList().ForEach(Sub(graphicObject) graphicObject.Layer = destinationLayer)
        End If
        ' Restores the destination layer's visibility from originalState, keyed by the destination
        ' layer's current name.
        destinationLayer.Visible = originalState(destinationLayer.Name)
    End Sub

    Private Function TryGetGraphicObjectsOnLayer(layerName As String) As IGrouping(Of String, Esprit.GraphicObject)
        Dim graphicObjectsOnLayer As IGrouping(Of String, Esprit.GraphicObject) = Nothing
        ' Returns Nothing instead of throwing when the layer had no valid graphic objects at load.
        If (graphicObjectsByLayerName.TryGetValue(layerName, graphicObjectsOnLayer)) Then Return graphicObjectsOnLayer
        Return Nothing
    End Function

#End Region

End Class
