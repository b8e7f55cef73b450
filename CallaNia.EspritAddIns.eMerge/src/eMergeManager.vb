Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' The export and import manager dialog. SetDocument builds the package of the document (export)
''' or opens a package file for it (import); the dialog shows the package summary, lets the user
''' take all items or customize the selection in eMergeDetails, and saves or merges the package.
''' The Auto methods do the same without a dialog.
''' </summary>
Public Class eMergeManager

    Private document As Esprit.Document
    Private package As eMergePackage
    Private details As eMergeDetails
    Private importing As Boolean

    ''' <summary>
    ''' After an import SetDocument: Nothing for an empty archive, False when the package could not
    ''' be opened, True when it is ready to merge.
    ''' </summary>
    Public ReadOnly Property ImportPackageOpened As Boolean?

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Nothing as the file name prepares an export of the document; a package file prepares its
    ''' import. A package in another unit asks to go on, and Cancel sets DialogResult to Cancel.
    ''' </summary>
    Public Sub SetDocument(document As Esprit.Document, fileName As String)
        Me.document = document
        DialogResult = DialogResult.None
        importing = fileName IsNot Nothing
        If details IsNot Nothing Then
            details.Dispose()
            details = Nothing
        End If
        If importing Then
            _ImportPackageOpened = eMergePackage.TryOpen(document, fileName, package)
            If _ImportPackageOpened.GetValueOrDefault AndAlso package.SystemUnit <> document.SystemUnit _
            AndAlso MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.SystemUnitMismatch, My.Resources.eMergeAddInCaption,
                                    MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                DialogResult = DialogResult.Cancel
            End If
        Else
            package = New eMergePackage(document)
        End If

        Text = If(importing, My.Resources.eMergeImportManager, My.Resources.eMergeExportManager)
        SummaryLabel.Text = If(importing, My.Resources.ImportSelectionSummary, My.Resources.ExportSelectionSummary)
        SelectAllCheckBox.Text = If(importing, My.Resources.ImportAllElements, My.Resources.ExportAllSupportedElements)
        CustomizeButton.Text = If(importing, My.Resources.CustomizeImportSelection, My.Resources.CustomizeExportSelection)
        AcceptDialogButton.Text = If(importing, My.Resources.Merge, My.Resources.Save)
        RebuildOperationsCheckBox.Visible = importing
        AlignToPlaneCheckBox.Visible = importing
        If package IsNot Nothing Then
            SelectAllCheckBox.Checked = package.SelectAll
            SummaryGrid.SelectedObject = package
        End If
    End Sub

    ''' <summary>
    ''' Exports every supported item of the document to the package file. The machine name is the
    ''' computer's, for the caller's log.
    ''' </summary>
    Public Sub AutoExport(document As Esprit.Document, path As String, ByRef machineName As String)
        Me.document = document
        importing = False
        package = New eMergePackage(document) With {.SelectAll = True}
        package.Save(path)
        machineName = Environment.MachineName
    End Sub

    ''' <summary>
    ''' Merges every item of the package file into the document; True when it was merged.
    ''' </summary>
    Public Function AutoImport(document As Esprit.Document, path As String, rebuildOperations As Boolean) As Boolean
        Me.document = document
        importing = True
        If Not eMergePackage.TryOpen(document, path, package).GetValueOrDefault Then Return False
        package.SelectAll = True
        package.RebuildOperations = rebuildOperations
        Try
            package.Merge()
            Return True
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Error, path)
            Return False
        End Try
    End Function

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        With My.Settings
            Size = .ManagerDialogSize
            FormUtilities.ValidateScreenLocation(Me, .ManagerDialogLocation)
            FormControlUtilities.MoveSplitterTo(SummaryGrid, .SummaryGridSplitterDistance)
            RebuildOperationsCheckBox.Checked = .RebuildOperations
        End With
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        With My.Settings
            .ManagerDialogLocation = Location
            .ManagerDialogSize = Size
            Dim labelWidth As Integer
            If FormControlUtilities.TryGetLabelWidth(SummaryGrid, labelWidth) Then .SummaryGridSplitterDistance = labelWidth
            If importing Then .RebuildOperations = RebuildOperationsCheckBox.Checked
            .Save()
        End With
    End Sub

    Private Sub SelectAllCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles SelectAllCheckBox.CheckedChanged
        CustomizeButton.Enabled = Not SelectAllCheckBox.Checked
        If package IsNot Nothing Then
            package.SelectAll = SelectAllCheckBox.Checked
            SummaryGrid.Refresh()
        End If
    End Sub

    Private Sub CustomizeButton_Click(sender As Object, e As EventArgs) Handles CustomizeButton.Click
        If details Is Nothing Then
            details = New eMergeDetails
            details.SetPackage(package)
            AddHandler details.SelectionChangeCommitted, Sub() SummaryGrid.Refresh()
        End If
        details.ShowDialog(Me)
        SummaryGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Import merges the package, aligned to the active work plane when asked. Export asks for the
    ''' package file, saves it and reports the result; the dialog stays open for another try or
    ''' another package.
    ''' </summary>
    Private Sub AcceptDialogButton_Click(sender As Object, e As EventArgs) Handles AcceptDialogButton.Click
        If importing Then
            package.RebuildOperations = RebuildOperationsCheckBox.Checked
            package.Merge(If(AlignToPlaneCheckBox.Checked, document.ActivePlane, Nothing))
            DialogResult = DialogResult.OK
            Return
        End If

        Dim fileName As String = FileUtilities.GetSaveFileName(".emp", My.Resources.SelectFileForExport,
                                                               My.Settings.DefaultFileName, My.Resources.EspritMergePackageEspritEdge)
        If String.IsNullOrWhiteSpace(fileName) Then Return
        Dim saved As Boolean? = package.Save(fileName)
        Dim message As String = If(saved.GetValueOrDefault, My.Resources.SaveSucceeded & vbCrLf & My.Resources.SavePromptSaveAdditional,
                                   If(saved.HasValue, My.Resources.SaveFailed, My.Resources.SaveIncomplete) & vbCrLf & My.Resources.SavePromptTryAgain)
        If MessageBox.Show(Me, message, My.Resources.eMergeAddInCaption, MessageBoxButtons.YesNo) = DialogResult.No Then
            DialogResult = If(saved.GetValueOrDefault, DialogResult.OK, DialogResult.Cancel)
        End If
    End Sub

End Class
