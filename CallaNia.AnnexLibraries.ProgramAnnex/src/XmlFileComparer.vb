Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class XmlFileComparer
    Inherits TextFileComparer

    ''' <summary> Returns the results of comparing file1 with file2. </summary>
    Public Overloads Function Compare(file1 As String, file2 As String) As ITextFileComparisonResults
        'Read the files.
        rawData(0) = UtilityAnnex.FileUtilities.ReadXmlFile(file1, 4)
        rawData(1) = UtilityAnnex.FileUtilities.ReadXmlFile(file2, 4)

        ' Shares rawData's array, so lines are matched exactly as read.
        testData = rawData

        results = New TextFileComparisonResults(file1, file2, rawData(0).Count, rawData(1).Count, -1)

        ' This overload always takes the path that compares blank lines.
        Return Compare()
    End Function
End Class
