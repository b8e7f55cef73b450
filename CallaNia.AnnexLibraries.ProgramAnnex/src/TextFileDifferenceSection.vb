' Describes a run of consecutive comparison lines that share one result code, through its start
' line, its end line, and an optional Excel range and color. The line numbers of both ends are
' copied into arrays when the section is constructed and when EndLine is set. The range text for
' each file is built lazily from those arrays and cached, so EndLine must be set before a range
' property is first read.
Imports Microsoft.Office.Interop.Excel
Public Class TextFileDifferenceSection
    Implements IDisposable

    <ComponentModel.Browsable(False)>
    <ComponentModel.ReadOnly(True)>
    Public Property Color As Color?

    <ComponentModel.Browsable(False)>
    Public Overridable ReadOnly Property LineComparisonResult As Integer = -1

    Private ReadOnly startLineNumbers() As Integer
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property StartLine As TextFileComparisonLine

    Private _EndLine As TextFileComparisonLine
    ''' <summary>
    ''' An element is set to -1 when the section holds no line of that file.
    ''' </summary>
    Private endLineNumbers() As Integer
    <ComponentModel.Browsable(False)>
    Public Property EndLine() As TextFileComparisonLine
        Get
            Return _EndLine
        End Get
        Set(value As TextFileComparisonLine)
            _EndLine = value
            With _EndLine
                endLineNumbers = {.File1LineNumber, .File2LineNumber}
                If StartLine IsNot Nothing Then
                    ' When the end line repeats the start's number for a file and that file's text
                    ' is Nothing, the section contains no line of that file, so its end is marked
                    ' -1 and its range reads "-".
                    If .File1LineNumber = StartLine.File1LineNumber AndAlso .File1Line Is Nothing Then
                        endLineNumbers(0) = -1
                    End If
                    If .File2LineNumber = StartLine.File2LineNumber AndAlso .File2Line Is Nothing Then
                        endLineNumbers(1) = -1
                    End If
                End If
            End With
        End Set
    End Property

    Private _File1LineRange As String
    <DisplayNameResource("File1Lines", False)>
    Public ReadOnly Property File1LineRange As String
        Get
            If _File1LineRange Is Nothing Then
                _File1LineRange = GetLineRange(0)
            End If
            Return _File1LineRange
        End Get
    End Property

    <DisplayNameResource("File1SectionFirstLine", False)>
    Public ReadOnly Property File1Line As String
        Get
            ' A section made with the parameterless constructor has no StartLine, so this throws.
            Return StartLine.File1Line
        End Get
    End Property

    Private _File2LineRange As String
    <DisplayNameResource("File2Lines", False)>
    Public ReadOnly Property File2LineRange As String
        Get
            If _File2LineRange Is Nothing Then
                _File2LineRange = GetLineRange(1)
            End If
            Return _File2LineRange
        End Get
    End Property

    <DisplayNameResource("File2SectionFirstLine", False)>
    Public ReadOnly Property File2Line As String
        Get
            Return StartLine.File2Line
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Range() As Range


    Sub New()
    End Sub

    Sub New(lineComparisonResult As Integer, startLine As TextFileComparisonLine)
        _LineComparisonResult = lineComparisonResult
        Me.StartLine = startLine
        With Me.StartLine
            startLineNumbers = {.File1LineNumber, .File2LineNumber}
        End With
    End Sub

    Private Function GetLineRange(index As Integer) As String
        ' For a start of 4, an end of 7 gives "4-7", an end of 4 gives "4", no end yet gives "4-",
        ' and an end marked -1 gives "-".
        If endLineNumbers Is Nothing OrElse endLineNumbers(index) >= startLineNumbers(index) Then
            Dim result As String = If(startLineNumbers(index) >= 0, startLineNumbers(index).ToString, String.Empty)
            If endLineNumbers IsNot Nothing Then
                If endLineNumbers(index) > startLineNumbers(index) Then
                    Return result & "-" & endLineNumbers(index).ToString
                Else
                    Return result
                End If
            Else
                Return result & "-"
            End If
        Else
            Return "-"
        End If

    End Function

    Private disposedValue As Boolean
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            ' Only the reference to the Excel range is dropped.
            Range = Nothing
        End If
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
