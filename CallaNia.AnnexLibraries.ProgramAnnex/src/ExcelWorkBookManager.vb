Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Partial Public Class ExcelWorkBookManager
    Implements IDisposable

    Public Enum NewWorksheetPosition
        InsertAtBeginning
        InsertAtEnd
        ''' <summary>
        ''' Scanning from the last sheet, the new sheet goes after the first sheet whose name
        ''' sorts below it under culture-aware String.Compare. If no sheet does, it goes first.
        ''' </summary>
        SortAscending
    End Enum

    ''' <summary>
    ''' Starts False, so the BeforeClose handler cancels every close until a caller opts in.
    ''' </summary>
    Private _OKToClose As Boolean = False

    Private _Workbook As Excel.Workbook

    ''' <summary>
    ''' Captured in the constructor, so FullName and Name still answer after the workbook closes
    ''' and COM calls on it throw.
    ''' </summary>
    Private ReadOnly _FullName As String

    Private ReadOnly _Name As String

    Public Property OKToClose As Boolean
        Get
            Return _OKToClose
        End Get
        Set(value As Boolean)
            _OKToClose = value
        End Set
    End Property

    Public ReadOnly Property FullName As String
        Get
            Try
                Return _Workbook.FullName

            Catch ex As Exception
                Return _FullName

            End Try
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Try
                Return _Workbook.Name

            Catch ex As Exception
                Return _Name

            End Try
        End Get
    End Property

    ''' <summary>
    ''' Any exception, including one from a Nothing workbook, is read as the workbook being
    ''' closed.
    ''' </summary>
    Public Function WorkbookStillOpen() As Boolean
        Try
            Return _Workbook.Application IsNot Nothing

        Catch ex As Exception
            Return False

        End Try
    End Function

    Public Function WorkbookWasClosed() As Boolean
        Return Not WorkbookStillOpen()
    End Function

    Public Function Close(Optional force As Boolean = False) As Boolean
        If _Workbook Is Nothing Then
            Return False
        End If

        Try
            ' Without OKToClose or force this closes nothing yet still returns True. Unsaved
            ' changes are always discarded.
            If OKToClose OrElse force Then

                _Workbook.Close(SaveChanges:=Excel.XlSaveAction.xlDoNotSaveChanges)
            End If

        Catch

            Return False

        End Try

        Return True
    End Function

    Public Sub DeleteEmptyWorksheets()
        ExcelUtilities.DeleteEmptyWorksheets(_Workbook)
    End Sub

    Public Function Save() As Boolean
        If _Workbook Is Nothing Then
            Return False
        End If

        Try
            ' Stops the Compatibility Checker from running during the save.
            _Workbook.CheckCompatibility = False
            _Workbook.Save()

        Catch

            Return False

        End Try

        Return True
    End Function

    Public Function SaveAs(path As String) As Boolean
        If _Workbook Is Nothing Then
            Return False
        End If

        Return ExcelUtilities.SaveAs(_Workbook, path)
    End Function

    Public Function TryActivate() As Boolean
        Try
            _Workbook.Activate()

        Catch ex As Exception
            Return False

        End Try

        Return True
    End Function

    Public Function TryGetWorkbook(ByRef returnWorkbook As Excel.Workbook, Optional returnNewIfNeeded As Boolean = True) As Boolean
        'Note: When returnNewIfNeeded is True, this gets a newly created Workbook
        ' in a new Excel Process (which bodes poorly for the wisdom of creating
        ' multiple instances of this object within a single program).

        If WorkbookStillOpen() Then
            returnWorkbook = _Workbook

            Return True

        ElseIf returnNewIfNeeded Then

            ' Replaces _Workbook with a new workbook. The captured _FullName and _Name keep
            ' the constructor's values.
            If ExcelApplicationManagerProvider.ExcelApplicationManager.TryGetNewWorkbook(_Workbook) Then
                returnWorkbook = _Workbook

                Return True

            Else
                Return False

            End If

        Else
            'Then we're not allowed to issue a new Workbook.

            Return False

        End If
    End Function

    ''' <summary>
    ''' worksheetName receives the final sheet name. This can differ from the request when the
    ''' rename fails or the name is blank.
    ''' </summary>
    Public Function TryGetNewWorksheet(ByRef returnWorksheet As Excel.Worksheet,
                                       Optional ByRef worksheetName As String = Nothing,
                                       Optional newWorksheetPosition As NewWorksheetPosition = NewWorksheetPosition.InsertAtBeginning) As Boolean

        returnWorksheet = Nothing

        Try
            If _Workbook.Application Is Nothing Then
                Exit Function
            End If

            With _Workbook.Worksheets
                ' Worksheets.Add inserts before the active sheet, so every branch below moves
                ' the sheet explicitly.
                returnWorksheet = .Add()

                If Not String.IsNullOrWhiteSpace(worksheetName) Then

                    ExcelUtilities.TryRenameWorksheet(returnWorksheet, worksheetName)
                End If

                worksheetName = returnWorksheet.Name

                Select Case newWorksheetPosition
                    Case NewWorksheetPosition.InsertAtBeginning
                        'Place this new sheet as first in the workbook.

                        returnWorksheet.Move(Before:=.Item(1))

                    Case NewWorksheetPosition.SortAscending
                        'Iteratively look for this new sheet's name in ascending alphabetical order.
                        'When it is greater than the previous sheet, insert it after that worksheet.

                        Dim wasSorted As Boolean = False

                        If newWorksheetPosition = NewWorksheetPosition.SortAscending Then
                            ' Example: with sheets A, C, E and a new sheet D, the scan passes
                            ' E, stops at C and moves D after it. The new sheet's own index is
                            ' skipped.
                            For sheetIdx = .Count To 1 Step -1
                                If sheetIdx <> returnWorksheet.Index Then
                                    Dim currentSheet As Excel.Worksheet = .Item(sheetIdx)

                                    If String.Compare(worksheetName, currentSheet.Name) > 0 Then
                                        returnWorksheet.Move(After:=currentSheet)

                                        wasSorted = True

                                        Exit For

                                    End If
                                End If
                            Next
                        End If

                        If Not wasSorted Then
                            'Place this new sheet as first in the workbook.

                            returnWorksheet.Move(Before:=.Item(1))
                        End If

                    Case Else
                        'Place the new sheet as last in the workbook.

                        returnWorksheet.Move(After:=.Item(.Count))

                End Select
            End With

        Catch ex As Exception
            'Error Handling Code.
            'This code is deliberately empty.
        End Try

        Return returnWorksheet IsNot Nothing
    End Function

    Public Function TryGetWorksheet(worksheetName As String,
                                    ByRef returnWorksheet As Excel.Worksheet,
                                    Optional returnNewIfNeeded As Boolean = True,
                                    Optional newWorksheetPosition As NewWorksheetPosition = NewWorksheetPosition.InsertAtBeginning) As Boolean

        returnWorksheet = Nothing

        Try
            ' A missing name throws. That is swallowed, leaving returnWorksheet Nothing.
            returnWorksheet = _Workbook.Worksheets(worksheetName)

        Catch ex As Exception
            'Error Handling Code.
            'This code is deliberately empty.
        End Try

        If returnWorksheet IsNot Nothing Then
            Return True

        ElseIf returnNewIfNeeded Then
            Return TryGetNewWorksheet(returnWorksheet, worksheetName, newWorksheetPosition)

        Else
            Return False

        End If
    End Function

    ''' <summary>
    ''' Construction fails for a Nothing workbook, because reading FullName throws even if
    ''' adding the handlers does not.
    ''' </summary>
    Public Sub New(workbook As Excel.Workbook)
        _Workbook = workbook

        TryAddHandlers()

        _FullName = workbook.FullName

        _Name = workbook.Name
    End Sub

    Private Sub _Workbook_BeforeClose(ByRef Cancel As Boolean)

        ' Cancels any close that raises this event while OKToClose is False, whether the close
        ' comes from the user or from code.
        If Not OKToClose Then
            'Then prevent the user from manually closeing the Excel workbook.
            'Presumably, we are closing the Excel workbook programmatically,
            ' and doing that knowingly.

            Cancel = True
        End If
    End Sub

#Region "IDisposable Support"

    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(disposing As Boolean)

        If Not Me.disposedValue Then
            ' Handlers are removed before the COM object is released.
            TryRemoveHandlers()

            If _Workbook IsNot Nothing AndAlso Marshal.IsComObject(_Workbook) Then
                Marshal.FinalReleaseComObject(_Workbook)
            End If
        End If

        ' After the first call, later calls neither remove handlers nor release again.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)

        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
