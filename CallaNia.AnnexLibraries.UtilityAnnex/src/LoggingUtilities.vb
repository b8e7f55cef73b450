Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.Logging

''' <summary>
''' Static helpers for a Microsoft.VisualBasic.Logging.Log: reset, open, filter, and record
''' exceptions with call details.
''' </summary>
Public Class LoggingUtilities

#Region "Events, Enums, and Others"

#End Region
#Region "Public Interfaces"

#End Region
#Region "Private Implementation"
    Private Const assignmentOperator As String = ":="
    Private Const closeParenthesis As String = ")"
    Private Const comma As Char = ","c
    Private Const dot As Char = "."c
    Private Const openParenthesis As String = "("
#End Region
#Region "Public Implementation"

    ''' <summary>
    ''' Only Nothing gets the default message of the current local time plus "Log Reset". An empty
    ''' string is written as is.
    ''' </summary>
    Public Shared Sub ClearLog(ByVal log As Log, Optional ByVal resetMessage As String = Nothing)
        If resetMessage Is Nothing Then
            resetMessage = Now & ": Log Reset"
        End If

        With log.DefaultFileLogWriter
            ' Turning Append off makes the reset entry overwrite the file. Append is always left
            ' True afterwards, whatever it was before.
            .Append = False
            log.WriteEntry(resetMessage)
            .Append = True
        End With
    End Sub

    Public Shared Sub Open(ByVal log As Log)
        ' Flush first so buffered entries are in the file before the associated program opens it.
        log.DefaultFileLogWriter.Flush()
        System.Diagnostics.Process.Start(log.DefaultFileLogWriter.FullLogFileName)
    End Sub

    ''' <summary>
    ''' Arguments alternate name, value. ("Load", "id", 5, "mode", "x") gives "Load(id:=5,mode:=x)".
    ''' An empty array gives "Load()". A trailing name without a value is ignored.
    ''' </summary>
    Public Shared Function FormatAdditionalInfo(ByVal procedureName As String, ByVal ParamArray argumentNamesAndValues() As Object) As String
        Dim returnValue As String = procedureName & "("
        For counter As Integer = 1 To argumentNamesAndValues.GetUpperBound(0) Step 2
            Try
                returnValue &= argumentNamesAndValues(counter - 1).ToString
                returnValue &= assignmentOperator
                returnValue &= argumentNamesAndValues(counter).ToString
            Catch ex As Exception
            End Try
            returnValue &= ","
        Next
        ' TrimEnd strips every trailing comma, including any that end the last value's text.
        Return returnValue.TrimEnd(","c) & ")"
    End Function

    ''' <summary>
    ''' Names are matched to values by position. For a method Save(path, force) in App.exe, called
    ''' with ("a.txt", True), this gives "App.exe.Save(path:=a.txt,force:=True)". Values beyond the
    ''' parameter count add empty segments.
    ''' </summary>
    Public Shared Function FormatAdditionalInfo(ByVal methodBase As MethodBase, ByVal ParamArray argumentValues() As Object) As String
        With methodBase
            Dim returnValue As String = .Module.Name & "." & .Name & "("

            Dim argumentDetails() As ParameterInfo = .GetParameters

            For counter As Integer = 0 To argumentValues.GetUpperBound(0)
                Try
                    returnValue &= argumentDetails(counter).Name
                    returnValue &= assignmentOperator
                    returnValue &= argumentValues(counter).ToString
                Catch ex As Exception
                End Try
                returnValue &= ","
            Next
            Return returnValue.TrimEnd(","c) & ")"
        End With
    End Function

    ''' <summary>
    ''' Returns the filter being replaced, so the caller can restore it. The default Warning level
    ''' passes warnings, errors and critical entries.
    ''' </summary>
    Public Shared Function SetFilter(ByVal log As Log, Optional ByVal level As SourceLevels = SourceLevels.Warning) As TraceFilter
        Dim returnFilter = log.DefaultFileLogWriter.Filter
        log.DefaultFileLogWriter.Filter = New Diagnostics.EventTypeFilter(level)
        Return returnFilter
    End Function


    ' Summary:
    '     Writes the value of the error and an additional info to the log. Messages are written
    '     even if Off is specified.
    ' Parameters:
    ' exception:
    '     The error to write to the log.
    ' severity:
    '     A value of the TraceEventType enumeration.
    ' procedureName:
    '     The name of the procedure raising the exception.
    ' argumentNamesAndValues:
    '     An array of arguments and values passed to the procedure raising the exception.
    Public Shared Sub WriteException(ByVal log As Log, ByVal exception As Exception, ByVal severity As TraceEventType, ByVal procedureName As String, ByVal ParamArray argumentNamesAndValues() As Object)
        log.WriteException(exception, severity, FormatAdditionalInfo(procedureName, argumentNamesAndValues))
    End Sub

    Public Shared Sub WriteException(ByVal log As Log, ByVal exception As Exception, ByVal severity As TraceEventType, ByVal methodBase As MethodBase, ByVal ParamArray argumentValues() As Object)
        log.WriteException(exception, severity, FormatAdditionalInfo(methodBase, argumentValues))
    End Sub

    ''' <summary>
    ''' Each line becomes a separate entry. The reader is disposed here, so the caller must not use
    ''' it afterwards.
    ''' </summary>
    Public Shared Sub WriteStream(ByVal log As Log, ByVal streamReader As StreamReader)
        Using streamReader
            With streamReader
                Do Until .EndOfStream
                    log.WriteEntry(.ReadLine)
                Loop
            End With
        End Using
    End Sub

#End Region

End Class
''' <summary>
''' Module-level forwarders to LoggingUtilities with identical behavior.
''' </summary>
Public Module LoggingExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Sub Clear(ByVal log As Log, Optional ByVal resetMessage As String = Nothing)
        LoggingUtilities.ClearLog(log, resetMessage)
    End Sub

    Public Sub Open(ByVal log As Log)
        LoggingUtilities.Open(log)
    End Sub

    Public Function SetFilter(ByVal log As Log, Optional ByVal level As SourceLevels = SourceLevels.Warning) As TraceFilter
        Return LoggingUtilities.SetFilter(log, level)
    End Function

    ' Summary:
    '     Writes the value of the error and an additional info to the log. Messages are written
    '     even if Off is specified.
    ' Parameters:
    ' exception:
    '     The error to write to the log.
    ' severity:
    '     A value of the TraceEventType enumeration.
    ' procedureName:
    '     The name of the procedure raising the exception.
    ' argumentNamesAndValues:
    '     An array of arguments and values passed to the procedure raising the exception.
    Public Sub WriteException(ByVal log As Log, ByVal exception As Exception, ByVal severity As TraceEventType, ByVal procedureName As String, ByVal ParamArray argumentNamesAndValues() As Object)
        log.WriteException(exception, severity, LoggingUtilities.FormatAdditionalInfo(procedureName, argumentNamesAndValues))
    End Sub

    Public Sub WriteException(ByVal log As Log, ByVal exception As Exception, ByVal severity As TraceEventType, ByVal methodBase As MethodBase, ByVal ParamArray argumentValues() As Object)
        log.WriteException(exception, severity, LoggingUtilities.FormatAdditionalInfo(methodBase, argumentValues))
    End Sub

    Public Sub WriteStream(ByVal log As Log, ByVal streamReader As StreamReader)
        LoggingUtilities.WriteStream(log, streamReader)
    End Sub

End Module
