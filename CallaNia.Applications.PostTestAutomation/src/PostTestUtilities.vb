' Shared helpers for a post-test comparison tool: comparers for CL, NC and plain text files that
' are each created once, export of comparison lines to a CSV file that is then previewed, and
' lookup tables for grid column headers and comparison colors. Comparers, header lists and colors
' sit in shared fields, so every caller in the process sees the same instances. The header table
' fills itself on the first read of DefaultSubHeaders. ComparisonColors stays Nothing until
' SetComparisonColors has run, so that call must come before any color lookup.
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.Applications.PostTestAutomation.My.Resources

Friend Class PostTestUtilities

    ''' <summary>
    ''' The progress codes that StartUpForm.BackgroundWorker1_ProgressChanged tells apart.
    ''' </summary>
    Friend Enum ProgressReportingLevel
        Result = 0              ' String(5): a row of the output files log.
        Warning = 1             ' String(3): a row of the part file log.
        PostProcessor = 3       ' String(3): a row of the post processor log.
        CoreTask = 4            ' String: the comment of the last output file row.
        CoreSubtask = 6         ' String: the comment of the last post processor row.
        PartFile = 8            ' String(2): a part file starts.
        PartFileCompleted = 10  ' String(2): a part file is done.
    End Enum

#Region "Fields"
    Private Shared _CLComparer As CLFileComparer
    Private Shared _NcComparer As NcFileComparer
    Private Shared _TextFileComparer As TextFileComparer
    ''' <summary>
    ''' One header set for each combination of the three flags taken by DefaultSubHeaders: 2 × 2 × 2
    ''' = 8.
    ''' </summary>
    Const DefaultSubHeadersCount As Integer = 8
    Private Shared _ComparisonColors As Color()
    ''' <summary>
    ''' The slot number packs the flags: +1 for line-number columns, +2 for a comments column, +4
    ''' for an incremental baseline. Line numbers with comments and an incremental baseline give 1 +
    ''' 2 + 4 = 7. Each slot holds one header row per output type index.
    ''' </summary>
    Private Shared ReadOnly _DefaultSubHeaders(DefaultSubHeadersCount - 1) As List(Of String())
#End Region

