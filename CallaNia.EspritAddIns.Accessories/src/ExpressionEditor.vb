' Shows the technology parameters of the active Esprit document's operations in a grid, grouped by
' a chosen display mode (one operation, operations sharing a name, technology, caption, CL code or
' parameter name), and lets the user apply or reset expression edits. Each operation's parameters
' are read once on demand into a per-operation cache, and the grouping modes build their combo
' lists from a flattened view of that cache. Choosing a mode fills the item combo, and choosing an
' item binds the matching parameters to the grid. Document create, delete and modify notifications
' drop the cached data, rebuild the current view and reselect the previously selected cells.
' Layout and mode choices are kept in My.Settings between sessions.
Imports System.ComponentModel

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class ExpressionEditor
    Inherits Form

    ''' <summary>
    ''' FromProcessFile has no entry in displayModeDescriptions, so the mode combo built in OnLoad
    ''' lists only the first six members, in declaration order.
    ''' </summary>
    Private Enum DisplayMode
        ByOperation
        ByOperationName
        ByTechnology
        ByParameterCaption
        ByParameterCLCode
        ByParameterName
        FromProcessFile
    End Enum

#Region " Fields "

    ''' <summary>
    ''' The list currently bound to dgvExpressions; grid row indexes are used directly as indexes
    ''' into it.
    ''' </summary>
    Private boundParameters As BindingList(Of TechnologyParameterData)
    Private dataGridManager As DataGridViewManager
    Private defaultColumnOrder As List(Of String)
    Private displayModeDescriptions As Dictionary(Of DisplayMode, String)
    Private formManager As FormManager

    ' Document and associated collections
    Private document As Esprit.Document
    ''' <summary>
    ''' Document graphics collection whose OnCreate, OnDelete and OnModify handlers keep the cached
    ''' operation data in step with the document.
    ''' </summary>
    Private graphicsCollection As Esprit.GraphicsCollection
    ''' <summary>
    ''' Operations keyed by operation key; their enumeration order gives the 1-based OperationIndex
    ''' assigned to parameter data.
    ''' </summary>
    Private operations As Dictionary(Of String, Esprit.PartOperation)
    ''' <summary>
    ''' Operation key to combo text, such as "3 (key): name", used by the ByOperation mode.
    ''' </summary>
    Private operationDisplayKeys As Dictionary(Of String, String)
    ''' <summary>
    ''' Cache of each operation's parameter rows, filled lazily by AddOperationParameterData and
    ''' replaced whenever document changes invalidate it.
    ''' </summary>
    Private operationParameterData As Dictionary(Of String, List(Of TechnologyParameterData))

    ' Settings and User Interaction
    Private activeDisplayMode As DisplayMode
    ''' <summary>
    ''' Value last committed in cboDisplayItem; DisplayModeChanged(False) puts it back into the
    ''' combo after a rebuild.
    ''' </summary>
    Private activeDisplayItemValue As Object
    ''' <summary>
    ''' Deferred query flattening operationParameterData; it is set to Nothing whenever that
    ''' dictionary is replaced, because the query would otherwise keep reading the old instance.
    ''' </summary>
    Private allParameterData As IEnumerable(Of TechnologyParameterData)

    ''' <summary>
    ''' Guards the three byParameter dictionaries, which are built together; byTechnologyDisplayKeys
    ''' instead uses Nothing as its own "not built yet" marker.
    ''' </summary>
    Private byParameterDisplayKeysInitialized As Boolean
    Private byParameterCLCodeDisplayKeys As SortedDictionary(Of Integer, String)
    Private byParameterCaptionDisplayKeys As SortedDictionary(Of String, String)
    Private byParameterNameDisplayKeys As SortedDictionary(Of String, String)
    Private byTechnologyDisplayKeys As SortedDictionary(Of String, String)

    ''' <summary>
    ''' Captured by ResetParameterDataAndKeys before the grid is rebuilt, then reselected by
    ''' RestoreSelectedCells.
    ''' </summary>
    Private selectedCells As List(Of KeyValuePair(Of Integer, Integer)) ' Key = RowIndex; Value = ColumnIndex
    ''' <summary>
    ''' Set for a single selected row, or to the first row of a multi-row selection when all rows
    ''' share one ValueType; non-Nothing enables the edit-expression command.
    ''' </summary>
    Private selectedItem As TechnologyParameterData
    ''' <summary>
    ''' Only set when more than one row is selected in multi-select mode; the delete and modify
    ''' handlers check it to decide whether the view must be rebuilt.
    ''' </summary>
    Private selectedItems As List(Of TechnologyParameterData)
    ''' <summary>
    ''' Non-Nothing only when every selected row belongs to the same operation; it enables the
    ''' edit-operation command.
    ''' </summary>
    Private selectedOperationKey As String

    ''' <summary>
    ''' Set by UpdateAllExpressions just before MakeDirty so that the next OnModify notification
    ''' does not throw away the cache; the handler clears it on first use.
    ''' </summary>
    Private ignore_graphicsCollection_OnModify As Boolean

    ''' <summary>
    ''' Frees the unmanaged icon handle that Bitmap.GetHicon creates, which Icon.FromHandle does not
    ''' take ownership of.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Columns hidden in every display mode; SetHiddenColumns adds the per-mode columns to these.
    ''' </summary>
    Private ReadOnly alwaysHiddenColumns As New List(Of String) From {"BuiltIn",
                                                                       "Group",
                                                                       "SubGroup",
                                                                       "ValueType"}

#End Region ' Fields

    ''' <summary>
    ''' Pending edits are detected by btnApply being enabled. OK applies them and Cancel reverts
    ''' them, and the form closes in either case, because e.Cancel is never set.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)

        If btnApply.Enabled Then

            If Connect.HelpManager.ShowMessage(Me,
                                               My.Resources.ExpressionEditorUnappliedChanges,
                                               MessageBoxButtons.OKCancel) = DialogResult.OK Then

                UpdateAllExpressions()

            Else

                ResetAllExpressions()

            End If

        End If

        MyBase.OnFormClosing(e)

        ' Runs after the base handler so that the current splitter, mode index and details state
        ' are stored once closing proceeds.
        SaveSettings()

    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)

        Connect.HelpManager.ShowHelp(Me,
                                     NameOf(ExpressionEditor))

        ' Marking the event handled stops the default help handling after the add-in's own help is
        ' shown.
        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)

    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)

        MyBase.OnLoad(e)

        ' Both managers must exist before the column lists below are added to dataGridManager.
        dataGridManager = New DataGridViewManager(dgvExpressions, "F6")
        formManager = New FormManager(Me, My.Settings, True)

        defaultColumnOrder = New List(Of String) From {"Caption",
                                                       "CLCode",
                                                       "Name",
                                                       "Expression",
                                                       "Value",
                                                       "OperationName",
                                                       "OperationIndex",
                                                       "OperationKey",
                                                       "TechnologyClassName",
                                                       "TechnologyDescription"}

        dataGridManager.DefaultColumnOrder.AddRange(defaultColumnOrder)
        ' Freezes the first two default columns, Caption and CLCode, so they stay visible while
        ' scrolling horizontally.
        dataGridManager.FrozenColumnNames.AddRange(defaultColumnOrder.Take(2))

        ' Entries are added in enum declaration order, so a combo index matches the enum value;
        ' DisplayItemChanged depends on this when it compares SelectedIndex against DisplayMode
        ' members.
        displayModeDescriptions = New Dictionary(Of DisplayMode, String) From {
            {DisplayMode.ByOperation, My.Resources.ExpressionEditorDisplayByOperation},
            {DisplayMode.ByOperationName, My.Resources.ExpressionEditorDisplayByOperationName},
            {DisplayMode.ByTechnology, My.Resources.ExpressionEditorDisplayByTechnology},
            {DisplayMode.ByParameterCaption, My.Resources.ExpressionEditorDisplayByCaption},
            {DisplayMode.ByParameterCLCode, My.Resources.ExpressionEditorDisplayByCLCode},
            {DisplayMode.ByParameterName, My.Resources.ExpressionEditorDisplayByParameterName}}

        FormControlUtilities.SetDataSource(cboDisplayMode,
                                           displayModeDescriptions.ToList)

        ' Item sources are lists of KeyValuePair, so Key becomes SelectedValue and Value the
        ' visible text.
        With cboDisplayItem

            .DisplayMember = "Value"
            .ValueMember = "Key"

        End With

        ' GetHicon creates an unmanaged handle, and the icon is cloned so the form keeps its own
        ' copy before that handle is destroyed below.
        Dim iconHandle As IntPtr = My.Resources.ExpressionEditor16.GetHicon
        Me.Icon = CType(Icon.FromHandle(iconHandle).Clone(), Icon)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)

        ' The edit-expression commands are hidden, so only the grid, Apply and Reset change
        ' expressions.
        btnEditExpression.Visible = False
        mnuEditExpression.Available = False

        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so this only
        ' restores the combo position and loads no grid data.
        GetSettings()

    End Sub

    ''' <summary>
    ''' On show, the details panel is restored from settings; on hide, the property grid's label
    ''' width is saved.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)

        MyBase.OnVisibleChanged(e)

        If Me.Visible Then

            With My.Settings

                mnuShowDetails.Checked = .ExpressionEditorShowDetails

                If mnuShowDetails.Checked Then

                    SplitContainer1.SplitterDistance = .ExpressionEditorSplitterDistance

                Else

                    SplitContainer1.Panel2Collapsed = True

                End If

            End With

        Else

            SavePropertyGridSplitterSetting()

        End If

    End Sub

#Region " Methods "

    ''' <summary>
    ''' Stores the property grid's label width only when TryGetLabelWidth succeeds, and saves the
    ''' settings in either case.
    ''' </summary>
    Private Sub SavePropertyGridSplitterSetting()

        With My.Settings

            Dim labelWidth As Integer

            If FormControlUtilities.TryGetLabelWidth(pgDetails,
                                                     labelWidth) Then

                .ExpressionEditorDetailsGridSplitterDistance = labelWidth

            End If

            .Save()

        End With

    End Sub

    ''' <summary>
    ''' Falls back to index 0 when the saved index is out of range, for example a saved 7 with only
    ''' 6 modes listed.
    ''' </summary>
    Private Sub GetSettings()

        Dim savedIndex As Integer = My.Settings.ExpressionEditorDisplayModeSelectedIndex

        With cboDisplayMode

            .SelectedIndex = If(savedIndex < .Items.Count,
                                savedIndex,
                                0)

        End With

        SplitContainer1.Panel2MinSize = 100

    End Sub

    ''' <summary>
    ''' Shifts the saved splitter by the change in form width so the details panel keeps its saved
    ''' width. Example: a saved width of 800, a saved distance of 500 and a current width of 900
    ''' give 600. The result is clamped to Panel1MinSize.
    ''' </summary>
    Private Sub RestoreSplitters()

        With My.Settings

            Dim lastSize As Integer = .ExpressionEditorSize.Width

            Dim savedPanel2Width As Integer = Me.Width - lastSize

            Dim splitterDistance As Integer = .ExpressionEditorSplitterDistance + savedPanel2Width

            If splitterDistance < SplitContainer1.Panel1MinSize Then

                splitterDistance = SplitContainer1.Panel1MinSize

            End If

            SplitContainer1.SplitterDistance = splitterDistance

        End With

    End Sub

    ''' <summary>
    ''' Called from OnFormClosing; SavePropertyGridSplitterSetting also calls Save, which writes
    ''' these values too.
    ''' </summary>
    Private Sub SaveSettings()

        With My.Settings

            .ExpressionEditorShowDetails = mnuShowDetails.Checked
            .ExpressionEditorSplitterDistance = SplitContainer1.SplitterDistance
            .ExpressionEditorDisplayModeSelectedIndex = cboDisplayMode.SelectedIndex

            SavePropertyGridSplitterSetting()

        End With

    End Sub

