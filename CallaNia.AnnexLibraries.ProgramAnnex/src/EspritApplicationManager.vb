Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class EspritApplicationManager

    ''' <summary>
    ''' ProgID passed to COM object creation whenever a new ESPRIT instance has to be started.
    ''' </summary>
    Private Const espritApplicationProgId As String = "Esprit.Application.20"

    Private Shared _EspritProcessName As String
    Protected Shared _EspritApplication As Esprit.Application
    Protected Shared lastDocumentTriedOpen As String

    ''' <summary>
    ''' Cached on first read. GetProcessesByName expects a name without extension, so a path ending
    ''' in "X.exe" becomes "X".
    ''' </summary>
    Private Shared ReadOnly Property EspritProcessName As String
        Get
            If _EspritProcessName Is Nothing Then
                _EspritProcessName = System.IO.Path.GetFileNameWithoutExtension(EspritRegistryUtilities.GetEspritExecutablePath())
            End If

            Return _EspritProcessName
        End Get
    End Property

    ''' <summary>
    ''' Holds only processes this class saw appear after it created an instance. ResetMyProcesses
    ''' kills these and no others.
    ''' </summary>
    Private Shared myEspritProcesses As New List(Of System.Diagnostics.Process)

    Private Shared myLoggerAddItem As LoggerAddItemDelegate

    ' Do not allow setting the ESPRIT Application; that should be done with a method.
    Public Shared ReadOnly Property EspritApplication As Esprit.Application
        Get
            ' Reading .Application rather than returning the field checks that the cached COM
            ' object still answers. A dead instance throws here and falls through to a restart.
            Try
                If _EspritApplication IsNot Nothing Then
                    Return _EspritApplication.Application
                End If
            Catch ex As Exception
                ' Might not be safe to access the application object, so continue ahead.
            End Try

            ' If we got this far, the current process is not available so there is no safe way to
            ' obtain the application. Remove any remaining open process allocated from this module:
            ResetMyProcesses()

            ' On success TryCreateObject has already stored the new instance in
            ' _EspritApplication.
            If StartNewEspritProcess() Then
                Return _EspritApplication.Application
            Else
                Throw New Exception("Unable to get or create Esprit.Application process.")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Clears the logger before detaching events. The ESPRIT application is neither quit nor killed
    ''' here.
    ''' </summary>
    Public Shared Sub Dispose()
        myEspritProcesses = New List(Of System.Diagnostics.Process)
        myLoggerAddItem = Nothing

        If _EspritApplication IsNot Nothing Then
            DisableLoggingEvents()
        End If
    End Sub

    ''' <summary>
    ''' The returned array holds every process with the ESPRIT name, including ones this class did
    ''' not start.
    ''' </summary>
    Public Shared Function EspritProcessIsRunning(Optional ByRef returnProcesses As System.Diagnostics.Process() = Nothing) As Boolean
        returnProcesses = System.Diagnostics.Process.GetProcessesByName(EspritProcessName)
        Return returnProcesses.Any
    End Function

    Public Shared Function GetEspritProcesses() As System.Diagnostics.Process()
        Return System.Diagnostics.Process.GetProcessesByName(EspritProcessName)
    End Function

    Public Shared Function GetCommandProcessingState() As Boolean
        ' Passing the field ByRef makes TryGetRunningApplication write its result straight into
        ' _EspritApplication. Attaching is only attempted when the field is Nothing.
        If _EspritApplication Is Nothing AndAlso TryGetRunningApplication(_EspritApplication) = False Then
            Return False
        End If

        Try
            Return _EspritApplication.CommandProcessingState
        Catch ex As Exception
            ' Can occur when the process is not shut down and the current instance pointed to by _EspritApplication is no longer valid.
            Return False
        End Try
    End Function

    Private Shared Sub LogMessage(message As String)

        ' Logger failures are swallowed so that a faulty logger can never break an ESPRIT event
        ' callback.
        Try
            If myLoggerAddItem IsNot Nothing Then
                myLoggerAddItem.Invoke(message)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Public Shared Sub MakeVisible(Optional espritApplication As Esprit.Application = Nothing)
        If espritApplication Is Nothing Then
            ' With no argument it falls back to the cached or running instance, and returns
            ' silently when neither exists.
            If _EspritApplication Is Nothing AndAlso TryGetRunningApplication(_EspritApplication) = False Then
                Return
            Else
                espritApplication = _EspritApplication
            End If
        End If

        Try
            espritApplication.Visible = True
        Catch ex As Exception
            ' Can occur when the process is not shut down and the current instance pointed to by _EspritApplication is no longer valid.
        End Try

    End Sub

    Private Shared Function ResetMyProcesses() As Integer
        ' Clear out all the processes that were created by this component and return the count from the kill attempt:

        If myEspritProcesses.Any = False Then
            ' Nothing was started here, so there is nothing to kill. Otherwise the count comes
            ' from TryKillProcesses.
            Return 0
        Else
            Return ProcessUtilities.TryKillProcesses(myEspritProcesses)
        End If

    End Function

    Private Shared Function StartNewEspritProcess() As Boolean
        ' Snapshot taken before creation so that processes appearing afterwards can be told apart.
        Dim preexistingEspritProcesses As System.Diagnostics.Process() = GetEspritProcesses()
        If ProcessUtilities.TryCreateObject(Of Esprit.Application)(espritApplicationProgId, _EspritApplication) = False Then
            Return False
        End If

        ' Make sure the new process is visible.
        MakeVisible()

        ' The process cannot be obtained from the application object, so check which processes
        ' came online after establishing this new ESPRIT instance and track those.

        Dim activeProcessesAfterNewInstance() As System.Diagnostics.Process = GetEspritProcesses()

        For Each postProcess In activeProcessesAfterNewInstance
            If preexistingEspritProcesses.Any(Function(preProcess) preProcess.Id = postProcess.Id) = False Then
                myEspritProcesses.Add(postProcess)
            End If
        Next

        ' Events are wired only when a logger was registered earlier. This lets StartLogging be
        ' called before the instance exists.
        If myLoggerAddItem IsNot Nothing Then EnableLoggingEvents()

        Return True
    End Function

    Public Shared Function StartLogging(loggerAddItemMethodDelegate As LoggerAddItemDelegate, Optional suppressMessageBoxes As Boolean = True) As Boolean
        ' The logger and the suppression flag are stored even when this returns False.
        ' StartNewEspritProcess enables the events later.
        myLoggerAddItem = loggerAddItemMethodDelegate

        _SuppressMessageBoxes = suppressMessageBoxes

        ' The logger method is stored as a delegate so it can be invoked later with each message.

        If _EspritApplication IsNot Nothing Then
            Return EnableLoggingEvents()

        Else
            Return False

        End If

    End Function

    Public Shared Sub StopLogging()
        myLoggerAddItem = Nothing

        If _EspritApplication IsNot Nothing Then
            DisableLoggingEvents()
        End If

    End Sub

    Public Shared Sub StopProcessing()
        ' OrElse here means the running application is looked up only when no instance is cached.
        ' Failures while stopping are ignored.
        If _EspritApplication IsNot Nothing OrElse TryGetRunningApplication(_EspritApplication) Then

            Try
                _EspritApplication.Processing = False
                _EspritApplication.CommandProcessingState = False

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Shared _SuppressMessageBoxes As Boolean
    Public Shared Property SuppressMessageBoxes As Boolean
        Get
            Return _SuppressMessageBoxes
        End Get
        Set(value As Boolean)
            _SuppressMessageBoxes = value
        End Set
    End Property

    Public Shared Function TryCloseDocument(Optional forceWithoutSaveOption As Boolean = False) As Boolean
        ' Setting Document.Saved = True allows the document to close without a save prompt.

        If _EspritApplication Is Nothing AndAlso TryGetRunningApplication(_EspritApplication) = False Then
            Return False
        End If

        Try

            ' The document is closed by removing all its windows. Success is judged afterwards by
            ' whether a document remains.
            Dim document As Esprit.Document = _EspritApplication.Document
            If document IsNot Nothing Then

                With document

                    ' Docs which were never saved can still give a prompt, so set them to saved
                    ' so that user is not asked if they want to save the doc.
                    If forceWithoutSaveOption Then
                        .Saved = True
                    End If

                    ' Loop from last to first to avoid shifting issues
                    With .Windows
                        ' Windows is 1-based and shrinks as items are removed, so removal runs
                        ' backwards. With 3 windows it removes 3, 2, then 1.
                        For i = .Count To 1 Step -1
                            .Remove(i)
                        Next
                    End With

                End With

            End If

            Return _EspritApplication.Document Is Nothing

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function TryGetActiveDocument(Optional ByRef returnDocument As Esprit.Document = Nothing) As Boolean
        returnDocument = Nothing

        Try
            ' This goes through the EspritApplication getter, which may start a new ESPRIT
            ' process. Its exception becomes False.
            returnDocument = EspritApplication.Document
        Catch ex As Exception
        End Try

        Return returnDocument IsNot Nothing
    End Function

    Public Shared Function TryGetApplication(Optional ByRef returnEspritApplication As Esprit.Application = Nothing) As Boolean
        returnEspritApplication = Nothing

        Try
            returnEspritApplication = EspritApplication
        Catch ex As Exception
        End Try

        Return returnEspritApplication IsNot Nothing
    End Function

    Public Shared Function TryGetRunningApplication(Optional ByRef returnEspritApplication As Esprit.Application = Nothing) As Boolean
        ' THIS COULD BE ANY PROCESS NOT CONTROLLED BY THIS CLASS

        If EspritProcessIsRunning() = False Then
            Return False
        End If

        Return TryGetApplication(returnEspritApplication)
    End Function

    Public Shared Function TryGetNewDocument(ByRef returnDocument As Esprit.Document, Optional showTemplateDialog As Boolean = False) As Boolean
        returnDocument = Nothing

        Try
            ' The saved state before New is needed to compare with the state after it.
            Dim lastSave As DocumentSavedState = GetSavedState()

            With EspritApplication
                ' Missing.Value leaves the optional COM argument omitted.
                .[New](System.Reflection.Missing.Value)

                ' 0 is DocumentSavedState.NotSaved, so this is True only when the document was
                ' unsaved both before and after New.
                Dim newFile As Boolean = ((lastSave = 0) AndAlso (GetSavedState() = DocumentSavedState.NotSaved))

                ' GetFullName may return Nothing when no application is available, and
                ' IsNullOrWhiteSpace treats that as empty.
                If String.IsNullOrWhiteSpace(GetFullName()) = False OrElse
                    newFile _
                    Then
                    Return False
                End If

                returnDocument = .Document
                MakeVisible(returnDocument.Application)
            End With
        Catch ex As Exception
        End Try

        Return returnDocument IsNot Nothing
    End Function

    Public Shared Function TryOpenDocument(path As String, Optional ByRef returnDocument As Esprit.Document = Nothing) As Boolean
        ' Recorded before the attempt, so it is kept even when Open throws.
        lastDocumentTriedOpen = path
        returnDocument = Nothing

        Try 'open the document
            returnDocument = EspritApplication.Open(path, System.Reflection.Missing.Value)
            MakeVisible(returnDocument.Application)

            ' For .esp files the opened document's path must also match the request, ignoring
            ' case. "C:\A.ESP" matches "c:\a.esp". Other extensions only need a document.
            If PathNameUtilities.HasExtension(path, ".esp") Then
                Return returnDocument IsNot Nothing AndAlso
                        returnDocument.DocumentProperties.Path.Equals(path, StringComparison.OrdinalIgnoreCase)
            End If

            Return returnDocument IsNot Nothing

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Sets the Document.Saved property to the provided argument
    '''		(providing saved = true will indicate to ESPRIT that the document is safe to
    '''		close or end without saving).
    '''	</summary>
    '''	<returns>True if both the assignment and readback of Document.Saved equal the saved argument, else False.</returns>
    Public Shared Function TrySetSaved(Optional saved As Boolean = True) As Boolean
        If _EspritApplication Is Nothing AndAlso TryGetRunningApplication(_EspritApplication) = False Then
            Return False
        End If

        Try
            With _EspritApplication
                If .Document IsNot Nothing Then

                    With .Document
                        .Saved = saved
                        ' The readback confirms that ESPRIT accepted the value.
                        Return .Saved = saved
                    End With
                Else
                    Return False
                End If

            End With

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Command to quit ESPRIT process, and close the processes started by this module.
    ''' </summary>
    ''' <param name="remainingProcessCount">Returns the count reported by the attempt to close the processes started by this module.</param>
    ''' <returns>True if the application quit or was not allocated; False if quitting the application failed.</returns>
    ''' <remarks></remarks>
    Public Shared Function TryQuit(Optional ByRef remainingProcessCount As Integer = 0) As Boolean
        ' Only a cached instance is quit; a running process is not looked up here.
        If _EspritApplication IsNot Nothing Then
            Try
                _EspritApplication.Quit()
            Catch ex As Exception
                ' Tracked processes are still killed when Quit fails.
                remainingProcessCount = ResetMyProcesses()
                Return False
            End Try
        End If

        remainingProcessCount = ResetMyProcesses()
        Return True

    End Function

#Region "Logger Section"
    Private Shared Sub _EspritApplication_OnError(ErrorCode As Integer, Description As String, ByRef bOverride As Boolean)
        LogMessage("ESPRIT Error: ErrorCode = " & ErrorCode & "; Description = " & Description)

        ' Change this parameter to fit your needs
        bOverride = SuppressMessageBoxes
    End Sub

    Private Shared Sub _EspritApplication_OnMessageBox(Description As String, ByRef bOverride As Boolean)
        LogMessage("ESPRIT Message: Description = " & Description)

        ' Change this parameter to fit your needs
        bOverride = SuppressMessageBoxes
    End Sub

    Public Delegate Sub LoggerAddItemDelegate(item As String)

#End Region

    ''' <summary>
    ''' -1 and 0 match Visual Basic True and False, the values Document.Saved yields.
    ''' </summary>
    Public Enum DocumentSavedState
        Saved = -1
        NotSaved = 0
        DocumentIsNull = 1
    End Enum

    ''' <summary>
    ''' Returns the full name of the active document.
    ''' </summary>
    ''' <returns>The full path and file name, String.Empty if no document is open or an exception occurs, or Nothing if no application is available.</returns>
    Public Shared Function GetFullName() As String
        If _EspritApplication Is Nothing AndAlso TryGetRunningApplication(_EspritApplication) = False Then
            Return Nothing
        End If

        Try
            With _EspritApplication
                If .Document IsNot Nothing Then
                    Return .Document.DocumentProperties.Path
                Else
                    Return String.Empty
                End If
            End With
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Shared Function GetSavedState() As DocumentSavedState
        ' Any failure to read the state is reported as DocumentIsNull.
        If _EspritApplication Is Nothing AndAlso TryGetRunningApplication(_EspritApplication) = False Then
            Return DocumentSavedState.DocumentIsNull
        End If

        Try
            With _EspritApplication
                If .Document Is Nothing Then
                    Return DocumentSavedState.DocumentIsNull
                ElseIf .Document.Saved Then
                    Return DocumentSavedState.Saved
                Else
                    Return DocumentSavedState.NotSaved
                End If
            End With
        Catch ex As Exception
            Return DocumentSavedState.DocumentIsNull
        End Try
    End Function


End Class
