' A window lists the operations that carry inserted toolpath content, grouped into three kinds:
' inserted technology, feeds and speeds, and CL code changes. The flow runs in three steps.
' Choosing a kind rebuilds the operation list for that kind. Committing an operation builds its
' rows from a copy of its toolpath, caches them by operation key and binds them to the grid.
' Selecting a row shows that object in the property grid. Esprit delete and modify events keep the
' operation lists in step with the document. Technology editing disables the controls until the
' editor's shutdown event re-enables them.
Imports System.Collections.ObjectModel

Imports Esprit
Imports EspritConstants
Imports EspritTechnology

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Form for displaying inserted technology including: inserted technology tables, feed and speed modifications and CL code changes.
''' </summary>
Public Class InsertTechnologyManager

#Region " Fields "

    Private addIn As EspritCommands.AddIn
    ''' <summary>
    ''' Its GUI is the entry point that EditTechnology uses to open the Esprit technology editor.
    ''' </summary>
    Private document As Esprit.Document
    ''' <summary>
    ''' Set by technologyUtility_OnEdit only when the edited technology is an insert technology;
    ''' cleared again on editor shutdown.
    ''' </summary>
    Private editedTechnology As EspritTechnology.Technology
    Private graphicsCollection As GraphicsCollection
    Private technologyUtility As TechnologyUtility

    ''' <summary>
    ''' Manager for setting up the appearance of the datagridview
    ''' </summary>
    Private dataGridManager As DataGridViewManager

    ''' <summary>
    ''' Manager for setting up the form
    ''' </summary>
    Private formManager As FormManager

    ''' <summary>
    ''' InsertionNumber = 0,
    ''' ToolpathIndex = 1,
    ''' InsertType = 2,
    ''' StopCode = 3,
    ''' X = 4,
    ''' Y = 5,
    ''' Z = 6,
    ''' Comment = 7
    ''' </summary>
    Private insertedTechnologies As Dictionary(Of String, List(Of InsertedTechnologyData))

    ''' <summary>
    ''' Cache of built rows per operation key for feeds and speeds; replaced with an empty
    ''' dictionary each time RefreshFeedsAndSpeedsData runs.
    ''' </summary>
    Private insertedFeedsAndSpeeds As Dictionary(Of String, List(Of InsertedFeedSpeedData))

    ''' <summary>
    ''' Cache of built CL code rows per operation key, filled lazily by SetDataSourceCLCodeChanges
    ''' and reset by RefreshCLCodeChangesData.
    ''' </summary>
    Private insertedCLCodeChanges As Dictionary(Of String, List(Of InsertedCLCodeData))

    ''' <summary>
    ''' The list currently bound to the grid for CL code changes; a grid row index is used directly
    ''' as an index into it.
    ''' </summary>
    Private opInsertedCLCodeChanges As List(Of InsertedCLCodeData)

    ''' <summary>
    ''' Holds the list of feeds and speeds modifications for an operation
    ''' </summary>
    Private opInsertedFeedsAndSpeeds As List(Of InsertedFeedSpeedData)

    ''' <summary>
    ''' The list currently bound to the grid for inserted technology; row indices map one to one
    ''' onto it.
    ''' </summary>
    Private opInsertedTechnologies As List(Of InsertedTechnologyData)

    ''' <summary>
    ''' One dictionary per InsertionType, indexed by CInt of the enum (upper bound 2 gives three
    ''' slots), mapping operation key to display text. A slot stays Nothing until its Refresh method
    ''' runs, which is why the delete handler checks each slot for Nothing.
    ''' </summary>
    Private ReadOnly operationSelector(2) As Dictionary(Of String, String)

    ''' <summary>
    ''' Operations that may still show CL code rows, by key; an operation is dropped once its scan
    ''' finds no changes.
    ''' </summary>
    Private opsWithCLCodeChanges As Dictionary(Of String, PartOperation)

    Private opsWithFeedsAndSpeedsChanges As Dictionary(Of String, PartOperation)

    ''' <summary>
    ''' Holds only operations whose InsertTechnologyCount is above zero; a key must be present here
    ''' before GetInsertedTechnologyData can read its toolpath.
    ''' </summary>
    Private opsWithInsertedTech As Dictionary(Of String, PartOperation)

    ''' <summary>
    ''' Routes operation selection, row selection and delete refreshes to the matching kind of data.
    ''' </summary>
    Private selectedInsertionType As InsertionType

    Private onCommandUICount As Integer

    Private ReadOnly retryLimit As Integer = 999

    ''' <summary>
    ''' Backing field for InsertionTypeDescriptions, created on first access and shared by every
    ''' instance of the form.
    ''' </summary>
    Private Shared _InsertionTypeDescriptions As Dictionary(Of InsertionType, String)

#End Region

#Region " Helper Types "

    ''' <summary>
    ''' The numeric values 0 to 2 index operationSelector, so the members must keep this order and
    ''' count to match the array size.
    ''' </summary>
    Private Enum InsertionType
        InsertedTechnology
        FeedsAndSpeeds
        CLCodeChanges
    End Enum

#End Region


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' Settings are saved after the base raises FormClosing, whether or not a handler cancels the
    ''' close.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)

        MyBase.OnFormClosing(e)
        SaveSettings()

    End Sub

    ''' <summary>
    ''' Opens the help topic for this form and marks the request handled before passing it to the
    ''' base.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, "InsertTechnologyManager", Nothing)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)

        MyBase.OnVisibleChanged(e)

        ' The saved splitter distance is applied only when it lies strictly between Panel1's
        ' minimum width and the form width minus Panel2's minimum width. For example, with a form
        ' width of 800 and a Panel2 minimum of 200, the value must be below 600. Otherwise the
        ' designer distance stays.
        If Me.Visible Then
            Dim splitterDistance As Integer = My.Settings.InsertTechManagerSplitContainerSplitterDistance

            If splitterDistance > Me.SplitContainer1.Panel1.MinimumSize.Width Then
                If splitterDistance < (Me.Width - Me.SplitContainer1.Panel2.MinimumSize.Width) Then
                    Me.SplitContainer1.SplitterDistance = splitterDistance
                End If
            End If
        End If

    End Sub

#End Region

#Region " Utility Functions "

    ''' <summary>
    ''' Sets the second panel's minimum size and restores the property grid's label column width; a
    ''' stored width of zero or less leaves the grid untouched.
    ''' </summary>
    Private Sub GetSettings()

        Dim settings As My.MySettings = My.Settings

        Me.SplitContainer1.Panel2MinSize = 200

        ' Set the width of the labels portion of the PropertyGrid. 
        Dim labelWidth As Integer = settings.InsertTechManagerPropertiesGridSplitterDistance
        If (labelWidth > 0) Then
            FormControlUtilities.MoveSplitterTo(Me.pgProperties, labelWidth)
        End If

    End Sub

    ''' <summary>
    ''' The label width is written only when it can be read from the property grid; the outer
    ''' splitter distance is always written, and both are persisted by Save.
    ''' </summary>
    Private Sub SaveSettings()

        Dim settings As My.MySettings = My.Settings

        ' Save the width of the labels portion of the PropertyGrid.
        Dim labelWidth As Integer
        If FormControlUtilities.TryGetLabelWidth(Me.pgProperties, labelWidth) Then
            settings.InsertTechManagerPropertiesGridSplitterDistance = labelWidth
        End If

        ' Save the width of the splitter between the insertions panel and PropertyGrid
        settings.InsertTechManagerSplitContainerSplitterDistance = Me.SplitContainer1.SplitterDistance

        settings.Save()

    End Sub

#End Region

#Region " Form Control Event Handlers "

    ''' <summary>
    ''' Both data sources are cleared first so rows from the previous kind are not shown. The
    ''' Refresh method then assigns cboOperation a source only when at least one operation
    ''' qualifies, so an empty result leaves the combo box empty.
    ''' </summary>
    Private Sub cboInsertionType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInsertionType.SelectedIndexChanged

        Me.cboOperation.DataSource = Nothing
        Me.dgvInsertions.DataSource = Nothing

        Me.selectedInsertionType = CType(Me.cboInsertionType.SelectedValue, InsertionType)

        Select Case Me.selectedInsertionType
            Case InsertionType.InsertedTechnology
                RefreshInsertedTechnologyData()

            Case InsertionType.FeedsAndSpeeds
                RefreshFeedsAndSpeedsData()

            Case InsertionType.CLCodeChanges
                RefreshCLCodeChangesData()

        End Select

    End Sub

    ''' <summary>
    ''' Bound to SelectionChangeCommitted, so only a user's choice loads rows; assigning
    ''' cboOperation.DataSource in the Refresh methods does not. The selected value is used as the
    ''' operation key for the cache and toolpath lookups.
    ''' </summary>
    Private Sub cboOperation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOperation.SelectionChangeCommitted

        Me.dgvInsertions.DataSource = Nothing
        Me.pgProperties.SelectedObject = Nothing

        Dim operationKey As String = Me.cboOperation.SelectedValue.ToString

        Select Case Me.selectedInsertionType
            Case InsertionType.InsertedTechnology
                SetDataSourceInsertedTechnology(operationKey)

            Case InsertionType.FeedsAndSpeeds
                SetDataSourceFeedsAndSpeeds(operationKey)

            Case InsertionType.CLCodeChanges
                SetDataSourceCLCodeChanges(operationKey)

        End Select

    End Sub

    ''' <summary>
    ''' Only inserted technology rows open an editor; double clicks on the other kinds are ignored.
    ''' </summary>
    Private Sub dgvTechnologyInsertions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvInsertions.DoubleClick

        If Me.dgvInsertions.SelectedRows.Count = 0 Then Exit Sub

        Select Case Me.selectedInsertionType
            Case InsertionType.InsertedTechnology
                EditSelectedTechnology()

        End Select

    End Sub

    ''' <summary>
    ''' Attached only inside SetDataGridDataSource. The selected row's index picks the matching item
    ''' from the list bound for the current kind, because the grid is bound to that same list.
    ''' </summary>
    Private Sub dgvInsertions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.dgvInsertions.SelectedRows.Count = 0 Then Exit Sub

        Dim properties As Object = Nothing
        Dim index As Integer = Me.dgvInsertions.SelectedRows(0).Index

        Select Case Me.selectedInsertionType
            Case InsertionType.InsertedTechnology
                properties = Me.opInsertedTechnologies(index)

            Case InsertionType.FeedsAndSpeeds
                properties = Me.opInsertedFeedsAndSpeeds(index)

            Case InsertionType.CLCodeChanges
                properties = Me.opInsertedCLCodeChanges(index)

        End Select

        Me.pgProperties.SelectedObject = properties

    End Sub