#Region " Button Click Event Handlers "

    Private Sub btnApply_Click(sender As System.Object,
                                    e As System.EventArgs) Handles btnApply.Click

        ' Nothing to apply when no grid data is bound or the bound list is empty.
        If boundParameters Is Nothing OrElse
            Not boundParameters.Any Then Return

        UpdateAllExpressions()

    End Sub

    Private Sub btnEditExpression_Click(sender As Object,
                                        e As EventArgs) Handles btnEditExpression.Click,
                                                                 mnuEditExpression.Click

        EditExpression()

    End Sub

    Private Sub btnEditOperation_Click(sender As Object,
                                       e As EventArgs) Handles mnuEditOperation.Click,
                                                               btnEditOperation.Click

        ' Throws if the key is missing from operations; the command is only enabled while
        ' selectedOperationKey is non-Nothing.
        Dim technology As EspritTechnology.Technology = operations(selectedOperationKey).Technology

        EditTechnology(technology)

    End Sub

    Private Sub btnReset_Click(sender As System.Object,
                                    e As System.EventArgs) Handles btnReset.Click

        If boundParameters Is Nothing OrElse
            Not boundParameters.Any Then Return

        ResetAllExpressions()

    End Sub

#End Region ' Button Click Event Handlers

#Region " Combo Box Event Handlers "

    Private Sub cboDisplayItem_SelectionChangeCommitted(sender As Object,
                                                        e As EventArgs) Handles cboDisplayItem.SelectionChangeCommitted

        DisplayItemChanged()

    End Sub

    ''' <summary>
    ''' Rebinds the grid for the committed item of the current mode, hiding the columns that would
    ''' only repeat the chosen grouping value.
    ''' </summary>
    Private Sub DisplayItemChanged()

        activeDisplayItemValue = cboDisplayItem.SelectedValue

        ' Clear selection
        RemoveHandler dgvExpressions.SelectionChanged,
            AddressOf dgvExpressions_SelectionChanged

        dgvExpressions.DataSource = Nothing

        AddHandler dgvExpressions.SelectionChanged,
            AddressOf dgvExpressions_SelectionChanged

        pgDetails.SelectedObject = Nothing
        SetEditCommandsEnabled(False, False)

        ' An empty item combo yields Nothing, which binds an empty list and so shows the "no
        ' expressions" message.
        If activeDisplayItemValue Is Nothing Then

            SetDataViewGridDataSource(New List(Of TechnologyParameterData))
            Return

        End If

        Select Case cboDisplayMode.SelectedIndex

            Case DisplayMode.ByOperation

                Dim selectedOperationKey As String = activeDisplayItemValue.ToString
                Dim selectedOperation As Esprit.PartOperation = operations(selectedOperationKey)
                Dim parameters As List(Of TechnologyParameterData) = Nothing

                ' Parameters are read from the document only on first use of an operation and
                ' cached afterwards.
                If Not operationParameterData.TryGetValue(selectedOperationKey,
                                                          parameters) Then

                    parameters =
                        AddOperationParameterData(selectedOperation)

                End If

                SetHiddenColumns({"OperationIndex",
                                  "OperationKey",
                                  "OperationName",
                                  "TechnologyClassName",
                                  "TechnologyDescription"})

                SetDataViewGridDataSource(parameters)

            Case DisplayMode.ByOperationName

                Dim selectedName As String = activeDisplayItemValue.ToString
                ' Deferred query: it is enumerated by the loop and again by Count below, each time
                ' calling GetOperations.
                Dim selectedOperations = OperationUtilities.GetOperations.
                                         Where(Function(op) op.Name = selectedName)

                Dim parameters As IEnumerable(Of TechnologyParameterData) = Nothing
                Dim opParams As List(Of TechnologyParameterData) = Nothing

                For Each op In selectedOperations

                    If Not operationParameterData.TryGetValue(op.Key,
                                                              opParams) Then

                        opParams = AddOperationParameterData(op)

                    End If

                    ' Starts from the first operation's list and chains Concat for each further
                    ' one, so every operation with the selected name contributes its rows.
                    If parameters IsNot Nothing Then

                        parameters = parameters.Concat(opParams)

                    Else

                        parameters = opParams

                    End If

                Next

                SetHiddenColumns({"OperationName"})
                SetDataViewGridDataSource(parameters,
                                          True)
                ' Cell selection across rows is only allowed when rows from more than one
                ' operation are shown.
                SetSelectionMode(selectedOperations.Count > 1)

            Case DisplayMode.ByTechnology

                Dim technologyClassName As String = activeDisplayItemValue.ToString
                Dim parameters = allParameterData.Where(Function(data) data.TechnologyClassName = technologyClassName)

                SetHiddenColumns({"TechnologyClassName",
                                  "TechnologyDescription"})

                SetDataViewGridDataSource(parameters,
                                          True)

            Case DisplayMode.ByParameterCaption

                Dim selectedCaption As String = activeDisplayItemValue.ToString
                Dim parameters = allParameterData.Where(Function(data) data.Caption = selectedCaption)

                SetHiddenColumns({"Caption"})

                SetDataViewGridDataSource(parameters)

            Case DisplayMode.ByParameterCLCode

                ' CL code items are keyed by Integer, so the committed value is converted back
                ' before comparing.
                Dim selectedCLCode As Integer = CInt(activeDisplayItemValue)

                Dim parameters = allParameterData.Where(Function(data) data.CLCode = selectedCLCode)

                SetHiddenColumns({"CLCode"})

                SetDataViewGridDataSource(parameters)

            Case DisplayMode.ByParameterName

                Dim selectedParameterName As String = activeDisplayItemValue.ToString
                Dim parameters = allParameterData.Where(Function(data) data.Name = selectedParameterName)

                SetHiddenColumns({"Name"})

                SetDataViewGridDataSource(parameters)

        End Select

    End Sub

    Private Sub cboDisplayMode_SelectionChangeCommitted(sender As Object,
                                                        e As EventArgs) Handles cboDisplayMode.SelectionChangeCommitted

        DisplayModeChanged(True)

    End Sub

    ''' <summary>
    ''' Fills cboDisplayItem for the chosen mode and then binds the grid. With userTriggered False
    ''' (after document changes or the empty-expression toggle), it also reselects the previous item
    ''' and previously selected cells.
    ''' </summary>
    Private Sub DisplayModeChanged(userTriggered As Boolean)

        Dim selectedDisplayMode As DisplayMode = CType(cboDisplayMode.SelectedValue, DisplayMode)

        ' The operation dictionaries are built lazily on the first mode change that needs them.
        If selectedDisplayMode <> DisplayMode.FromProcessFile AndAlso
            operations Is Nothing Then

            InitializeOperationDictionaries()

        End If

        Select Case selectedDisplayMode

            Case DisplayMode.ByOperation

                grpDisplayItem.Text = My.Resources.ExpressionEditorOperation

                SetDisplayItemDataSource(operationDisplayKeys.ToList)
                SetSelectionMode(False)

            Case DisplayMode.ByOperationName

                grpDisplayItem.Text = My.Resources.ExpressionEditorOperationNameWithMatchingCount

                Dim allOperations = OperationUtilities.GetOperations

                ' Builds "name (count)" text per distinct operation name, counting by a scan of
                ' all operations for each name; three operations named "Rough" give "Rough (3)".
                Dim distinctNames As List(Of String) = allOperations.Select(Of String)(Function(op) op.Name).Distinct().ToList

                distinctNames.Sort()

                Dim nameCounts As New Dictionary(Of String, String)

                For Each name As String In distinctNames

                    Dim count As Integer = allOperations.Where(Function(op) op.Name = name).Count

                    nameCounts.Add(name, name & " (" & count & ")")

                Next

                SetDisplayItemDataSource(nameCounts.ToList)

            Case DisplayMode.ByTechnology

                grpDisplayItem.Text = My.Resources.ExpressionEditorTechnology

                InitializeTechnologyDisplayKeys()
                SetDisplayItemDataSource(byTechnologyDisplayKeys.ToList)
                SetSelectionMode(True) ' same technology for selected cells possible

            Case DisplayMode.ByParameterCaption

                grpDisplayItem.Text = My.Resources.ExpressionEditorParameterCaption

                InitializeParameterDisplayKeyDictionaries()
                SetDisplayItemDataSource(byParameterCaptionDisplayKeys.ToList)
                SetSelectionMode(True) ' same caption for selected cells possible

            Case DisplayMode.ByParameterCLCode

                grpDisplayItem.Text = My.Resources.ExpressionEditorCLCode

                InitializeParameterDisplayKeyDictionaries()
                SetDisplayItemDataSource(byParameterCLCodeDisplayKeys.ToList)
                SetSelectionMode(True) ' same CLCode for selected cells possible

            Case DisplayMode.ByParameterName

                grpDisplayItem.Text = My.Resources.ExpressionEditorParameterName

                InitializeParameterDisplayKeyDictionaries()
                SetDisplayItemDataSource(byParameterNameDisplayKeys.ToList)
                SetSelectionMode(True) ' same parameter name for selected cells possible

            ' A user choice of this mode is kept but disables the item group; a programmatic
            ' refresh instead puts the combo back to the previously active mode. Both paths return
            ' before any grid binding.
            Case DisplayMode.FromProcessFile

                If userTriggered Then
                    activeDisplayMode = selectedDisplayMode
                    grpDisplayItem.Enabled = False
                Else
                    cboDisplayMode.SelectedValue = activeDisplayMode
                End If

                Return

        End Select

        activeDisplayMode = selectedDisplayMode

        grpDisplayItem.Enabled = True

        ' With no operations in the document, a message replaces the grid contents.
        If operations.Any Then

            ' A selection is only restored on programmatic refreshes that had a previous item.
            Dim restoreSelection As Boolean = Not userTriggered AndAlso activeDisplayItemValue IsNot Nothing

            If restoreSelection Then

                ' Assigning a value no longer present in the list may throw; the error is ignored
                ' and the combo keeps its default item.
                Try

                    cboDisplayItem.SelectedValue = activeDisplayItemValue

                Catch ex As Exception

                End Try

            End If

            DisplayItemChanged()

            ' Stored cell coordinates can point past the rebuilt grid, so failures are ignored and
            ' any cells selected before the failure stay selected.
            If restoreSelection AndAlso selectedCells IsNot Nothing Then

                Try

                    RestoreSelectedCells()

                Catch ex As Exception

                End Try

            End If

        Else

            FormControlUtilities.SetDataSource(dgvExpressions,
                                               My.Resources.NoOperationsInCurrentDocument,
                                               False)

        End If

    End Sub

    ''' <summary>
    ''' Selects each saved cell with the SelectionChanged handler detached so it runs once at the
    ''' end rather than once per cell. The Finally block reattaches the handler even when an index
    ''' is out of range.
    ''' </summary>
    Private Sub RestoreSelectedCells()

        RemoveHandler dgvExpressions.SelectionChanged,
            AddressOf dgvExpressions_SelectionChanged


        Try

            For Each kvp In selectedCells

                dgvExpressions.Rows(kvp.Key).Cells(kvp.Value).Selected = True

            Next

        Finally

            AddHandler dgvExpressions.SelectionChanged,
                AddressOf dgvExpressions_SelectionChanged

        End Try

        ExpressionsGridSelectionChanged()


    End Sub