#Region "Functions"
    ''' <summary>
    ''' These three compare functions pass the call through to the shared comparer properties, so
    ''' repeated comparisons reuse one instance of each comparer.
    ''' </summary>
    Friend Shared Function CompareCLFiles(ByVal file1 As String, ByVal file2 As String, Optional ignoreBlankLines As Boolean = False) As ITextFileComparisonResults
        Return CLComparer.Compare(file1, file2, ignoreBlankLines)
    End Function

    Friend Shared Function CompareNCFiles(ByVal file1 As String, ByVal file2 As String, Optional ignoreBlankLines As Boolean = False) As ITextFileComparisonResults
        Return NcComparer.Compare(file1, file2, ignoreBlankLines)
    End Function

    Friend Shared Function CompareTextFiles(ByVal file1 As String, ByVal file2 As String, Optional ignoreBlankLines As Boolean = False) As ITextFileComparisonResults
        Return TextFileComparer.Compare(file1, file2, ignoreBlankLines)
    End Function

    Friend Shared ReadOnly Property CLComparer As CLFileComparer
        Get
            ' Created on the first read and kept for every later call. The NC and text comparer
            ' properties below follow the same pattern.
            If _CLComparer Is Nothing Then
                _CLComparer = New CLFileComparer
            End If
            Return _CLComparer
        End Get
    End Property

    Friend Shared ReadOnly Property NcComparer As NcFileComparer
        Get
            If _NcComparer Is Nothing Then
                _NcComparer = New NcFileComparer
            End If
            Return _NcComparer
        End Get
    End Property

    Friend Shared ReadOnly Property TextFileComparer As TextFileComparer
        Get
            If _TextFileComparer Is Nothing Then
                _TextFileComparer = New TextFileComparer
            End If
            Return _TextFileComparer
        End Get
    End Property

    ''' <summary>
    ''' Builds all CSV rows in memory, writes them to a file named from fileBaseName, and returns
    ''' whatever TryPreviewCsvFile reports. The caller's returnProcessId is passed on to that call
    ''' by reference.
    ''' </summary>
    Friend Shared Function OutputCsvResults(comparisonResults As List(Of TextFileComparisonLine), Optional ByVal header1 As String = Nothing, Optional ByVal header2 As String = Nothing, Optional ByVal fileBaseName As String = Nothing, Optional ByVal resultDescriptions As String() = Nothing, Optional ByRef returnProcessId As Integer = 0) As Boolean
        Dim csvData As New List(Of String)
        With csvData
            ' A header row is added when either header is non-blank, so a single given header
            ' still produces a two-cell row.
            If Not String.IsNullOrWhiteSpace(header1) OrElse
                Not String.IsNullOrWhiteSpace(header2) Then
                .Add(StringUtilities.CsvEncode(header1) & "," & StringUtilities.CsvEncode(header2))
            End If
            ' Each row comes from the line's own ToString, with resultDescriptions passed through
            ' to it.
            For Each result In comparisonResults
                .Add(result.ToString(resultDescriptions))
            Next
        End With
        Return FileUtilities.TryPreviewCsvFile(FileUtilities.CreateCsvFile(csvData, fileBaseName), returnProcessId)
    End Function

    ''' <summary>
    ''' index picks the output type row, in the order of PostOutputType.OutputTypeNames. An index
    ''' outside that range throws from the List indexer.
    ''' </summary>
    Friend Shared ReadOnly Property DefaultSubHeaders(ByVal index As Integer, ByVal displayLineNumbers As Boolean, ByVal includeColumnForComments As Boolean, ByVal incrementalBaseline As Boolean) As String()
        Get
            ' Testing only slot 0 is enough, because SetDefaultSubHeaders fills all eight slots in
            ' one call.
            If _DefaultSubHeaders(0) Is Nothing Then
                SetDefaultSubHeaders()
            End If
            If displayLineNumbers Then
                If includeColumnForComments Then
                    If incrementalBaseline Then
                        Return _DefaultSubHeaders(7)(index)
                    Else
                        Return _DefaultSubHeaders(3)(index)
                    End If
                Else
                    If incrementalBaseline Then
                        Return _DefaultSubHeaders(5)(index)
                    Else
                        Return _DefaultSubHeaders(1)(index)
                    End If
                End If
            Else
                If includeColumnForComments Then
                    If incrementalBaseline Then
                        Return _DefaultSubHeaders(6)(index)
                    Else
                        Return _DefaultSubHeaders(2)(index)
                    End If
                Else
                    If incrementalBaseline Then
                        Return _DefaultSubHeaders(4)(index)
                    Else
                        Return _DefaultSubHeaders(0)(index)
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing until SetComparisonColors has been called.
    ''' </summary>
    Friend Shared ReadOnly Property ComparisonColors As Color()
        Get
            Return _ComparisonColors
        End Get
    End Property

    ''' <summary>
    ''' Climbs three directory levels above the file and keeps its file name. For example,
    ''' C:\Out\Run\Part\Type\a.xlsx gives C:\Out\Run\a.xlsx. GetParent returns Nothing at a drive
    ''' root, so a path with fewer ancestors fails with a NullReferenceException.
    ''' </summary>
    Friend Shared Function GetComparisonWorkbookName(ByVal s As String) As String
        Dim fileName As String = IO.Path.GetFileName(s)
        Dim directory As String = IO.Directory.GetParent(s).FullName
        Dim rootDir As String = IO.Directory.GetParent(directory).FullName
        Dim outputRootDir As String = IO.Directory.GetParent(rootDir).FullName
        Return IO.Path.Combine(outputRootDir, fileName)
    End Function

    Friend Shared Sub SetComparisonColors()
        Dim settings = My.Settings
        ' The array position is the lookup key, so this order must not change. Slot 0 is Nothing,
        ' which is Color.Empty for the Color structure. Slots 1–7 are filled from the user
        ' settings.
        _ComparisonColors = New Color() {Nothing, settings.LineCosmeticChangeColor, settings.LineAddedColor, settings.LineDeletedColor, settings.LinesSwappedColor, settings.SingleLineModifiedColor, settings.SectionModifiedColor, settings.FeedSpeedChangeColor}
        settings = Nothing
    End Sub

    ''' <summary>
    ''' Each label has the form "&lt;resource header text&gt; &lt;output type name&gt;:". Only the
    ''' resource prefix differs between the baseline, incremental-baseline and test-output helpers.
    ''' </summary>
    Private Shared Function GetBaseLineOutputName(ByVal index As Integer) As String
        Return HeaderTextBaseline & " " & PostOutputType.OutputTypeNames(index) & ":"
    End Function
    Private Shared Function GetIncrementalBaseLineOutputName(ByVal index As Integer) As String
        Return HeaderTextIncrementalBaseline & " " & PostOutputType.OutputTypeNames(index) & ":"
    End Function
    Private Shared Function GetTestOutputName(ByVal index As Integer) As String
        Return HeaderTextTestOutput & " " & PostOutputType.OutputTypeNames(index) & ":"
    End Function

    ''' <summary>
    ''' Replaces all eight lists with new ones, so a second call rebuilds the table instead of
    ''' appending to it. Every list gets exactly one row per entry in OutputTypeNames, which keeps
    ''' row numbers aligned with output type indexes.
    ''' </summary>
    Friend Shared Sub SetDefaultSubHeaders()
        For index = 0 To DefaultSubHeadersCount - 1
            _DefaultSubHeaders(index) = New List(Of String())
        Next
        With (_DefaultSubHeaders(0))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({GetBaseLineOutputName(index),
                      GetTestOutputName(index)})
            Next
        End With
        ' The variants with line numbers put a "#" column before each file's column, doubling that
        ' column count from two to four.
        With (_DefaultSubHeaders(1))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({"#", GetBaseLineOutputName(index),
                      "#", GetTestOutputName(index)})
            Next
        End With
        ' The variants with comments add a final column whose header comes from the Comments
        ' resource.
        With (_DefaultSubHeaders(2))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({GetBaseLineOutputName(index),
                      GetTestOutputName(index),
                      Comments})
            Next
        End With
        With (_DefaultSubHeaders(3))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({"#", GetBaseLineOutputName(index),
                      "#", GetTestOutputName(index),
                       Comments})
            Next
        End With

        ' Slots 4–7 repeat the layouts of slots 0–3. The only change is the incremental-baseline
        ' label in place of the baseline label on the first file column.
        With (_DefaultSubHeaders(4))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({GetIncrementalBaseLineOutputName(index),
                      GetTestOutputName(index)})
            Next
        End With
        With (_DefaultSubHeaders(5))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({"#", GetIncrementalBaseLineOutputName(index),
                      "#", GetTestOutputName(index)})
            Next
        End With
        With (_DefaultSubHeaders(6))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({GetIncrementalBaseLineOutputName(index),
                      GetTestOutputName(index),
                      Comments})
            Next
        End With
        With (_DefaultSubHeaders(7))
            For index = 0 To PostOutputType.OutputTypeNames.GetUpperBound(0)
                .Add({"#", GetIncrementalBaseLineOutputName(index),
                      "#", GetTestOutputName(index),
                       Comments})
            Next
        End With
    End Sub

#End Region

End Class
