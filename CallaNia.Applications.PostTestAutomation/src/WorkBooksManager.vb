' Shows the open Excel workbooks in three tabbed lists (comparison, verification and log), each
' bound to a workbook manager held on Main, and lets the user save, accept, discard or close the
' selected ones. Each time the form becomes visible it restores its size and position and rebinds
' all three lists. Closing it hides the form and saves those settings back. Selecting exactly one
' item activates that workbook, and a workbook that cannot be activated is dropped from its
' manager and its list is rebound. A setting can remove the second tab, so tab indexes are
' translated between page positions and the fixed order of comparison 0, verification 1, log 2.
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.IO

Public Class WorkbooksManager
    ''' <summary>
    ''' Signature of the three rebind routines, passed to TryActivateWorkbookManager so that a
    ''' removal there refreshes the matching list.
    ''' </summary>
    Private Delegate Sub SetDataSourceDelegate()

    Public Sub New()
        InitializeComponent()
        If Not My.Settings.EnableZaldaNoGroupFunctions Then
            ' Removing page 1 moves the log page from position 2 to position 1, which
            ' TabControl1_SelectedIndexChanged and SelectTab compensate for.
            TabControl1.TabPages.RemoveAt(1)
        End If
    End Sub

    'essetial to adjust save location in upper left position of workbook before save.
    Private Sub WorkbooksManager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is hidden before its size and position are saved. When the owner is disabled,
        ' neither step runs here.
        If Owner.Enabled Then
            Hide()
            SaveSettings()
        End If

        ' Cancelling a user close keeps this instance alive so it can be shown again, while other
        ' close reasons let the form close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub WorkbooksManager_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        ' Reloading on every show keeps the lists current with workbooks opened while the form was
        ' hidden.
        If Visible Then
            GetSettings()
            SetDataSources()
        End If

    End Sub

    Private Sub GetSettings()
        With My.Settings
            Size = .WorkbooksManagerSize
            ' Size is applied directly, while location and window state are passed to
            ' ValidateScreenLocation.
            FormUtilities.ValidateScreenLocation(Me, .WorkbooksManagerLocation, .WorkbooksManagerWindowState)
        End With
    End Sub

    Friend Sub SaveSettings()
        With My.Settings
            .WorkbooksManagerSize = Size
            .WorkbooksManagerLocation = Location
            .WorkbooksManagerWindowState = WindowState
            .Save()
        End With
    End Sub

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' Disabling the form blocks further clicks while the workbooks are being saved.
        Enabled = False

        For Each _workbook As ExcelWorkBookManager In VerificationReportsList.SelectedItems
            ' Only a successful save closes the workbook without saving again and removes it from
            ' the verification manager. A failed save leaves it open and listed.
            If _workbook.SaveAs(VerificationSheetUtilities.GetOriginalVerificationSheetPath(_workbook.FullName)) Then
                _workbook.Close(False)
                Main.VerificationReportsManager.Remove(_workbook)
            Else

            End If
        Next

        ' The list is rebound once after the loop, which also selects the last remaining item.
        SetVerificationDataSource()

        Enabled = True
    End Sub

    Private Sub CloseLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseLog.Click
        ' The three close and discard handlers share CloseWorkbooks and differ only in the list
        ' and manager they pass, followed by the matching rebind.
        CloseWorkbooks(LogWorkbooksList, Main.LogWorkbooksManager)
        SetLogDataSource()
    End Sub

    Private Sub CloseWorkbook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseWorkbook.Click
        CloseWorkbooks(ComparisonReportList, Main.MachineToolWorkbooksManager)
        SetComparisonDataSource()
    End Sub

    Private Sub Discard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Discard.Click
        CloseWorkbooks(VerificationReportsList, Main.VerificationReportsManager)
        SetVerificationDataSource()
    End Sub

    Private Sub SaveLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveLog.Click
        Enabled = False

        For Each _workbook As ExcelWorkBookManager In LogWorkbooksList.SelectedItems
            ' The target is the folder prefix joined to the name without its extension, so a
            ' workbook whose FullName ends in Run.xlsx is saved as PostTestAutomationParentSlashed
            ' & "Run". A saved workbook stays open and listed.
            If _workbook.SaveAs(Main.PostTestAutomationParentSlashed & Path.GetFileNameWithoutExtension(_workbook.FullName)) Then
            Else

            End If
        Next

        Enabled = True
    End Sub

    Private Sub SaveWorkbook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveWorkbook.Click
        Enabled = False

        For Each _workbook As ExcelWorkBookManager In ComparisonReportList.SelectedItems
            If _workbook.SaveAs(PostTestUtilities.GetComparisonWorkbookName(_workbook.FullName)) Then
            Else

            End If
        Next

        Enabled = True
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim _selectedIndex As Integer = TabControl1.SelectedIndex

        ' Converts the page position into the fixed order. With the setting off, page 1 shows the
        ' log list, so 1 becomes 2 and case 2 runs.
        If _selectedIndex >= 1 AndAlso Not My.Settings.EnableZaldaNoGroupFunctions Then
            _selectedIndex += 1
        End If

        Select Case _selectedIndex
            Case 0
                ' The buttons are enabled whenever at least one item is selected, but activation
                ' happens only for a single selection.
                SaveWorkbook.Enabled = TryActivateWorkbookManager(ComparisonReportList, Main.MachineToolWorkbooksManager, AddressOf SetComparisonDataSource)
                CloseWorkbook.Enabled = SaveWorkbook.Enabled
            Case 1
                Accept.Enabled = TryActivateWorkbookManager(VerificationReportsList, Main.VerificationReportsManager, AddressOf SetVerificationDataSource)
                Discard.Enabled = Accept.Enabled
            Case 2
                SaveLog.Enabled = TryActivateWorkbookManager(LogWorkbooksList, Main.LogWorkbooksManager, AddressOf SetLogDataSource)
                CloseLog.Enabled = SaveLog.Enabled
        End Select
    End Sub

    Private Sub ComparisonReportList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComparisonReportList.SelectedIndexChanged
        SaveWorkbook.Enabled = TryActivateWorkbookManager(ComparisonReportList, Main.MachineToolWorkbooksManager, AddressOf SetComparisonDataSource)
        CloseWorkbook.Enabled = SaveWorkbook.Enabled
    End Sub

    Private Sub VerificationReportsList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificationReportsList.SelectedIndexChanged
        Accept.Enabled = TryActivateWorkbookManager(VerificationReportsList, Main.VerificationReportsManager, AddressOf SetVerificationDataSource)
        Discard.Enabled = Accept.Enabled
    End Sub

    Private Sub LogWorkbooksList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogWorkbooksList.SelectedIndexChanged
        SaveLog.Enabled = TryActivateWorkbookManager(LogWorkbooksList, Main.LogWorkbooksManager, AddressOf SetLogDataSource)
        CloseLog.Enabled = SaveLog.Enabled
    End Sub

    Private Sub CloseWorkbooks(ByVal sender As Object, ByVal workbooksManager As ExcelWorkbooksManager)
        Enabled = False

        ' The sender must be a ListBox, because the cast fails for anything else.
        For Each workbookManager As ExcelWorkBookManager In CType(sender, ListBox).SelectedItems
            ' A workbook that does not report OKToClose is skipped. A closed workbook is removed
            ' from its manager only after WorkbookWasClosed confirms it, and a failing Remove is
            ' ignored so the loop goes on.
            If workbookManager.OKToClose Then
                workbookManager.Close(False)
                If workbookManager.WorkbookWasClosed() Then
                    Try
                        workbooksManager.Remove(workbookManager)
                    Catch ex As Exception
                    End Try
                End If
            Else
            End If
        Next

        Enabled = True
    End Sub

    Private Sub SelectLastItem(ByVal listBox As ListBox)
        With listBox
            If .Items.Count > 0 Then
                ' Clearing first leaves only the last item selected, even in a multi-select list.
                .SelectedIndices.Clear()
                .SelectedIndex = .Items.Count - 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' tabIndex uses the fixed order. After the last item of that list is selected, the index is
    ''' shifted to a page position, so 2 becomes page 1 when the verification page has been removed.
    ''' </summary>
    Friend Sub SelectTab(ByVal tabIndex As Integer)
        Select Case tabIndex
            Case 0
                SelectLastItem(ComparisonReportList)
            Case 1
                SelectLastItem(VerificationReportsList)
            Case 2
                SelectLastItem(LogWorkbooksList)
        End Select

        If tabIndex >= 1 AndAlso Not My.Settings.EnableZaldaNoGroupFunctions Then
            tabIndex -= 1
        End If

        TabControl1.SelectTab(tabIndex)
    End Sub

    Private Sub SetComparisonDataSource()
        ' The list shows each workbook's Name, and the newest (last) entry is selected after
        ' binding.
        Main.SetDataSource(Main.MachineToolWorkbooksManager.ManagedWorkbooksBindable, ComparisonReportList, NameOf(ExcelWorkBookManager.Name))
        SelectLastItem(ComparisonReportList)
    End Sub

    Private Sub SetVerificationDataSource()
        Main.SetDataSource(Main.VerificationReportsManager.ManagedWorkbooksBindable, VerificationReportsList, NameOf(ExcelWorkBookManager.Name))
        SelectLastItem(VerificationReportsList)
    End Sub

    Private Sub SetLogDataSource()
        Main.SetDataSource(Main.LogWorkbooksManager.ManagedWorkbooksBindable, LogWorkbooksList, NameOf(ExcelWorkBookManager.Name))
        SelectLastItem(LogWorkbooksList)
    End Sub

    Friend Sub SetDataSources()
        SetComparisonDataSource()
        SetVerificationDataSource()
        SetLogDataSource()
    End Sub

    ''' <summary>
    ''' Activates the single selected workbook. If TryActivate returns False or throws, the workbook
    ''' is removed and its list is rebound through the delegate.
    ''' </summary>
    Private Function TryActivateWorkbookManager(ByVal listBox As ListBox, ByVal workBooksManager As ExcelWorkbooksManager, ByVal setDataSourceDelegate As SetDataSourceDelegate) As Boolean
        Dim selectedItems As ListBox.SelectedObjectCollection = listBox.SelectedItems

        If selectedItems.Count = 1 Then
            Dim workbookManager As ExcelWorkBookManager = CType(selectedItems.Item(0), ExcelWorkBookManager)

            Try
                If Not workbookManager.TryActivate() Then
                    TryRemoveWorkbookManager(listBox, workBooksManager, setDataSourceDelegate, workbookManager)
                End If
            Catch ex As Exception
                TryRemoveWorkbookManager(listBox, workBooksManager, setDataSourceDelegate, workbookManager)
            End Try
        End If

        ' selectedItems is the list's live collection, so after a removal and rebind the count
        ' reflects the new selection.
        Return selectedItems.Count > 0
    End Function

    Private Sub TryRemoveWorkbookManager(ByVal listBox As ListBox, ByVal workBooksManager As ExcelWorkbooksManager, ByVal setDataSourceDelegate As SetDataSourceDelegate, ByVal workBookManager As ExcelWorkBookManager)

        Try
            ' The list is rebound and redrawn only when Remove reports success. Any exception is
            ' swallowed, leaving the list as it was.
            If workBooksManager.Remove(workBookManager) Then
                setDataSourceDelegate.Invoke()
                listBox.Refresh()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