#End Region ' Combo Box Event Handlers

#Region " DataGridView Event Handlers "

    Private Sub dgvExpressions_CellEndEdit(sender As Object,
                                           e As DataGridViewCellEventArgs) Handles dgvExpressions.CellEndEdit

        ' The row index maps straight onto boundParameters because the grid is bound to that list.
        If boundParameters(e.RowIndex).NeedsUpdate Then

            SetApplyResetButtonsEnabled(True)

        End If

    End Sub

    ''' <summary>
    ''' The handler is detached while FormControlUtilities.UpdateSelectedCells runs so that values
    ''' it writes into other cells do not re-enter here. The grid is repainted only when that call
    ''' returns True.
    ''' </summary>
    Private Sub dgvExpressions_CellValueChanged(sender As Object,
                                                e As DataGridViewCellEventArgs)

        RemoveHandler dgvExpressions.CellValueChanged,
            AddressOf dgvExpressions_CellValueChanged

        Dim update As Boolean = FormControlUtilities.UpdateSelectedCells(dgvExpressions,
                                                                         e)

        If update Then

            dgvExpressions.Refresh()

        End If

        AddHandler dgvExpressions.CellValueChanged,
            AddressOf dgvExpressions_CellValueChanged

    End Sub

    Private Sub dgvExpressions_SelectionChanged(sender As Object,
                                                e As EventArgs)

        ExpressionsGridSelectionChanged()

    End Sub

    ''' <summary>
    ''' Derives selectedItem, selectedItems and selectedOperationKey from the grid selection and
    ''' enables the edit commands to match. In cell-select mode, rows are counted from the selected
    ''' cells; in full-row mode, the first selected row is used.
    ''' </summary>
    Private Sub ExpressionsGridSelectionChanged()

        If boundParameters Is Nothing OrElse
            Not boundParameters.Any Then

            SetEditCommandsEnabled(False, False)
            Return

        End If

        selectedItem = Nothing
        selectedItems = Nothing
        selectedOperationKey = Nothing

        If dgvExpressions.MultiSelect Then

            Dim rowIndices = FormControlUtilities.GetSelectedRowIndices(dgvExpressions)

            If rowIndices.Count = 1 Then

                SetSelectedItem(rowIndices.First)

            ElseIf rowIndices.Count > 1 Then

                selectedItems = New List(Of TechnologyParameterData)

                For Each rowIndex In rowIndices

                    selectedItems.Add(boundParameters(rowIndex))

                Next

                ' The property grid shows all selected rows together.
                pgDetails.SelectedObjects = selectedItems.ToArray

                ' One distinct operation key means the whole selection lies in one operation,
                ' which can then be edited.
                Dim distinctOperations = selectedItems.Select(
                    Function(item) item.OperationKey).Distinct

                If distinctOperations.Count = 1 Then

                    selectedOperationKey = distinctOperations.First

                End If

                ' A representative selectedItem is set only when all selected rows share a value
                ' type.
                Dim distinctValueTypes = selectedItems.Select(
                    Function(item) item.ValueType).Distinct

                If distinctValueTypes.Count = 1 Then

                    selectedItem = selectedItems.First

                End If

            End If

        ElseIf dgvExpressions.SelectedRows.Count > 0 Then

            SetSelectedItem(dgvExpressions.SelectedRows(0).Index)

        End If

        Dim enableEditExpression As Boolean = (selectedItem IsNot Nothing)
        Dim enableEditOperation As Boolean = (selectedOperationKey IsNot Nothing)

        SetEditCommandsEnabled(enableEditExpression, enableEditOperation)

    End Sub

    Private Sub SetSelectedItem(rowIndex As Integer)

        selectedItem = boundParameters(rowIndex)
        selectedOperationKey = selectedItem.OperationKey
        pgDetails.SelectedObject = selectedItem

    End Sub

