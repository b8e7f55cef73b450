' Keeps a registry of ExcelWorkBookManager objects keyed by workbook FullName and sorted by that
' key. Adding a workbook whose path is already registered disposes and replaces the earlier
' manager. TryGetNewWorkbookManager picks a free .xlsx path, gets a new workbook from the shared
' application manager, saves it there and registers it.
Imports Microsoft.Office.Interop

Public Class ExcelWorkbooksManager
    Private _ManagedWorkbooks As New SortedDictionary(Of String, ExcelWorkBookManager)

    Public ReadOnly Property ManagedWorkbooksBindable As ComponentModel.BindingList(Of ExcelWorkBookManager)
        Get
            ' Each read builds a new BindingList from a snapshot of the values, so changes to the
            ' list do not reach the registry.
            Return New ComponentModel.BindingList(Of ExcelWorkBookManager)(ManagedWorkbooks.Values.ToList)
        End Get
    End Property

    Private ReadOnly Property ManagedWorkbooks As SortedDictionary(Of String, ExcelWorkBookManager)
        Get
            Return _ManagedWorkbooks
        End Get
    End Property

    Public Sub Add(workbookManager As ExcelWorkBookManager)
        ' Dictionary Add throws ArgumentException on a duplicate FullName, unlike the workbook
        ' overload, which replaces.
        _ManagedWorkbooks.Add(workbookManager.FullName, workbookManager)
    End Sub

    Public Function Add(workbook As Excel.Workbook) As ExcelWorkBookManager
        Dim newWorkbookManager As New ExcelWorkBookManager(workbook)

        With _ManagedWorkbooks
            Dim currentWorkbookManager As ExcelWorkBookManager = Nothing

            ' The replaced manager is disposed, which releases its COM workbook reference.
            If .TryGetValue(newWorkbookManager.FullName, currentWorkbookManager) Then
                currentWorkbookManager.Dispose()

                .Remove(newWorkbookManager.FullName)
            End If

            .Add(newWorkbookManager.FullName, newWorkbookManager)
        End With

        Return newWorkbookManager
    End Function

    Public Function Remove(workbookManager As ExcelWorkBookManager) As Boolean
        ' Using disposes the manager even when it was not registered, in which case Remove returns
        ' False.
        Using workbookManager
            Return _ManagedWorkbooks.Remove(workbookManager.FullName)

        End Using
    End Function

    Public Function TryGetNewWorkbookManager(folder As String, baseName As String, ByRef returnWorkbookManager As ExcelWorkBookManager) As Boolean
        returnWorkbookManager = Nothing

        ' folder is joined directly, so it needs a trailing separator: "C:\out\" and "Report" give
        ' "C:\out\Report.xlsx".
        Dim fullName As String = folder & baseName & ".xlsx"
        Dim dupeCounter As Integer = 0

        If IO.File.Exists(fullName) Then
            If Not UtilityAnnex.FileUtilities.TryDeleteFile(fullName) Then

                Dim dupeFormat As String = folder & baseName & "({0}).xlsx"

                ' If Report.xlsx cannot be deleted, the loop tries Report(1).xlsx, Report(2).xlsx
                ' and so on until a name is absent or deletable.
                Do
                    dupeCounter += 1

                    fullName = String.Format(dupeFormat, dupeCounter)
                Loop Until Not IO.File.Exists(fullName) OrElse UtilityAnnex.FileUtilities.TryDeleteFile(fullName)
            End If
        End If

        Dim returnWorkbook As Excel.Workbook = Nothing

        If ExcelApplicationManagerProvider.ExcelApplicationManager.TryGetNewWorkbook(returnWorkbook) Then
            ' The workbook is registered only after SaveAs, so its key is the saved path. If
            ' SaveAs fails, the new workbook is closed without saving and left unregistered.
            If ExcelUtilities.SaveAs(returnWorkbook, fullName) Then

                returnWorkbookManager = Add(returnWorkbook)

                ' Add always returns a manager, so this path returns True.
                Return returnWorkbookManager IsNot Nothing
            Else
                returnWorkbook.Close(False)
            End If
        End If

        Return False
    End Function
End Class
