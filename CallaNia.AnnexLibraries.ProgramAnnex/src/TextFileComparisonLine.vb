' Holds one compared pair of lines with their one-based line numbers and an integer result code,
' and formats that pair as a CSV row.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Public Class TextFileComparisonLine

    Public ReadOnly Property File1Line As String
    Public ReadOnly Property File1LineNumber As Integer
    Public ReadOnly Property File2Line As String
    Public ReadOnly Property File2LineNumber As Integer

    ''' <summary>
    ''' The -1 default marks an unset code; the parameterless constructor leaves it in place for
    ''' placeholder lines.
    ''' </summary>
    Private _LineComparisonResult As Integer = -1
    Public Overridable ReadOnly Property LineComparisonResult As Integer
        Get
            Return _LineComparisonResult
        End Get
    End Property

    Sub New()
    End Sub

    Sub New(lineIndex() As Integer, file1Line As String, file2Line As String, lineComparisonResult As Integer)
        ' The index pair is zero-based, so {0, 4} gives line numbers 1 and 5.
        _File1LineNumber = lineIndex(0) + 1
        _File2LineNumber = lineIndex(1) + 1
        _File1Line = file1Line
        _File2Line = file2Line
        Me._LineComparisonResult = lineComparisonResult
    End Sub

    Public Overloads Function ToString(Optional resultDescriptions() As String = Nothing) As String
        If resultDescriptions Is Nothing Then
            resultDescriptions = TextFileComparisonResults.ResultDescriptions
        End If
        Dim result As String = StringUtilities.CsvEncode(File1Line) & "," & StringUtilities.CsvEncode(File2Line)
        ' A code outside the description table, such as -1, makes the lookup throw, and the raw
        ' number is written instead.
        Try
            Return result & "," & resultDescriptions(Me._LineComparisonResult)
        Catch ex As Exception
            Return result & "," & Me._LineComparisonResult
        End Try
    End Function

End Class