#End Region ' DataGridView Event Handlers

#Region " Menu Pick Event Handlers "

    Private Sub mnuAccessoriesHelp_Click(sender As Object,
                                         e As EventArgs) Handles mnuAccessoriesHelp.Click,
                                                                 mnuViewHelp.Click

        Connect.HelpManager.ShowHelp(Me,
                                     NameOf(ExpressionEditor))

    End Sub

    ''' <summary>
    ''' Switching the filter changes which parameters AddOperationParameterData keeps, so all caches
    ''' are dropped and the current mode is rebuilt with its selection restored.
    ''' </summary>
    Private Sub mnuIncludeEmptyExpressions_Click(sender As Object,
                                                 e As EventArgs) Handles mnuIncludeEmptyExpressions.Click

        If mnuIncludeEmptyExpressions.Checked Then

            grpParameters.Text = My.Resources.ExpressionEditorAllParameters

        Else

            grpParameters.Text = My.Resources.ExpressionEditorParametersWithExpressions

        End If

        ResetParameterDataAndKeys()
        DisplayModeChanged(False)

    End Sub

    Private Sub mnuReport_Click(sender As Object,
                                e As EventArgs) Handles mnuReport.Click
        TryCreateReport()
    End Sub

    ''' <summary>
    ''' Before collapsing, the splitter distance and form size are saved so RestoreSplitters can
    ''' later work out how far the form width has changed.
    ''' </summary>
    Private Sub mnuShowDetails_Click(sender As Object,
                                      e As EventArgs) Handles mnuShowDetails.Click

        If mnuShowDetails.Checked Then

            FormControlUtilities.SetPanel2Collapsed(SplitContainer1, False)
            RestoreSplitters()

        Else

            With My.Settings

                .ExpressionEditorSplitterDistance = SplitContainer1.SplitterDistance
                .ExpressionEditorSize = Me.Size
                .Save()

            End With

            FormControlUtilities.SetPanel2Collapsed(SplitContainer1, True)

        End If

    End Sub