#End Region

#Region " Esprit Event Handlers "

    Private Sub graphicsCollection_OnCreate(ByVal GraphicsArray As Object)

        Dim operationsCreated As Boolean = GraphicsArrayUtilities.GetOperations(GraphicsArray).Any

    End Sub

    ''' <summary>
    ''' Each deleted operation is removed from every operation list that has been built and from its
    ''' matching operation dictionary. The combo box is then rebound for the current kind, because
    ''' it holds a ToList snapshot rather than the dictionary itself, and the grid and property grid
    ''' are cleared.
    ''' </summary>
    Private Sub graphicsCollection_OnDelete(ByVal GraphicsArray As Object)

        Dim operationsDeleted As IEnumerable(Of PartOperation) = GraphicsArrayUtilities.GetOperations(GraphicsArray)

        If operationsDeleted.Any Then

            For Each deletedOperation As PartOperation In operationsDeleted

                If Me.operationSelector(CInt(InsertionType.InsertedTechnology)) IsNot Nothing Then
                    Me.operationSelector(CInt(InsertionType.InsertedTechnology)).Remove(deletedOperation.Key)
                    Me.opsWithInsertedTech.Remove(deletedOperation.Key)
                End If
                If Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds)) IsNot Nothing Then
                    Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds)).Remove(deletedOperation.Key)
                    Me.opsWithFeedsAndSpeedsChanges.Remove(deletedOperation.Key)
                End If
                If Me.operationSelector(CInt(InsertionType.CLCodeChanges)) IsNot Nothing Then
                    Me.operationSelector(CInt(InsertionType.CLCodeChanges)).Remove(deletedOperation.Key)
                    Me.opsWithCLCodeChanges.Remove(deletedOperation.Key)
                End If

            Next

            If Me.operationSelector(CInt(Me.selectedInsertionType)) IsNot Nothing Then
                Me.cboOperation.DataSource = Nothing
                Me.dgvInsertions.DataSource = Nothing
                Me.pgProperties.SelectedObject = Nothing
                If Me.operationSelector(CInt(Me.selectedInsertionType)).Any Then
                    Me.cboOperation.DataSource = Me.operationSelector(CInt(Me.selectedInsertionType)).ToList
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Display text is rebuilt from the operation's current place in the full operation order, so
    ''' renaming or reordering changes the number shown. The stored PartOperation objects are also
    ''' replaced with the modified instances.
    ''' </summary>
    Private Sub graphicsCollection_OnModify(ByVal GraphicsArray As Object)

        Dim operationsModified As IEnumerable(Of PartOperation) = GraphicsArrayUtilities.GetOperations(GraphicsArray)

        If operationsModified.Any Then

            Dim orderedOperations As List(Of PartOperation) = OperationUtilities.GetOperations().ToList

            For Each modifiedOperation As PartOperation In operationsModified
                ' The position is one-based; an operation not found in the list gets IndexOf of -1
                ' and so a position of 0.
                Dim index As Integer = orderedOperations.IndexOf(modifiedOperation) + 1
                Dim displayValue As String = GetDisplayValue(modifiedOperation, index)

                If Me.operationSelector(CInt(InsertionType.InsertedTechnology)).ContainsKey(modifiedOperation.Key) Then
                    Me.operationSelector(CInt(InsertionType.InsertedTechnology))(modifiedOperation.Key) = displayValue
                End If

                If Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds))?.ContainsKey(modifiedOperation.Key) Then
                    Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds))(modifiedOperation.Key) = displayValue
                End If

                If Me.opsWithFeedsAndSpeedsChanges?.ContainsKey(modifiedOperation.Key) Then
                    Me.opsWithFeedsAndSpeedsChanges(modifiedOperation.Key) = modifiedOperation
                End If

                If Me.opsWithInsertedTech.ContainsKey(modifiedOperation.Key) Then
                    Me.opsWithInsertedTech(modifiedOperation.Key) = modifiedOperation
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Records which technology the editor opened, keeping it only when it is an insert technology.
    ''' </summary>
    Private Sub technologyUtility_OnEdit(ByVal Technology As Object, ByVal TechEditType As espTechEditType, ByRef Override As Boolean, ByRef ResultCode As Integer)

        Me.editedTechnology = CType(Technology, EspritTechnology.Technology)

        If Not TechnologyUtilities.IsInsertTech(CType(Me.editedTechnology, EspritTechnology.ITechnology)) Then
            Me.editedTechnology = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Re-enables the controls that EditTechnology disabled when the edit started.
    ''' </summary>
    Private Sub technologyUtility_OnShutdown(ByVal Technology As Object, ByVal ResultCode As Integer)

        Me.editedTechnology = Nothing
        SetControlsEnabled(True)

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Built once on first access and then returned from the shared field on every later call.
    ''' </summary>
    Private Shared ReadOnly Property InsertionTypeDescriptions As Dictionary(Of InsertionType, String)
        Get
            If _InsertionTypeDescriptions Is Nothing Then
                _InsertionTypeDescriptions = New Dictionary(Of InsertionType, String) From {
                    {InsertionType.InsertedTechnology, My.Resources.InsertionTypeInsertedTechnology},
                    {InsertionType.FeedsAndSpeeds, My.Resources.InsertionTypeFeedsAndSpeeds},
                    {InsertionType.CLCodeChanges, My.Resources.InsertionTypeCLCodeChanges}
                }
            End If

            Return _InsertionTypeDescriptions
        End Get
    End Property

