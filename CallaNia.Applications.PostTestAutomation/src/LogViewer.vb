Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class LogViewer

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
        GetSettings()
        SetDataSources()
        Icon = My.Resources.Log
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub LogViewer_FormClosing(ByVal sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'hide whenever another form takes focus
        '  this avoids showing the LogView when returning to the StartUpForm and avoids the need to save position here
        If Owner.Enabled Then Hide()
        'hide the form instead of closing it
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

    Private Sub LogViewer_KeyUp(ByVal sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                StartUpForm.ConfirmEscape(Nothing)
        End Select
    End Sub

    Private Sub LogViewer_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            'ensure form is visible in current screen configuration
            Call ValidateScreenLocation(Me)
            With My.Settings
                ' Splitter distances are applied each time the form is shown; the saved values
                ' have to fit within the panel minimum sizes set in GetSettings.
                SplitContainer1.SplitterDistance = .LogViewerSplitterDistance1
                SplitContainer2.SplitterDistance = .LogViewerSplitterDistance2
            End With
        Else
            ' Every hide, including the one in FormClosing, saves the layout, so closing needs no
            ' separate save.
            SaveSettings()
        End If
    End Sub
#End Region

#Region "Methods"
    Private Sub GetSettings()
        'get settings from My.Settings
        '  then apply side effects, if any
        SplitContainer1.Panel1MinSize = 80
        SplitContainer1.Panel2MinSize = 160
        SplitContainer2.Panel1MinSize = 80
        SplitContainer2.Panel2MinSize = 80
        With My.Settings
            Me.Size = .LogViewerSize
            'set form location after size to avoid moving to available screen
            '  home screen may be different from preferred screen for normal window
            ValidateScreenLocation(Me, .LogViewerLocation, .LogViewerWindowState)
        End With
    End Sub

    Friend Sub SaveSettings()
        With My.Settings
            .LogViewerSplitterDistance1 = SplitContainer1.SplitterDistance
            .LogViewerSplitterDistance2 = SplitContainer2.SplitterDistance
            .LogViewerSize = Me.Size
            .LogViewerLocation = Me.Location
            .LogViewerWindowState = Me.WindowState
            .Save()
        End With
    End Sub

    Private Sub AnyGrid_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles PostProcessorLogGrid.RowsAdded, PartFileLogGrid.RowsAdded, GenerateOutputLogGrid.RowsAdded
        DisplayAndSelectLastRow(DirectCast(sender, DataGridView))
    End Sub

    Friend Sub RefreshGrids()
        'force a refresh of grids
        '  ensures cells are drawn if grid is scrolled after form is hidden
        GenerateOutputLogGrid.Refresh()
        PartFileLogGrid.Refresh()
        PostProcessorLogGrid.Refresh()
    End Sub

    Friend Sub SetColumnDefaults()
        With GenerateOutputLogGrid
            SetColumnDefaults(.Columns)
        End With
        With PartFileLogGrid
            SetColumnDefaults(.Columns)
        End With
        With PostProcessorLogGrid
            SetColumnDefaults(.Columns)
        End With
    End Sub

    Private Sub SetColumnDefaults(columns As DataGridViewColumnCollection)
        With columns
            For index As Integer = 0 To .Count - 1
                With .Item(index)
                    ' The minimum is dropped to 2 first so the header auto-size can shrink a
                    ' column below any earlier minimum; 2 is the lowest MinimumWidth a
                    ' DataGridView column accepts.
                    .MinimumWidth = 2
                    'set minimum column width after column header so column is resizable
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                    ' The header-fitted width becomes the floor, e.g. a header 64 pixels wide
                    ' gives a minimum of 64; a width of 2 or less falls back to 2.
                    .MinimumWidth = If(.Width > 2, .Width, 2)
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                    'do not wrap column headers
                    .HeaderCell.Style.WrapMode = DataGridViewTriState.[False]
                End With
            Next index
        End With
    End Sub

    Friend Sub SetColumnsResizable()
        With GenerateOutputLogGrid
            SetColumnsResizable(.Columns)
        End With
        With PartFileLogGrid
            SetColumnsResizable(.Columns)
        End With
        With PostProcessorLogGrid
            SetColumnsResizable(.Columns)
        End With
    End Sub

    Private Sub SetColumnsResizable(columns As DataGridViewColumnCollection)
        With columns
            For index As Integer = 0 To .Count - 1
                With .Item(index)
                    ' The auto-sized width is read before auto-size is switched off and written
                    ' back afterwards, so each column keeps its fitted width and the user can then
                    ' drag it.
                    Dim width As Integer = .Width
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    .Resizable = DataGridViewTriState.True
                    .Width = width
                End With
            Next
        End With
    End Sub

    Private Sub SetDataSources()
        With GenerateOutputLogGrid
            ' Columns are generated from the bound log items, so the defaults are applied only
            ' after binding.
            .DataSource = OutputFilesLog.Items
            SetColumnDefaults(.Columns)
        End With
        With PartFileLogGrid
            .DataSource = PartFileLog.Items
            SetColumnDefaults(.Columns)
        End With
        With PostProcessorLogGrid
            .DataSource = PostProcessorLog.Items
            SetColumnDefaults(.Columns)
        End With
    End Sub
#End Region

End Class
