Imports System.IO
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports Xunit

''' <summary>
''' The text, CL, NC and XML comparers on files made here: the difference sections they report.
''' </summary>
Public Class FileComparisonTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder, because xUnit makes a new instance for every test. Dispose
    ''' deletes the folder and everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "ProgramAnnexTests" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Writes each line followed by a line break and returns the full path for the comparers.
    ''' </summary>
    Private Function MakeFile(name As String, ParamArray lines() As String) As String
        Dim filePath As String = Path.Combine(folder, name)
        File.WriteAllLines(filePath, lines)
        Return filePath
    End Function

    ''' <summary>
    ''' Turns the sections into their integer result codes in order, so they can be compared with
    ''' enum values cast to Integer.
    ''' </summary>
    Private Shared Function SectionResults(results As ITextFileComparisonResults) As Integer()
        Return results.Sections.Select(Function(section) section.LineComparisonResult).ToArray()
    End Function

    <Fact>
    Public Sub TextComparer_ReportsAChangedLineAndAnAddedLineAsSections()
        Dim file1 As String = MakeFile("a.txt", "alpha", "beta", "gamma", "delta", "epsilon", "zeta")
        Dim file2 As String = MakeFile("b.txt", "alpha", "beta 2", "gamma", "delta", "inserted", "epsilon", "zeta")

        Dim results As ITextFileComparisonResults = New TextFileComparer().Compare(file1, file2)

        Assert.Equal({TextFileLineComparisonResult.LinesIdentical, TextFileLineComparisonResult.SingleLineChanged, TextFileLineComparisonResult.LinesIdentical,
                      TextFileLineComparisonResult.LineAdded, TextFileLineComparisonResult.LinesIdentical}.Cast(Of Integer), SectionResults(results))
        Assert.Equal("2", results.Sections(1).File1LineRange)
        Assert.Equal("5", results.Sections(3).File2LineRange)
        Assert.Equal("-", results.Sections(3).File1LineRange)
        Assert.Equal(2, results.NonCosmeticChangeCount)
        Assert.True(results.FilesDiffer)
    End Sub

    <Fact>
    Public Sub TextComparer_IdenticalFilesHaveNoDifference()
        ' The three matching lines count as 3, so GetDifferenceCount counts lines, not sections.
        Dim file1 As String = MakeFile("a.txt", "one", "two", "three")
        Dim file2 As String = MakeFile("b.txt", "one", "two", "three")

        Dim results As ITextFileComparisonResults = New TextFileComparer().Compare(file1, file2)

        Assert.True(results.FilesAreIdentical)
        Assert.Equal(0, results.NonCosmeticChangeCount)
        Assert.Equal(3, results.GetDifferenceCount(TextFileLineComparisonResult.LinesIdentical))
    End Sub

    <Fact>
    Public Sub TextComparer_ComparesToTheEndWhenOneFileReachesItsLastLineFirst()
        ' In the first pair, file 1 ends after three lines, yet all five of file 2's lines still
        ' appear. In the second pair, omega matches again after differing middle lines, and
        ' "added" follows it. Lines that exist only in the first file have no file 2 line, and
        ' Where drops them.
        Dim shortFile As String = MakeFile("a.txt", "alpha", "beta", "gamma")
        Dim longFile As String = MakeFile("b.txt", "alpha", "beta", "other", "added 1", "added 2")
        Dim lastMatches As String = MakeFile("c.txt", "alpha", "one", "two", "omega")
        Dim longer As String = MakeFile("d.txt", "alpha", "uno", "dos", "omega", "added")

        Dim results As ITextFileComparisonResults = New TextFileComparer().Compare(shortFile, longFile)
        Dim searched As ITextFileComparisonResults = New TextFileComparer().Compare(lastMatches, longer)

        Assert.Equal({"alpha", "beta", "other", "added 1", "added 2"}, results.Lines.Select(Function(line) line.File2Line))
        Assert.Equal({"alpha", "uno", "dos", "omega", "added"}, searched.Lines.Where(Function(line) line.File2Line IsNot Nothing).Select(Function(line) line.File2Line))
    End Sub

    ''' <summary>
    ''' Under German culture the decimal separator is a comma, so 12.5 must be read without the
    ''' current culture. Finally restores the thread's culture for other tests.
    ''' </summary>
    <Fact>
    Public Sub NcCodeUtilities_StripsEachCommentAloneAndReadsAFeedrateWithADecimalPoint()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim feedrate As Double
            ' Each bracketed comment is removed on its own. Cutting from the first "(" to the last
            ' ")" would leave only "G1".
            Assert.Equal("G1X1", NCCodeUtilities.StripComment("G1(A)X1(B)"))
            Assert.Equal("G1X1", NCCodeUtilities.StripFeedrate("G1X1F12.5", feedrate))
            Assert.Equal(12.5, feedrate)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub ClComparer_LineNumbersOnlyAreCosmetic()
        Dim file1 As String = MakeFile("a.cl", "1 LOAD/TOOL,1", "2 GOTO/0,0,5", "3 FEDRAT/100", "FINI")
        Dim file2 As String = MakeFile("b.cl", "10 LOAD/TOOL,1", "20 GOTO/0,0,5", "30 FEDRAT/100", "FINI")

        Dim results As ITextFileComparisonResults = New CLFileComparer().Compare(file1, file2)

        Assert.True(results.CosmeticDifferencesOnly)
        Assert.Equal({TextFileLineComparisonResult.CosmeticChange, TextFileLineComparisonResult.LinesIdentical}.Cast(Of Integer), SectionResults(results))
        Assert.Equal("1-3", results.Sections(0).File2LineRange)
    End Sub

    <Fact>
    Public Sub NcComparer_FeedMovedOrChangedIsAFeedSpeedChange()
        Dim file1 As String = MakeFile("a.nc", "N10 G0 X0 Y0", "N20 G1 X10 F100", "N30 G1 Y10 F100", "N40 M30")
        Dim file2 As String = MakeFile("b.nc", "N10 G0 X0 Y0", "N20 G1 F100 X10", "N30 G1 Y10 F250", "N40 M30")

        Dim results As ITextFileComparisonResults = New NcFileComparer().Compare(file1, file2)

        Assert.IsType(Of NCFileComparisonResults)(results)
        Assert.Equal({0, TextFileLineComparisonResult.ChangedNcWordOrder, 0}, SectionResults(results))
        Assert.Equal("2-3", results.Sections(1).File1LineRange)
        Assert.True(results.DifferencesOnlyOfType(NcCodeComparisonResult.BlockFeedSpeedChange))
        ' The description is looked up in the NC results' table by the section's result code.
        Assert.Equal("Feed/Speed Change", NCFileComparisonResults.ResultDescriptions(results.Sections(1).LineComparisonResult))
    End Sub

    <Fact>
    Public Sub NcComparer_BlankLineIsDeletedUnlessBlankLinesAreIgnored()
        ' The empty second line of file 1 is reported as a deleted line between two unchanged
        ' sections. With ignoreBlankLines the files count as identical.
        Dim file1 As String = MakeFile("a.nc", "N10 G0 X0", "", "N20 G1 X10", "N30 M30")
        Dim file2 As String = MakeFile("b.nc", "N10 G0 X0", "N20 G1 X10", "N30 M30")

        Dim compared As ITextFileComparisonResults = New NcFileComparer().Compare(file1, file2)
        Dim ignored As ITextFileComparisonResults = New NcFileComparer().Compare(file1, file2, ignoreBlankLines:=True)

        Assert.Equal({0, TextFileLineComparisonResult.LineDeleted, 0}, SectionResults(compared))
        Assert.True(ignored.FilesAreIdentical)
    End Sub

    <Fact>
    Public Sub XmlComparer_ComparesNodeByNode()
        ' Each file is one text line, yet the results hold more than three lines, so the files are
        ' compared node by node. Only the second tool differs, giving one changed section, T2
        ' against T3.
        Dim file1 As String = MakeFile("a.xml", "<setup><machine>Mill</machine><tool>T1</tool><tool>T2</tool></setup>")
        Dim file2 As String = MakeFile("b.xml", "<setup><machine>Mill</machine><tool>T1</tool><tool>T3</tool></setup>")

        Dim results As ITextFileComparisonResults = New XmlFileComparer().Compare(file1, file2)

        Assert.True(results.Lines.Count > 3)
        Dim changed = results.Sections.Where(Function(section) section.LineComparisonResult <> 0).ToList()
        Assert.Single(changed)
        Assert.Contains("T2", changed(0).File1Line)
        Assert.Contains("T3", changed(0).File2Line)
    End Sub

End Class
