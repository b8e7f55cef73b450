' Wraps one Excel automation instance held by the ComApplicationManager base, attaching to a
' running Excel or starting one when the held reference is missing or cannot be used. Callers
' reach the instance through ExcelApplication, which recreates it when needed; the workbook
' helpers add or open workbooks and bring the window into view. SuspendScreenUpdating and
' ResumeScreenUpdating work as a pair: the first saves four application settings into shared
' fields, and the second restores them only while wasSuspended is set. TryQuit will not quit while
' workbooks are open, and Dispose calls it before releasing the COM reference.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel

Public Class ExcelApplicationManagerBase
    Inherits ComApplicationManager(Of Excel.Application)

    ''' <summary>
    ''' These snapshot fields are Shared, so every instance shares one saved state. Calling
    ''' SuspendScreenUpdating twice before resuming replaces the snapshot, and the resume then
    ''' restores the values seen by the second call.
    ''' </summary>
    Private Shared previousCalculation As Excel.XlCalculation

    Private Shared previousDisplayStatusBar As Boolean

    Private Shared previousEnableEvents As Boolean

    Private Shared previousScreenUpdating As Boolean

    ''' <summary>
    ''' True only between a completed SuspendScreenUpdating and the next ResumeScreenUpdating, so a
    ''' resume never restores values that were never captured.
    ''' </summary>
    Private Shared wasSuspended As Boolean

    Friend Sub New()
        MyBase.New("Excel.Application", "excel")
    End Sub

    Public ReadOnly Property ExcelApplication As Excel.Application
        Get
            ' Reading .Application goes through COM; if the held reference cannot act as
            ' Excel.Application, the InvalidCastException falls through to the restart path below.
            If _ManagedApplication IsNot Nothing Then
                Try
                    Return _ManagedApplication.Application

                Catch ex As InvalidCastException
                    'This catch exists due to the fact that certain computers do not respond
                    ' to an attempt at marshalling the Excel process in a normal way.
                    ' In such cases, we fall back to providing a new Excel process as the ActiveObject.
                End Try
            End If

            ' Reached when no instance is held or the held one failed; tracked processes are reset
            ' before a replacement is attached or created.
            ResetManagedProcesses()

            If StartNewExcelProcess() Then
                Return _ManagedApplication.Application
            Else
                ' StartNewExcelProcess returns False only when both attaching and creating fail.
                Throw New Exception("Unable to get or create Excel.Application process.")
            End If
        End Get
    End Property

    Public Overrides Sub Dispose()
        ' TryQuit leaves Excel running if any workbook is open, but the COM reference below is
        ' released either way.
        TryQuit()

        If _ManagedApplication IsNot Nothing AndAlso Marshal.IsComObject(_ManagedApplication) Then
            Marshal.FinalReleaseComObject(_ManagedApplication)
        End If
    End Sub

    Public Function GetVersion() As Double
        Try
            ' The catch rethrows with the original stack trace, so any failure, including an unset
            ' instance, reaches the caller.
            Return _ManagedApplication.Version

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function GetWorkbooksCount() As Integer
        ' -1 means no usable instance, which keeps it distinct from zero open workbooks.
        If _ManagedApplication Is Nothing Then
            Return -1
        End If

        Try
            Return _ManagedApplication.Workbooks.Count

        Catch ex As InvalidCastException
            'This catch exists due to the fact that certain computers do not respond
            ' to an attempt at marshalling the Excel process in a normal way.

            Return -1
        End Try
    End Function

    Public Sub HeedRemoteRequests()
        IgnoreRemoteRequests(False)
    End Sub

    Public Sub IgnoreRemoteRequests(Optional ignore As Boolean = True)
        If _ManagedApplication Is Nothing Then
            Exit Sub
        End If

        Try
            ' When True, Excel ignores requests from other applications, for example to open a
            ' file in this instance.
            _ManagedApplication.IgnoreRemoteRequests = ignore

        Catch ex As InvalidCastException
            'This catch exists due to the fact that certain computers do not respond
            ' to an attempt at marshalling the Excel process in a normal way.
        End Try
    End Sub

    Public Sub MakeVisible(Optional excelApplication As Excel.Application = Nothing)
        ' If both the argument and the managed instance are Nothing, the member access throws and
        ' the empty catch swallows it, so nothing happens.
        If excelApplication Is Nothing Then
            excelApplication = _ManagedApplication
        End If

        Try
            With excelApplication

                .Visible = True

                ' Only a minimized window is restored; a maximized window keeps its state.
                If .WindowState = Excel.XlWindowState.xlMinimized Then

                    .WindowState = Excel.XlWindowState.xlNormal
                End If
            End With

        Catch ex As Exception
            'Error Handling Code.
            'This code is deliberately empty.
        End Try
    End Sub

    Private Function StartNewExcelProcess() As Boolean
        Dim newExcel As Object = Nothing
        ' Snapshot taken before attaching, so the processes that Excel starts can be found
        ' afterwards by Id difference.
        Dim previousProcessList = GetProcesses()

        ' AndAlso short-circuits, so a running instance is preferred and a new one is created only
        ' when none can be attached.
        If Not ProcessUtilities.TryGetActiveObject(ApplicationProgId, newExcel) AndAlso
                Not ProcessUtilities.TryCreateObject(ApplicationProgId, newExcel) Then

            Return False
        End If

        _ManagedApplication = newExcel

        MakeVisible(_ManagedApplication)

        Dim currentProcessList = GetProcesses()

        ' Example: Ids before are {100} and after are {100, 240}, so only 240 is tracked.
        ' Attaching to an already running Excel usually adds nothing.
        For Each currentProcess In currentProcessList
            If Not previousProcessList.Any(Function(previousProcess) previousProcess.Id = currentProcess.Id) Then

                ManagedProcesses.Add(currentProcess)
            End If
        Next

        Return True
    End Function

    Public Sub ResumeScreenUpdating(Optional forceResume As Boolean = False)
        If _ManagedApplication Is Nothing Then
            Exit Sub
        End If

        Try
            With _ManagedApplication

                ' Without a prior suspend there is no snapshot to restore, so only forceResume has
                ' any effect.
                If wasSuspended Then

                    .Calculation = previousCalculation
                    .DisplayStatusBar = previousDisplayStatusBar
                    .EnableEvents = previousEnableEvents

                    ' forceResume turns screen updating on even if it was off before the suspend.
                    If forceResume Then

                        .ScreenUpdating = True

                    Else

                        .ScreenUpdating = previousScreenUpdating
                    End If

                    ' Cleared so that a second resume does not reapply the old snapshot.
                    wasSuspended = False

                ElseIf forceResume Then

                    .ScreenUpdating = True
                End If
            End With

        Catch ex As Exception
            'Error Handling Code.
            'This code is deliberately empty.
        End Try
    End Sub

    Public Sub SuspendScreenUpdating()
        If _ManagedApplication Is Nothing Then
            Exit Sub
        End If

        Try
            With _ManagedApplication
                ' If any read or write below throws, wasSuspended stays False, and a later resume
                ' will not undo the partial changes.
                previousCalculation = .Calculation
                previousDisplayStatusBar = .DisplayStatusBar
                previousEnableEvents = .EnableEvents
                previousScreenUpdating = .ScreenUpdating

                .Calculation = Excel.XlCalculation.xlCalculationManual
                .DisplayStatusBar = False
                .EnableEvents = False
                .ScreenUpdating = False

                wasSuspended = True
            End With

        Catch ex As Exception
            'Error Handling Code.
            'This code is deliberately empty.
        End Try
    End Sub

    Public Function TryGetNewWorkbook(ByRef returnWorkbook As Excel.Workbook, Optional worksheetCount As Integer = 1) As Boolean
        returnWorkbook = Nothing
        Try
            returnWorkbook = ExcelApplication.Workbooks.Add()

            ExcelUtilities.SetWorksheetCount(returnWorkbook, worksheetCount)

            MakeVisible(returnWorkbook.Application)

        Catch ex As COMException
            'Might have failed a VBA project condieration.
            'Try one more time using the en-US culture.

            With Threading.Thread.CurrentThread
                ' On a COMException the whole add is retried once under
                ' ResourcesUtilities.DefaultCulture.
                Dim previousCulture = .CurrentCulture

                .CurrentCulture = ResourcesUtilities.DefaultCulture

                Try
                    returnWorkbook = ExcelApplication.Workbooks.Add()

                    ExcelUtilities.SetWorksheetCount(returnWorkbook, worksheetCount)

                    MakeVisible(returnWorkbook.Application)

                Catch ex2 As Exception

                    'Error Handling Code.
                    'This code is deliberately empty.
                End Try

                ' Restored whether or not the retry worked, because the inner catch swallows every
                ' exception.
                .CurrentCulture = previousCulture
            End With

        Catch ex As Exception
            'Error Handling Code.
            'This code is deliberately empty.
        End Try

        ' Success means only that a workbook object was obtained; if Add worked but a later step
        ' threw, the workbook is still returned with True.
        Return returnWorkbook IsNot Nothing
    End Function

    Public Function TryOpenXls(path As String, ByRef returnWorkbook As Excel.Workbook) As Boolean
        returnWorkbook = Nothing

        Try
            returnWorkbook = ExcelApplication.Workbooks.Open(path)

            MakeVisible(returnWorkbook.Application)

        Catch ex As Exception
            'Error Handling Code.
            'This code is deliberately empty.
        End Try

        Return returnWorkbook IsNot Nothing
    End Function

    Public Function TryQuit(Optional ByRef remainingOpenWorkbooks As Integer = 0,
                            Optional ByRef remainingProcessCount As Integer = 0) As Boolean

        If _ManagedApplication IsNot Nothing Then

            Try
                With _ManagedApplication
                    ' Example: 2 open workbooks and 1 tracked process give remainingOpenWorkbooks
                    ' 2, remainingProcessCount 1, and False, with Excel left running.
                    If .Workbooks.Count > 0 Then
                        remainingOpenWorkbooks = .Workbooks.Count

                        remainingProcessCount = ManagedProcesses.Count

                        Return False

                    Else

                        .Quit()
                    End If
                End With

            Catch ex As Exception
                ' A failed Quit still resets the tracked processes, but the result is False.
                remainingProcessCount = ResetManagedProcesses()

                Return False
            End Try
        End If

        ' remainingOpenWorkbooks keeps its incoming value on this path; only the process count is
        ' set.
        remainingProcessCount = ResetManagedProcesses()

        Return True
    End Function
End Class