#End Region

#Region " Form Navigation "

    ''' <summary>
    ''' Acts only when exactly one row is selected; the row's DataBoundItem is the
    ''' InsertedTechnologyData it was bound from.
    ''' </summary>
    Private Sub EditSelectedTechnology()

        If Me.dgvInsertions.SelectedRows.Count <> 1 Then Exit Sub

        Dim technologyData As InsertedTechnologyData = CType(Me.dgvInsertions.SelectedRows(0).DataBoundItem, InsertedTechnologyData)

        EditTechnology(technologyData.Technology)

    End Sub

    ''' <summary>
    ''' Exits when an edit is already active for this form's name. Otherwise the controls stay
    ''' disabled until the editor's shutdown event re-enables them, or they are re-enabled at once
    ''' if opening the editor throws. The active-edit flag is cleared on both paths.
    ''' </summary>
    Private Sub EditTechnology(ByVal technology As EspritTechnology.Technology)

        If AddInManager.EditTechnologyActive(Me.Name) Then Exit Sub

        SetControlsEnabled(False)

        Try
            CType(Me.document.GUI, IGUI).EditTechnology(technology)

        Catch ex As Exception
            SetControlsEnabled(True)
            System.Windows.Forms.MessageBox.Show(Me, ex.Message)
        End Try

        AddInManager.ClearEditTechnologyActive()

    End Sub

#End Region

#Region " Utility Functions "

    ''' <summary>
    ''' Sets up a string containing the index (based on the operation's current sort order), key, and name for the given operation.
    ''' </summary>
    Private Function GetDisplayValue(ByVal operation As PartOperation, ByVal index As Integer) As String

        ' For example, position 3, key "12" and name "Rough" give "3 (12):Rough".
        Return index & " (" & operation.Key & "):" & operation.Name

    End Function

    ''' <summary>
    ''' Loads the inserted CL Code data based on it's key
    ''' </summary>
    Private Function GetInsertedCLCodeChanges(ByVal operationKey As String) As List(Of InsertedCLCodeData)

        ' Walks a copy of the toolpath from GetStartIndex. Each item between a begin-insert and an
        ' end-insert marker becomes one change; the markers themselves are not recorded. For
        ' example, a begin marker at index 5 with items at 6 and 7 and an end marker at 8 gives
        ' changes 1 and 2 with toolpath indexes 7 and 8. Each change carries the last geometry
        ' seen before the block. The key must be in opsWithCLCodeChanges or the lookup throws.
        Dim toolPathItems As List(Of ToolPathItem) = ToolPathUtilities.GetItemCopyArray(opsWithCLCodeChanges(operationKey).ToolPath).ToList

        Dim changeIndex As Integer
        Dim currentPosition As EspritGeometryBase.ComGeoBase = Nothing
        Dim insertActive As Boolean
        Dim opInsertedCLCodeChanges As New List(Of InsertedCLCodeData)

        For i As Integer = GetStartIndex(toolPathItems) To toolPathItems.Count - 1
            Dim itm As ToolPathItem = toolPathItems(i)

            ' This test comes first, so geometry items inside an insert block are recorded as
            ' changes and never update currentPosition.
            If insertActive AndAlso Not ToolPathUtilities.IsEndInsert(itm) Then
                changeIndex += 1
                opInsertedCLCodeChanges.Add(New InsertedCLCodeData(Nothing, changeIndex, i + 1, currentPosition))
            ElseIf ToolPathUtilities.IsBeginInsert(itm) Then
                ' Insert is about to begin
                insertActive = True
            ElseIf ToolPathUtilities.IsEndInsert(itm) Then
                ' Insert is about to end
                insertActive = False
            ElseIf IsNothing(itm.data) = False Then
                ' Track current position of the toolpath so any future insertions know where they are

                Dim geom As EspritGeometryBase.ComGeoBase = TryCast(itm.data, EspritGeometryBase.ComGeoBase)
                If IsNothing(geom) = False Then
                    currentPosition = geom
                End If
            End If
        Next

        Return opInsertedCLCodeChanges

    End Function

    ''' <summary>
    ''' Loads the inserted technology data based on it's key
    ''' </summary>
    Private Function GetInsertedTechnologyData(ByVal operationKey As String) As List(Of InsertedTechnologyData)

        ' Numbers each technology item from the start index as 1, 2, 3 and so on, stores its
        ' one-based toolpath position, and pairs it with the last geometry seen before it. The
        ' position is Nothing if no geometry came earlier. The key must be present in
        ' opsWithInsertedTech or the lookup throws.
        Dim toolPathItems As List(Of ToolPathItem) = ToolPathUtilities.GetItemCopyArray(opsWithInsertedTech(operationKey).ToolPath).ToList

        ' Counts each toolpath item that is a technology
        Dim techIndex As Integer
        ' Position of the toolpath ahead of each technology
        Dim currentPosition As EspritGeometryBase.ComGeoBase = Nothing
        Dim opInsertedTechnologies As New List(Of InsertedTechnologyData)

        For i As Integer = GetStartIndex(toolPathItems) To toolPathItems.Count - 1
            Dim toolPathItem As ToolPathItem = toolPathItems(i)

            If toolPathItem.Type = espToolPathItemType.espToolPathItemTypeTechnology Then
                ' Increment tech counter
                techIndex += 1

                Dim technology As EspritTechnology.Technology = CType(toolPathItem.data, EspritTechnology.Technology)
                ' Create the InsertedTechnologyData instance
                opInsertedTechnologies.Add(New InsertedTechnologyData(technology, techIndex, i + 1, currentPosition))
            ElseIf IsNothing(toolPathItem.data) = False Then
                ' Track current position of the toolpath so any future technologies know where to go

                Dim geom As EspritGeometryBase.ComGeoBase = TryCast(toolPathItem.data, EspritGeometryBase.ComGeoBase)
                If IsNothing(geom) = False Then
                    currentPosition = geom
                End If
            End If

        Next

        Return opInsertedTechnologies

    End Function

    ''' <summary>
    ''' Note: NC Mode code always gets added to the toolpath at index 1 when the operation is first created or inserted, which in most cases is in the highest
    ''' number of mode codes in the manufacturing collection at the flavor and tool level. This code prevents App2 from inserting in preceeding the NC Mode code.
    ''' If I left it off and the first item in the input toolpath is an App2 added NC Mode code then you are inserting your data before the NC Mode code, which in
    ''' most instances is wrong as it will be modaled to the incorrect mode when the code is viewed.
    ''' </summary>
    Private Function GetStartIndex(ByVal toolPathItems As List(Of ToolPathItem)) As Integer

        ' A type 902 item, when present, is itself where scanning starts. Otherwise scanning
        ' starts one past the first technology item, for example index 1 when technology sits at
        ' index 0. When neither exists, FindIndex returns -1 and the start becomes 0, so the whole
        ' list is scanned.
        Dim index As Integer = toolPathItems.FindIndex(Function(item) item.Type = 902)

        If index < 0 Then
            index = 1 + toolPathItems.FindIndex(Function(item) item.Type = espToolPathItemType.espToolPathItemTypeTechnology)
        End If

        Return index
    End Function

    ''' <summary>
    ''' Resets the cache and operation dictionaries and lists only operations with inserted
    ''' technology. opIndex counts every operation, so display numbers keep each operation's place
    ''' in the full order even when others are skipped. Dictionary.Add throws on a duplicate key, so
    ''' operation keys must be unique.
    ''' </summary>
    Private Sub RefreshInsertedTechnologyData()

        Me.insertedTechnologies = New Dictionary(Of String, List(Of InsertedTechnologyData))
        Me.opsWithInsertedTech = New Dictionary(Of String, PartOperation)
        Me.operationSelector(CInt(InsertionType.InsertedTechnology)) = New Dictionary(Of String, String)

        Dim opIndex As Integer

        For Each operation As PartOperation In OperationUtilities.GetOperations()
            opIndex = opIndex + 1

            If operation.InsertTechnologyCount > 0 Then
                ' Create the operation's display value
                Dim displayValue As String = GetDisplayValue(operation, opIndex)

                Me.operationSelector(CInt(InsertionType.InsertedTechnology)).Add(operation.Key, displayValue)
                Me.opsWithInsertedTech.Add(operation.Key, operation)
            End If

        Next

        If Me.operationSelector(CInt(InsertionType.InsertedTechnology)).Any Then
            Me.cboOperation.DataSource = Me.operationSelector(CInt(InsertionType.InsertedTechnology)).ToList
        End If

    End Sub

    ''' <summary>
    ''' Every operation is listed here, whatever its content, and each new list replaces the
    ''' previous one for this kind.
    ''' </summary>
    Private Sub RefreshFeedsAndSpeedsData()

        Me.insertedFeedsAndSpeeds = New Dictionary(Of String, List(Of InsertedFeedSpeedData))
        Me.opsWithFeedsAndSpeedsChanges = New Dictionary(Of String, PartOperation)
        Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds)) = New Dictionary(Of String, String)

        Dim opIndex As Integer

        For Each operation As PartOperation In OperationUtilities.GetOperations()
            opIndex = opIndex + 1

            ' Create the operation's display value
            Dim displayValue As String = GetDisplayValue(operation, opIndex)

            Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds)).Add(operation.Key, displayValue)
            Me.opsWithFeedsAndSpeedsChanges.Add(operation.Key, operation)

        Next

        If Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds)).Any Then
            Me.cboOperation.DataSource = Me.operationSelector(CInt(InsertionType.FeedsAndSpeeds)).ToList
        End If

    End Sub

    ''' <summary>
    ''' Every operation is listed at first; an operation with no CL code changes drops out of
    ''' opsWithCLCodeChanges only after it is selected and its scan comes back empty.
    ''' </summary>
    Private Sub RefreshCLCodeChangesData()

        Me.insertedCLCodeChanges = New Dictionary(Of String, List(Of InsertedCLCodeData))
        Me.opsWithCLCodeChanges = New Dictionary(Of String, PartOperation)
        Me.operationSelector(CInt(InsertionType.CLCodeChanges)) = New Dictionary(Of String, String)

        Dim opIndex As Integer

        For Each operation As PartOperation In OperationUtilities.GetOperations()
            opIndex = opIndex + 1

            ' Create the operation's display value
            Dim displayValue As String = GetDisplayValue(operation, opIndex)

            Me.operationSelector(CInt(InsertionType.CLCodeChanges)).Add(operation.Key, displayValue)
            Me.opsWithCLCodeChanges.Add(operation.Key, operation)

        Next

        If Me.operationSelector(CInt(InsertionType.CLCodeChanges)).Any Then
            Me.cboOperation.DataSource = Me.operationSelector(CInt(InsertionType.CLCodeChanges)).ToList
        End If

    End Sub

    ''' <summary>
    ''' Locks or unlocks all interactive controls together while the technology editor is open.
    ''' </summary>
    Private Sub SetControlsEnabled(ByVal enabled As Boolean)

        Me.cboInsertionType.Enabled = enabled
        Me.cboOperation.Enabled = enabled
        Me.dgvInsertions.Enabled = enabled
        Me.pgProperties.Enabled = enabled

    End Sub

    Private Sub SetDataSourceInsertedTechnology(ByVal operationKey As String)

        ' TryGetValue writes directly into the field, setting it to Nothing on a miss, before the
        ' list is built. When the list is empty, the operation leaves opsWithInsertedTech but
        ' stays in the combo box, and the grid stays cleared.
        If Me.insertedTechnologies.TryGetValue(operationKey, Me.opInsertedTechnologies) = False Then
            Me.opInsertedTechnologies = GetInsertedTechnologyData(operationKey)

            If Me.opInsertedTechnologies.Any Then
                Me.insertedTechnologies.Add(Key:=operationKey, value:=Me.opInsertedTechnologies)
            Else
                Me.opsWithInsertedTech.Remove(key:=operationKey)
                Exit Sub
            End If
        End If

        ' Setup the manager for our dgvInsertions data grid view
        With Me.dataGridManager
            ' The lists are cleared before AddRange, so repeated selections do not pile up
            ' duplicate column names; X, Y and Z get double formatting and the first three columns
            ' are frozen.
            .DefaultColumnOrder.Clear()
            .DefaultColumnOrder.AddRange({"InsertionNumber", "ToolpathIndex", "InsertType", "StopCode", "X", "Y", "Z", "Comment"})
            .FormatDouble({"X", "Y", "Z"})
            .FrozenColumnNames.Clear()
            .FrozenColumnNames.AddRange({"InsertionNumber", "ToolpathIndex", "InsertType"})
        End With

        SetDataGridDataSource(Me.opInsertedTechnologies)

    End Sub

    Private Sub SetDataSourceFeedsAndSpeeds(ByVal operationKey As String)

        If Me.insertedFeedsAndSpeeds.TryGetValue(operationKey, Me.opInsertedFeedsAndSpeeds) = False Then

            If Me.opInsertedFeedsAndSpeeds IsNot Nothing AndAlso Me.opInsertedFeedsAndSpeeds.Any Then
                Me.insertedFeedsAndSpeeds.Add(Key:=operationKey, value:=Me.opInsertedFeedsAndSpeeds)
            Else
                Me.opsWithFeedsAndSpeedsChanges.Remove(key:=operationKey)
                Exit Sub
            End If
        End If

        SetDataGridDataSource(Me.opInsertedFeedsAndSpeeds)

    End Sub

    Private Sub SetDataSourceCLCodeChanges(ByVal operationKey As String)

        ' The ContainsKey guard means an operation already found empty, and so removed, exits on
        ' reselection without rescanning its toolpath.
        If Me.insertedCLCodeChanges.TryGetValue(operationKey, Me.opInsertedCLCodeChanges) = False Then
            If Not Me.opsWithCLCodeChanges.ContainsKey(operationKey) Then Exit Sub
            Me.opInsertedCLCodeChanges = GetInsertedCLCodeChanges(operationKey)

            If Me.opInsertedCLCodeChanges.Any Then
                Me.insertedCLCodeChanges.Add(Key:=operationKey, value:=Me.opInsertedCLCodeChanges)
            Else
                Me.opsWithCLCodeChanges.Remove(key:=operationKey)
                Exit Sub
            End If
        End If

        SetDataGridDataSource(Me.opInsertedCLCodeChanges)

    End Sub

    ''' <summary>
    ''' Sets up the data grid view's data source and does basic formating
    ''' </summary>
    Private Sub SetDataGridDataSource(ByVal dataSource As Object)

        ' ClearSelection runs while the handler is detached, so no SelectionChanged fires and the
        ' property grid stays empty until the user picks a row.
        With Me.dgvInsertions

            ' Removing the event handler is important (implicitly calls Refresh so its also important to remove the datasource)
            ' Otherwise the DGV will fire the event handler and cause a stack overflow if refresh is called after changing the data source
            RemoveHandler .SelectionChanged, AddressOf dgvInsertions_SelectionChanged

            ' Change the data source to show the system's data
            .DataSource = dataSource

            ' Remove the initial selection and scroll the grid back so that the first item is visible
            .ClearSelection()

            ' Add back in the handler for selection
            AddHandler .SelectionChanged, AddressOf dgvInsertions_SelectionChanged
        End With

    End Sub

#End Region

End Class