#End Region ' Menu Pick Event Handlers

#Region " Event Variables "

    ''' <summary>
    ''' Reacts only when the created graphics include operations. ByOperation only needs its combo
    ''' refreshed, while other modes group over all parameters and so are rebuilt.
    ''' </summary>
    Private Sub graphicsCollection_OnCreate(GraphicsArray As Object)

        Dim graphicsOperations = GraphicsArrayUtilities.GetOperations(GraphicsArray)

        If graphicsOperations.Any Then

            ' Passes the current operation count as the start index, so new operations are also
            ' added to operations and numbered after that count.
            AddOperationDisplayKeys(graphicsOperations,
                                    OperationUtilities.GetOperations.Count)

            If activeDisplayMode = DisplayMode.ByOperation Then

                SetDisplayItemDataSource(operationDisplayKeys.ToList)

            Else

                ResetParameterDataAndKeys()
                DisplayModeChanged(False)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Removes the deleted operations from all three dictionaries; Dictionary.Remove returns False
    ''' rather than throwing for a key that was never cached.
    ''' </summary>
    Private Sub graphicsCollection_OnDelete(GraphicsArray As Object)

        Dim graphicsOperations = GraphicsArrayUtilities.GetOperations(GraphicsArray)

        If graphicsOperations.Any Then

            Dim selectedItemDeleted As Boolean

            For Each operation In graphicsOperations

                operationDisplayKeys.Remove(operation.Key)
                operationParameterData.Remove(operation.Key)
                operations.Remove(operation.Key)

                ' The null-conditional gives Nothing when no multi-row selection exists, and the
                ' condition then counts as False.
                If Not selectedItemDeleted AndAlso
                    selectedItems?.Any(Function(item) item.OperationKey = operation.Key) Then

                    selectedItemDeleted = True

                End If

            Next

            ' Caches are always dropped, but the view is rebuilt only when a deleted operation had
            ' rows in the multi-row selection.
            ResetParameterDataAndKeys()

            If selectedItemDeleted Then

                DisplayModeChanged(False)

            End If

        End If

    End Sub

    Private Sub graphicsCollection_OnModify(GraphicsArray As Object)

        ' Skips exactly one notification after UpdateAllExpressions marks an operation dirty, then
        ' re-arms.
        If ignore_graphicsCollection_OnModify Then
            ignore_graphicsCollection_OnModify = False
            Return
        End If

        Dim graphicsOperations = GraphicsArrayUtilities.GetOperations(GraphicsArray)

        Dim operationChanged, selectedItemChanged As Boolean

        For Each operation In graphicsOperations

            ' Remove returns True only for operations whose parameters were cached, so operations
            ' not yet loaded are not counted as changed.
            If operationParameterData.Remove(operation.Key) Then

                operationChanged = True

                If Not selectedItemChanged AndAlso
                    selectedItems?.Any(Function(item) item.OperationKey = operation.Key) Then

                    selectedItemChanged = True

                End If

            End If

        Next

        If operationChanged Then

            ResetParameterDataAndKeys()

            If selectedItemChanged Then

                DisplayModeChanged(False)

            End If

        End If

    End Sub

