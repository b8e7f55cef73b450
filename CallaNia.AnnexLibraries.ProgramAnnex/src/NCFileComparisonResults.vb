' Specializes the text comparison results for NC code. It supplies its own table of result
' descriptions and sizes the per-result counts from the last index of the NcCodeComparisonResult
' enumeration.
Imports System.ComponentModel

Public Class NCFileComparisonResults
    Inherits TextFileComparisonResults

    ''' <summary>
    ''' Shadows hides the base table only for code that names this class, so callers of
    ''' TextFileComparisonLine.ToString must pass this table explicitly to get these labels.
    ''' </summary>
    Private Shadows Shared _ResultDescriptions() As String = {String.Empty, "Cosmetic Change", "Block Added", "Block Deleted",
                                                             "Blocks Swapped", "Single Block Changed", "Section Changed", "Feed/Speed Change"}
    <ComponentModel.Browsable(False)>
    Public Overloads Shared Property ResultDescriptions() As String()
        Get
            Return _ResultDescriptions
        End Get
        Set(value As String())
            If value.GetUpperBound(0) = _ResultDescriptions.GetUpperBound(0) Then
                _ResultDescriptions = value
            End If
        End Set
    End Property

    Public Sub New(file1Path As String, file2Path As String, file1LineCount As Integer, file2LineCount As Integer)
        MyBase.New(file1Path, file2Path, file1LineCount, file2LineCount, [Enum].GetValues(GetType(NcCodeComparisonResult)).GetUpperBound(0))
    End Sub

End Class