#End Region ' Event Variables

#Region " Helper Methods "

    ''' <summary>
    ''' Numbers operations from startIndex + 1 in enumeration order. With the default 0, it only
    ''' fills display keys for operations already in the operations dictionary; with a positive
    ''' start, it also adds them there. Example: startIndex 0 makes the first operation "1 (key):
    ''' name".
    ''' </summary>
    Private Sub AddOperationDisplayKeys(operationsToAdd As IEnumerable(Of Esprit.PartOperation),
                                        Optional startIndex As Integer = 0)

        Dim opIndex As Integer = startIndex

        For Each op In operationsToAdd

            opIndex += 1

            If startIndex > 0 Then
                operations.Add(op.Key, op)
            End If

            Dim displayText As String = opIndex & " (" & op.Key & "): " & op.Name

            operationDisplayKeys.Add(op.Key,
                                     displayText)

        Next

    End Sub

    ''' <summary>
    ''' Reads one operation's technology parameters into sorted TechnologyParameterData rows and
    ''' caches them under the operation key. Dictionary.Add throws on a key that is already present,
    ''' so callers first check the cache.
    ''' </summary>
    Private Function AddOperationParameterData(operation As Esprit.PartOperation,
                                               Optional opIndex As Integer? = Nothing) As List(Of TechnologyParameterData)

        Dim selectedOperation As Esprit.PartOperation = operation

        Dim parameters As New List(Of TechnologyParameterData)

        If opIndex Is Nothing Then

            ' Without an explicit index, the 1-based position in operations is used; the third
            ' entry gets 3, and a key that is not found gets 0.
            opIndex = operations.ToList.FindIndex(Function(item) item.Key = selectedOperation.Key) + 1

        End If

        Dim technology As EspritTechnology.Technology = selectedOperation.Technology
        ' Drops the first character of the type name returned for the technology object.
        Dim technologyName As String = TypeName(technology).Substring(1)
        Dim technologyDescription As String = CallaNia.AnnexLibraries.EspritFieldMarshals.TechnologyTypeDescriptorUtilities.
                                               GetTypeDescriptorText(technology.TechnologyType)

        ' Parameters without a caption are always skipped; the include-empty option only decides
        ' whether a blank expression also excludes a parameter.
        If mnuIncludeEmptyExpressions.Checked Then

            For Each parameter As EspritTechnology.Parameter In technology

                If Not String.IsNullOrWhiteSpace(parameter.Caption) Then

                    Dim data As New TechnologyParameterData(parameter,
                                                            technologyName,
                                                            technologyDescription,
                                                            technology.TechnologyType,
                                                            opIndex.Value,
                                                            selectedOperation)

                    parameters.Add(data)

                End If

            Next

        Else

            For Each parameter As EspritTechnology.Parameter In technology

                If Not String.IsNullOrWhiteSpace(parameter.Expression) AndAlso
                    Not String.IsNullOrWhiteSpace(parameter.Caption) Then

                    Dim data As New TechnologyParameterData(parameter,
                                                            technologyName,
                                                            technologyDescription,
                                                            technology.TechnologyType,
                                                            opIndex.Value,
                                                            selectedOperation)

                    parameters.Add(data)

                End If

            Next

        End If

        ' Rows are kept in caption order, and this order is what the cache stores.
        parameters = parameters.OrderBy(Function(item) item.Caption).ToList
        operationParameterData.Add(selectedOperation.Key, parameters)

        Return parameters

    End Function

    Private Sub EditExpression()

        Dim newValue As String = Nothing
        Dim oldValue As String = selectedItem.Expression

        If Not String.IsNullOrWhiteSpace(newValue) AndAlso
            newValue <> oldValue Then

            If selectedItems IsNot Nothing Then

                selectedItems.ForEach(Sub(item) item.Expression = newValue)

            Else

                selectedItem.Expression = newValue

            End If

            SetApplyResetButtonsEnabled(True)

            dgvExpressions.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Runs only when AddInManager.EditTechnologyActive returns False for this form. Errors from
    ''' the document GUI edit are ignored, and ClearEditTechnologyActive runs whether or not the
    ''' edit threw.
    ''' </summary>
    Private Sub EditTechnology(technology As EspritTechnology.Technology)

        If Not AddInManager.EditTechnologyActive(Me.Name) Then

            Try

                document.GUI.EditTechnology(technology)

            Catch ex As Exception

            End Try

            AddInManager.ClearEditTechnologyActive()

        End If

    End Sub

    ''' <summary>
    ''' Loads parameters for every operation not yet cached, passing each operation's 1-based
    ''' position in operations.Values as its index. When the cache already has one entry per
    ''' operation, nothing is read.
    ''' </summary>
    Private Sub FillOperationParameterDataIfNecessary()

        If operationParameterData Is Nothing Then

            InitializeOperationDictionaries()

        ElseIf operationParameterData.Count = operations.Count Then

            Return

        End If

        Dim opIndex As Integer = 0

        For Each op In operations.Values

            opIndex += 1

            If Not operationParameterData.ContainsKey(op.Key) Then

                AddOperationParameterData(op,
                                          opIndex)

            End If

        Next

    End Sub

#End Region ' Helper Methods

#Region " Function String Methods  "
    ''' <summary>
    ''' FormatDisplayText("12", "Feed") returns "12 (Feed)".
    ''' </summary>
    Private Function FormatDisplayText(key As String,
                                       text As String) As String

        Return key & " (" & text & ")"

    End Function

    ''' <summary>
    ''' Assigned only once per cache lifetime, and deferred, so later additions to the same
    ''' dictionary instance are still seen when it is enumerated.
    ''' </summary>
    Private Sub GetAllParameterData()

        If allParameterData Is Nothing Then

            allParameterData = operationParameterData.SelectMany(Function(data) data.Value)

        End If

    End Sub

    ''' <summary>
    ''' Distinct CL codes of a group in ascending order; codes 40, 12 and 40 give "12, 40".
    ''' </summary>
    Private Function GetCLCodes(grouping As IGrouping(Of String,
                                                         TechnologyParameterData)) As String

        Dim clCodes As List(Of Integer) = grouping.Select(Function(data) data.CLCode).Distinct.ToList

        clCodes.Sort()

        Return String.Join(", ",
                           clCodes)

    End Function

    ''' <summary>
    ''' Replaces the operations and both per-operation dictionaries, so every cached parameter row
    ''' is discarded.
    ''' </summary>
    Private Sub InitializeOperationDictionaries()

        operations = OperationUtilities.GetOperationsDictionary
        operationDisplayKeys = New Dictionary(Of String, String)
        operationParameterData = New Dictionary(Of String, List(Of TechnologyParameterData))

        AddOperationDisplayKeys(operations.Values)

    End Sub

    ''' <summary>
    ''' Builds the CL code, caption and name combo lists from all parameters in one pass over the
    ''' cache. Keys come from GroupBy, so each is unique, and SortedDictionary keeps the lists
    ''' ordered by key.
    ''' </summary>
    Private Sub InitializeParameterDisplayKeyDictionaries()

        If byParameterDisplayKeysInitialized Then Return

        FillOperationParameterDataIfNecessary()

        GetAllParameterData()

        Dim parametersByCLCode = allParameterData.GroupBy(Function(data) data.CLCode)
        Dim parametersByCaption = allParameterData.GroupBy(Function(data) data.Caption)
        Dim parametersByName = allParameterData.GroupBy(Function(data) data.Name)

        byParameterCLCodeDisplayKeys = New SortedDictionary(Of Integer, String)

        For Each grouping In parametersByCLCode

            ' For each CL code, captions are grouped and ordered by group size, and the caption of
            ' the smallest group labels the code. Example: CL code 5 with three rows captioned A
            ' and one captioned B is shown as "5 (B)".
            Dim parametersByConvertedUnits = grouping.GroupBy(Function(item) item.Caption).
            OrderBy(Function(subGrouping) subGrouping.Count)

            Dim clCode As Integer = grouping.First.CLCode
            Dim displayText As String = FormatDisplayText(clCode.ToString,
                                                          parametersByConvertedUnits.First.First.Caption)

            byParameterCLCodeDisplayKeys.Add(clCode,
                                             displayText)

        Next

        byParameterCaptionDisplayKeys = New SortedDictionary(Of String, String)

        For Each grouping In parametersByCaption

            Dim caption As String = grouping.First.Caption
            Dim displayText As String = FormatDisplayText(caption,
                                                          GetCLCodes(grouping))

            byParameterCaptionDisplayKeys.Add(caption,
                                              displayText)

        Next

        byParameterNameDisplayKeys = New SortedDictionary(Of String, String)

        For Each grouping In parametersByName

            Dim parameterName As String = grouping.First.Name
            Dim displayText As String = FormatDisplayText(parameterName,
                                                          GetCLCodes(grouping))

            byParameterNameDisplayKeys.Add(parameterName,
                                           displayText)

        Next

        byParameterDisplayKeysInitialized = True

    End Sub

    ''' <summary>
    ''' One combo entry per technology type, keyed by class name and labelled with the first row's
    ''' class name and description.
    ''' </summary>
    Private Sub InitializeTechnologyDisplayKeys()

        If byTechnologyDisplayKeys IsNot Nothing Then Return

        FillOperationParameterDataIfNecessary()

        byTechnologyDisplayKeys = New SortedDictionary(Of String, String)

        GetAllParameterData()

        Dim parametersByTechnology = allParameterData.GroupBy(Function(data) data.TechnologyType)

        For Each grouping In parametersByTechnology

            Dim data As TechnologyParameterData = grouping.First
            Dim technologyClassName As String = data.TechnologyClassName
            Dim displayText As String = FormatDisplayText(technologyClassName,
                                                          data.TechnologyDescription)

            byTechnologyDisplayKeys.Add(technologyClassName,
                                        displayText)

        Next

    End Sub

    ''' <summary>
    ''' Drops every derived cache so the next mode change rebuilds it from the document. Except just
    ''' before the document closes, it first records the selected grid cells for
    ''' RestoreSelectedCells and also replaces the per-operation cache.
    ''' </summary>
    Private Sub ResetParameterDataAndKeys(Optional beforeDocumentClose As Boolean = False)

        allParameterData = Nothing

        If Not beforeDocumentClose Then

            selectedCells = New List(Of KeyValuePair(Of Integer, Integer))

            For Each cell As DataGridViewCell In dgvExpressions.SelectedCells

                selectedCells.Add(New KeyValuePair(Of Integer, Integer)(cell.RowIndex,
                                                                         cell.ColumnIndex))

            Next

            ' must reset operation parameter data because expressions may have been deleted
            operationParameterData = New Dictionary(Of String, List(Of TechnologyParameterData))

        End If

        byParameterCLCodeDisplayKeys = Nothing
        byParameterCaptionDisplayKeys = Nothing
        byParameterNameDisplayKeys = Nothing
        byTechnologyDisplayKeys = Nothing

        byParameterDisplayKeysInitialized = False

    End Sub

#End Region ' Function String Methods

    ''' <summary>
    ''' Orders rows by OperationIndex; with applyAdditionalSort set, the result is ordered by
    ''' Caption only, starting again from the unsorted input.
    ''' </summary>
    Private Sub SetDataViewGridDataSource(parameterData As IEnumerable(Of TechnologyParameterData),
                                          Optional applyAdditionalSort As Boolean = False)

        Dim sortedData As IOrderedEnumerable(Of TechnologyParameterData) =
                parameterData.OrderBy(Function(data) data.OperationIndex)

        If applyAdditionalSort Then

            sortedData = parameterData.OrderBy(Function(data) data.Caption)

        End If

        SetDataViewGridDataSource(sortedData.ToList)

    End Sub

    ''' <summary>
    ''' A non-empty list is wrapped in a new BindingList and bound. CellValueChanged is removed and
    ''' then added so the handler is attached exactly once however often the grid is rebound. An
    ''' empty list shows a message with the headers hidden and clears the details view.
    ''' </summary>
    Private Sub SetDataViewGridDataSource(parameterData As List(Of TechnologyParameterData))

        If parameterData.Any Then

            boundParameters = New BindingList(Of TechnologyParameterData)(parameterData)
            dgvExpressions.ColumnHeadersVisible = True
            dgvExpressions.DataSource = boundParameters

            RemoveHandler dgvExpressions.CellValueChanged,
                AddressOf dgvExpressions_CellValueChanged
            AddHandler dgvExpressions.CellValueChanged,
                AddressOf dgvExpressions_CellValueChanged

        Else

            FormControlUtilities.SetDataSource(dgvExpressions,
                                               My.Resources.ExpressionEditorNoExpressions,
                                               False)

            dgvExpressions.ColumnHeadersVisible = False
            pgDetails.SelectedObject = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Constrained to structures so lists of KeyValuePair can be passed; an empty list clears the
    ''' combo.
    ''' </summary>
    Private Sub SetDisplayItemDataSource(Of T As Structure)(dataSource As IList(Of T))

        If dataSource.Any Then

            cboDisplayItem.DataSource = dataSource

        Else

            cboDisplayItem.DataSource = Nothing

        End If

    End Sub

    Private Sub SetApplyResetButtonsEnabled(enabled As Boolean)

        btnApply.Enabled = enabled
        btnReset.Enabled = enabled

    End Sub

    Private Sub SetEditCommandsEnabled(enableEditExpression As Boolean,
                                       enableEditOperation As Boolean)

        btnEditExpression.Enabled = enableEditExpression
        btnEditOperation.Enabled = enableEditOperation

    End Sub

    ''' <summary>
    ''' Replaces the hidden set with the always-hidden columns plus those given for the current
    ''' mode.
    ''' </summary>
    Private Sub SetHiddenColumns(hiddenColumns As IEnumerable(Of String))

        With dataGridManager.HiddenColumnNames

            .Clear()
            .AddRange(alwaysHiddenColumns)
            .AddRange(hiddenColumns)

        End With

    End Sub

    ''' <summary>
    ''' Multi-select uses cell selection so single cells can be picked across rows; single-select
    ''' highlights whole rows.
    ''' </summary>
    Private Sub SetSelectionMode(multiSelect As Boolean)

        dgvExpressions.MultiSelect = multiSelect

        If multiSelect Then

            dgvExpressions.SelectionMode = DataGridViewSelectionMode.CellSelect

        Else

            dgvExpressions.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        End If

    End Sub

    ''' <summary>
    ''' The form is disabled while the grid is exported to an Excel worksheet, and UpdateGrid is
    ''' called with True before the export and False after it.
    ''' </summary>
    Private Sub TryCreateReport()

        Me.Enabled = False

        dataGridManager.UpdateGrid(True)

        Dim manager As ExcelWorkBookManager = Nothing

        If ExcelUtilities.TryCreateReport(My.Resources.ExpressionsReportSheetName,
                                          dgvExpressions,
                                          manager,
                                          0,
                                          False) Then

            manager.DeleteEmptyWorksheets()
            manager.OKToClose = True


        End If

        dataGridManager.UpdateGrid(False)

        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Calls ResetExpression on every bound row, then repaints the grid and disables Apply and
    ''' Reset.
    ''' </summary>
    Private Sub ResetAllExpressions()

        For Each data In boundParameters

            data.ResetExpression()

        Next

        dgvExpressions.Refresh()
        SetApplyResetButtonsEnabled(False)

    End Sub

    ''' <summary>
    ''' Calls UpdateExpression on every bound row and collects each operation key once for which it
    ''' returned True. Each such operation not already needing a rebuild is marked dirty, with the
    ''' OnModify skip flag set first so the cache survives that notification.
    ''' </summary>
    Private Sub UpdateAllExpressions()

        Dim updatedOperations As New List(Of String)
        Dim operationKey As String

        For Each data In boundParameters

            operationKey = data.OperationKey

            If data.UpdateExpression() AndAlso
                Not updatedOperations.Contains(operationKey) Then

                updatedOperations.Add(operationKey)

            End If

        Next

        If updatedOperations.Any Then

            For Each operationKey In updatedOperations

                Dim operation = operations(operationKey)

                If Not operation.NeedsRebuild Then

                    ignore_graphicsCollection_OnModify = True

                    operation.MakeDirty()

                End If

            Next

        End If

        SetApplyResetButtonsEnabled(False)

    End Sub

#End Region ' Methods


End Class
