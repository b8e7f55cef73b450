' Models one machine tool's test setup: from its name it derives a folder tree for part files,
' post processors, test output, baselines and logs, and keeps the part and post files found on
' disk in sorted dictionaries keyed by file name. GenerateOutputWithNCCode and
' GenerateNonNCCodeOutput create test output for each enabled part, and for each usable post when
' NC code is produced. CopyToBaseline copies that output into the baseline folders, and
' CompareOutput compares test output with the baselines. CompareOutput writes difference sheets
' and a summary sheet to an Excel workbook, or falls back to CSV. Each job reports through
' Main.BackgroundWorker and stops early when Main.CheckProgress returns True. Only the name,
' enabled flag and the two dictionaries are serialized; the folder paths are rebuilt from the name
' in the constructor and after deserialization, and the baseline getters pick the normal or
' incremental tree on every read.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.Applications.PostTestAutomation.CallaNia.InternalLibraries.ProgramAnnex
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

''' <summary>
''' Only members marked DataMember are written: Name, Enabled, PartFiles and PostProcessors, in that
''' order. Every folder path and the workbook state are rebuilt at run time. Data contract
''' deserialization does not run the constructor, so OnDeserialized has to call VerifyMachineTool to
''' restore the derived paths.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class MachineTool
    Implements IPostTestElement

    ' define the machine tool data
    <DataMember(Order:=0), DisplayNameResource("MachineTool", False), [ReadOnly](True)>
    Public Property Name As String Implements IPostTestElement.Name

    <DataMember(Order:=1), DisplayNameResource("Enabled", False)>
    Public Property Enabled As Boolean Implements IPostTestElement.Enabled

    ''' <summary>
    ''' This is not serialized. SetDerivedProperties recomputes it as the parent folder followed
    ''' directly by Name, and VerifyMachineTool tests it to decide whether to reconcile the lists
    ''' with the disk.
    ''' </summary>
    <Browsable(False)>
    Public Property Path As String Implements IPostTestElement.Path

    <Browsable(False)>
    Public ReadOnly Property BaselineOutputFolder As String
        Get
            ' The flag is read on every access, so switching
            ' ConfigurationManager.IncrementalBaseline sends comparisons and copies to the other
            ' baseline tree without re-deriving any path. The CL listing, machine setup and
            ' technology baseline getters follow the same rule, while the test output folders have
            ' no incremental counterpart.
            Return If(ConfigurationManager.IncrementalBaseline, _BaselineOutputIncrementalFolder, _BaselineOutputFolder)
        End Get
    End Property
    Private _BaselineOutputFolder As String
    Private _BaselineOutputIncrementalFolder As String

    <Browsable(False)>
    Public ReadOnly Property CLFileListingsFolder As String
        Get
            Return _CLFileListingsFolder
        End Get
    End Property
    Private _CLFileListingsFolder As String

    <Browsable(False)>
    Public ReadOnly Property CLFileListingsBaselineFolder As String
        Get
            Return If(ConfigurationManager.IncrementalBaseline, _CLFileListingsBaselineIncrementalFolder, _CLFileListingsBaselineFolder)
        End Get
    End Property
    Private _CLFileListingsBaselineFolder As String
    Private _CLFileListingsBaselineIncrementalFolder As String

    <Browsable(False)>
    Public ReadOnly Property LogFilesFolder As String
        Get
            Return _LogFilesFolder
        End Get
    End Property
    Private _LogFilesFolder As String

    <Browsable(False)>
    Public ReadOnly Property MachineSetupFolder() As String
        Get
            Return _MachineSetupFolder
        End Get
    End Property
    Private _MachineSetupFolder As String

    <Browsable(False)>
    Public ReadOnly Property MachineSetupBaselineFolder() As String
        Get
            Return If(ConfigurationManager.IncrementalBaseline, _MachineSetupBaselineIncrementalFolder, _MachineSetupBaselineFolder)
        End Get
    End Property
    Private _MachineSetupBaselineFolder As String
    Private _MachineSetupBaselineIncrementalFolder As String

    <Browsable(False)>
    Public ReadOnly Property PartFilesFolder As String
        Get
            Return _PartFilesFolder
        End Get
    End Property
    Private _PartFilesFolder As String

    ''' <summary>
    ''' Each pattern is scanned separately in AddPostProcessors. A file name already present as a
    ''' key is skipped, so a post enters the dictionary only once.
    ''' </summary>
    Private Shared ReadOnly PostProcessorMatchPatterns As String() = {"*.asc", "*.pst"}

    <Browsable(False)>
    Public ReadOnly Property PostProcessorFolder As String
        Get
            Return _PostProcessorFolder
        End Get
    End Property
    Private _PostProcessorFolder As String

    <Browsable(False)>
    Public ReadOnly Property TechnologyFolder() As String
        Get
            Return _TechnologyFolder
        End Get
    End Property
    Private _TechnologyFolder As String

    <Browsable(False)>
    Public ReadOnly Property TechnologyBaselineFolder() As String
        Get
            Return If(ConfigurationManager.IncrementalBaseline, _TechnologyBaselineIncrementalFolder, _TechnologyBaselineFolder)
        End Get
    End Property
    Private _TechnologyBaselineFolder As String
    Private _TechnologyBaselineIncrementalFolder As String

    <Browsable(False)>
    Public ReadOnly Property TestOutputFolder() As String
        Get
            Return _TestOutputFolder
        End Get
    End Property
    Private _TestOutputFolder As String


    ' We do not store partfiles is bindable list because we may want to change it
    ' to something else such as a List(Of PostProcessor), in which case we wouldn't
    ' want to serialize it.
    <Browsable(False)>
    Public ReadOnly Property PartFilesBindable As BindingList(Of PartFile)
        Get
            ' The list is built once from a snapshot of the dictionary values and then cached.
            ' Part files added to the dictionary later, for example by VerifyMachineTool, do not
            ' show up here, and items added to or removed from this list do not change the
            ' dictionary.
            If _PartFilesBindable Is Nothing Then _PartFilesBindable = New BindingList(Of PartFile)(PartFiles.Values.ToList)
            Return _PartFilesBindable
        End Get
    End Property
    Private _PartFilesBindable As BindingList(Of PartFile)

    ' Store part files in a sorted list with the key being the part file name.
    <DataMember(Order:=2)>
    Private Property PartFiles As SortedDictionary(Of String, PartFile)
        Get
            ' The dictionary is created lazily with a case-insensitive invariant comparer, so
            ' names that differ only in case share one key. Its sorted key order sets the order in
            ' which parts are processed by every loop in this class. A dictionary assigned through
            ' the setter keeps whatever comparer it was built with.
            If _PartFiles Is Nothing Then _PartFiles = New SortedDictionary(Of String, PartFile)(StringComparer.InvariantCultureIgnoreCase)
            Return _PartFiles
        End Get
        Set(value As SortedDictionary(Of String, PartFile))
            _PartFiles = value
        End Set
    End Property
    Private _PartFiles As SortedDictionary(Of String, PartFile)

    <Browsable(False)>
    Public ReadOnly Property PostProcessorsBindable As BindingList(Of PostProcessor)
        Get
            ' This is the same cached snapshot as PartFilesBindable: posts added to the dictionary
            ' after the first read are not in this list.
            If _PostProcessorsBindable Is Nothing Then _PostProcessorsBindable = New BindingList(Of PostProcessor)(PostProcessors.Values.ToList)
            Return _PostProcessorsBindable
        End Get
    End Property
    Private _PostProcessorsBindable As BindingList(Of PostProcessor)

    ' Store post processors in a sorted list with the key being the post name.
    <DataMember(Order:=3)>
    Private Property PostProcessors As SortedDictionary(Of String, PostProcessor)
        Get
            ' This uses the same lazy, case-insensitive construction as PartFiles. Its key order
            ' fixes the order in which posts are processed and, through VerifyMachineTool, the
            ' PostNumber values they receive.
            If _PostProcessors Is Nothing Then _PostProcessors = New SortedDictionary(Of String, PostProcessor)(StringComparer.InvariantCultureIgnoreCase)
            Return _PostProcessors
        End Get
        Set(value As SortedDictionary(Of String, PostProcessor))
            _PostProcessors = value
        End Set
    End Property
    Private _PostProcessors As SortedDictionary(Of String, PostProcessor)

    ' do not store this on disk, it is loaded from a different file.
    Public ReadOnly Property WorkbookManager(Optional resetIfNecessary As Boolean = True) As ExcelWorkBookManager
        Get
            ' The getter returns the cached workbook manager and replaces it when it is missing or
            ' its workbook was closed, but only if resetIfNecessary is True. With False, the
            ' current field, possibly Nothing or closed, is returned as is. Every read can build a
            ' new workbook, so two reads may return different managers if the workbook is closed
            ' in between.
            Dim workbookWasClosed As Boolean
            ' This should never fail, but in the past we have seen a race condition causing it to fail due to use count exceeding 1.
            ' To mitigate that issue this block will catch any exceptions and retry by creating a new workbook manager.
            Try
                ' Any exception while probing the existing manager is treated like a closed
                ' workbook, so the branch below builds a replacement instead of failing.
                workbookWasClosed = _WorkbookManager Is Nothing OrElse _WorkbookManager.WorkbookWasClosed()
            Catch ex As Exception
                workbookWasClosed = True
            End Try
            If workbookWasClosed AndAlso resetIfNecessary Then
                ' try to log data to the log folder; if that fails, log data to the user's temp folder.
                Dim logFolder As String = String.Empty
                ' The log folder is chosen in this order: a dated subfolder of LogFilesFolder,
                ' then LogFilesFolder itself, then the user's temp folder if neither can be
                ' obtained.
                If Not TryGetLogFilesFolder(logFolder) Then
                    logFolder = LogFilesFolder
                    If Not DirectoryUtilities.TryGetDirectory(LogFilesFolder) Then
                        logFolder = IO.Path.GetTempPath()
                    End If
                End If
                ' On failure the getter returns Nothing, which is why every caller in this class
                ' tests WorkbookManager IsNot Nothing before using it.
                If Not Main.MachineToolWorkbooksManager.TryGetNewWorkbookManager(logFolder, Name, _WorkbookManager) Then Return Nothing
            End If
            Return _WorkbookManager
        End Get
    End Property
    Private _WorkbookManager As ExcelWorkBookManager

    ''' <summary>
    ''' These hold the counts last computed by GetEnabledPartFileCount and
    ''' GetEnabledPostProcessorCount. LogComparisonResults writes them into the totals row without
    ''' recounting, so they show the result of the last call to those functions, or zero if neither
    ''' was called.
    ''' </summary>
    Private enabledPartFileCount As Integer
    Private enabledPostProcessorCount As Integer

    ''' <summary>
    ''' These are the comparison results of one run, for the summary sheet, keyed by {part, post or
    ''' not-applicable text, output type name}. Arrays compare by reference, so each Add uses a new
    ''' key and never collides, even when two keys hold the same strings.
    ''' </summary>
    Private allComparisonResults As Dictionary(Of String(), ITextFileComparisonResults)
    ''' <summary>
    ''' This holds the results that were written to Excel sheets: cosmetic-only results that were
    ''' displayed, and differing results shown as Xls. Results sent only to CSV, or that failed to
    ''' report, are not added. CompareOutput resets it at the start of each run.
    ''' </summary>
    Private _ExcelComparisonResults As List(Of ITextFileComparisonResults)

    Public ReadOnly Property ExcelComparisonResults As List(Of ITextFileComparisonResults)
        Get
            Return Me._ExcelComparisonResults
        End Get
    End Property

    Private Shared ReadOnly oneSpace As String = Space(1)

    ''' <summary>
    ''' This array is indexed by TryCompareResult value, so its eight entries must stay in the same
    ''' order as the enum's eight members. Inserting an enum member without a matching entry here
    ''' shifts every later description. Example: FilesAreDifferentReportedToCsv, value 3, selects
    ''' the different-file text followed by the CSV warning.
    ''' </summary>
    Private Shared ReadOnly TryCompareResultDescription As String() = { _
        My.Resources.ComparisonFilesIdentical, _
        My.Resources.ComparisonCosmeticDifferencesOnly, _
        My.Resources.ComparisonFileDifferent, _
        My.Resources.ComparisonFileDifferent & vbCrLf & My.Resources.WarningCannotReportToExcelCreatingCsvInstead, _
        My.Resources.ComparisonFileDifferent & vbCrLf & My.Resources.ErrorUnableToCreateReport, _
        My.Resources.ComparisonAbortedNoBaselineFolder & oneSpace, _
        My.Resources.ComparisonAbortedNoTestOutputFolder & oneSpace, _
        My.Resources.ComparisonAbortedNeitherFolderExists & oneSpace}

    ''' <summary>
    ''' TryCompare returns these outcomes, and the numeric values index TryCompareResultDescription.
    ''' </summary>
    Friend Enum TryCompareResult
        FilesAreIdentical
        FilesHaveCosmeticDifferencesOnly
        FilesAreDifferent
        FilesAreDifferentReportedToCsv
        FilesAreDifferentFailedToReport
        BaselineFileDoesNotExist
        TestOutputFileDoesNotExist
        NeitherFileExists
    End Enum

    ''' <summary>
    ''' This tells where TryDisplayComparisonResults put a difference report: an Excel sheet, a CSV
    ''' file, or nowhere.
    ''' </summary>
    Friend Enum TryDisplayResults
        Xls
        Csv
        Failed
    End Enum

    ''' <summary>
    ''' Only the top level of PartFilesFolder is scanned, and a missing folder leaves the dictionary
    ''' as it was instead of throwing. The EndsWith filter keeps only names that really end in
    ''' .esprit, whatever else the search pattern lets through.
    ''' </summary>
    Private Sub AddPartFiles()
        If Not Directory.Exists(PartFilesFolder) Then Return
        Dim paths As IEnumerable(Of String) = (From item As String In Directory.GetFiles(PartFilesFolder, "*.esprit") Where item.EndsWith(".esprit", StringComparison.OrdinalIgnoreCase))
        For Each partFilePath As String In paths
            AddPartFile(partFilePath)
        Next
    End Sub

    ''' <summary>
    ''' The key is the file name with its extension, so the same name found at another path counts
    ''' as already present, and the existing entry is kept with its Enabled setting.
    ''' </summary>
    Private Sub AddPartFile(filePath As String)
        With PartFiles
            Dim key As String = IO.Path.GetFileName(filePath)
            If Not .ContainsKey(key) Then .Add(key, New PartFile(filePath, key))
        End With
    End Sub

    ''' <summary>
    ''' Files matching either pattern are added in the order GetFiles returns them for each pattern.
    ''' New entries are numbered from the dictionary count at the time they are added, so their
    ''' PostNumber follows discovery order, not sorted key order.
    ''' </summary>
    Private Sub AddPostProcessors()
        If Not Directory.Exists(PostProcessorFolder) Then Return
        For Each pattern In PostProcessorMatchPatterns
            Dim paths As String() = Directory.GetFiles(PostProcessorFolder, pattern)
            For Each postFilePath As String In paths
                AddPostProcessor(postFilePath)
            Next
        Next
    End Sub

    Private Sub AddPostProcessor(filePath As String)
        With PostProcessors
            Dim key As String = IO.Path.GetFileName(filePath)
            ' PostNumber starts at Count + 1. With posts numbered 1 to 3 already present, a newly
            ' found post gets 4 even if its name sorts between two existing posts.
            If Not .ContainsKey(key) Then .Add(key, New PostProcessor(filePath, key, .Count + 1))
        End With
    End Sub

    ''' <summary>
    ''' The count is rebuilt from zero on each call and also kept in enabledPartFileCount for the
    ''' totals row of the summary sheet.
    ''' </summary>
    Public Function GetEnabledPartFileCount() As Integer
        enabledPartFileCount = 0
        For Each partEntry As KeyValuePair(Of String, PartFile) In PartFiles
            If partEntry.Value.Enabled Then enabledPartFileCount += 1
        Next
        Return enabledPartFileCount
    End Function

    ''' <summary>
    ''' The loop stops at the first enabled part, so this is cheaper than counting when only
    ''' presence matters. It does not update the stored count.
    ''' </summary>
    Public Function HasEnabledPart() As Boolean
        For Each partEntry As KeyValuePair(Of String, PartFile) In PartFiles
            If partEntry.Value.Enabled Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' This counts the same way as GetEnabledPartFileCount, for posts. The stored value becomes the
    ''' post count shown in the totals row.
    ''' </summary>
    Public Function GetEnabledPostProcessorCount() As Integer
        enabledPostProcessorCount = 0
        For Each post As KeyValuePair(Of String, PostProcessor) In PostProcessors
            If post.Value.Enabled Then enabledPostProcessorCount += 1
        Next
        Return enabledPostProcessorCount
    End Function

    ''' <summary>
    ''' This checks presence only, exits early and leaves enabledPostProcessorCount unchanged.
    ''' </summary>
    Public Function HasEnabledPostProcessor() As Boolean
        For Each post As KeyValuePair(Of String, PostProcessor) In PostProcessors
            If post.Value.Enabled Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Paths must be derived before scanning, because AddPartFiles and AddPostProcessors read
    ''' PartFilesFolder and PostProcessorFolder. A new instance therefore starts with the files
    ''' currently in those folders.
    ''' </summary>
    Public Sub New(name As String)
        _Name = name
        SetDerivedProperties()
        AddPartFiles()
        AddPostProcessors()
    End Sub

    <OnDeserialized>
    Private Sub OnDeserialized(sc As StreamingContext)
        ' This runs after the serializer has filled Name, Enabled and the dictionaries, so
        ' VerifyMachineTool works on the loaded data.
        VerifyMachineTool()
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Loaded data is reconciled with the disk in a fixed order. First the paths are derived, and
    ''' the method returns if the machine tool folder is missing. Then duplicate keys are dropped,
    ''' entries whose files no longer exist are removed, the posts are renumbered, and files that
    ''' are new on disk are added. Renumbering comes before adding, so surviving posts get 1 to n in
    ''' key order and new posts continue from n + 1.
    ''' </summary>
    Private Sub VerifyMachineTool()
        SetDerivedProperties()
        ' Returning here leaves the deserialized part and post lists exactly as they were loaded,
        ' with no pruning, renumbering or rescanning.
        If Not Directory.Exists(_Path) Then Return

        ' handle cases where duplicates were present in serialized data
        _PartFiles = ConfigurationManager.TakeDistinctKeys(Of PartFile, SortedDictionary(Of String, PartFile))(_PartFiles)
        _PostProcessors = ConfigurationManager.TakeDistinctKeys(Of PostProcessor, SortedDictionary(Of String, PostProcessor))(_PostProcessors)

        ' remove ESPRIT part files and post processors that don't exist.
        Dim verifyFile As New ConfigurationManager.FileOrDirectoryExists(AddressOf File.Exists)
        ' Part entries are checked with .esprit passed as an extra argument and posts without it.
        ' Both checks use File.Exists as the existence test against their own folder.
        ConfigurationManager.VerifyItems(Of PartFile, SortedDictionary(Of String, PartFile))(PartFiles, _PartFilesFolder, verifyFile, ".esprit")
        ConfigurationManager.VerifyItems(Of PostProcessor, SortedDictionary(Of String, PostProcessor))(PostProcessors, _PostProcessorFolder, verifyFile)

        ' ensure sequential numbers for the post numbers
        Dim postNum As Integer = 0
        ' Example: three surviving posts get 1, 2 and 3 in the dictionary's key order, replacing
        ' whatever numbers were saved.
        For Each postEntry As KeyValuePair(Of String, PostProcessor) In PostProcessors
            postNum += 1
            postEntry.Value.PostNumber = postNum
        Next

        AddPartFiles()
        AddPostProcessors()
    End Sub

    ''' <summary>
    ''' Every folder is built by plain string concatenation with no separator inserted, so the
    ''' parent path and the Main relative folder values must carry their own separators. The CL
    ''' listing, machine setup and technology subfolders appear under the test output folder and
    ''' under both baseline folders, giving one test tree and two parallel baseline trees.
    ''' </summary>
    Private Sub SetDerivedProperties()
        _Path = Main.PostTestAutomationParentSlashed & _Name
        _BaselineOutputFolder = _Path & Main.RelativeBaselineOutputFilesFolder
        _BaselineOutputIncrementalFolder = _Path & Main.RelativeBaselineOutputIncrementalFolder
        _LogFilesFolder = _Path & Main.RelativeLogFilesFolder
        _PartFilesFolder = _Path & Main.RelativeESPRITPartFilesFolder
        _PostProcessorFolder = _Path & Main.RelativePostProcessorFilesFolder
        _TestOutputFolder = _Path & Main.RelativeTestOutputFilesFolder
        _CLFileListingsFolder = _TestOutputFolder & Main.RelativeCLFileListingsFolder
        _CLFileListingsBaselineFolder = _BaselineOutputFolder & Main.RelativeCLFileListingsFolder
        _CLFileListingsBaselineIncrementalFolder = _BaselineOutputIncrementalFolder & Main.RelativeCLFileListingsFolder
        _MachineSetupFolder = _TestOutputFolder & Main.RelativeMachineSetupFolder
        _MachineSetupBaselineFolder = _BaselineOutputFolder & Main.RelativeMachineSetupFolder
        _MachineSetupBaselineIncrementalFolder = _BaselineOutputIncrementalFolder & Main.RelativeMachineSetupFolder
        _TechnologyFolder = _TestOutputFolder & Main.RelativeTechnologyFolder
        _TechnologyBaselineFolder = _BaselineOutputFolder & Main.RelativeTechnologyFolder
        _TechnologyBaselineIncrementalFolder = _BaselineOutputIncrementalFolder & Main.RelativeTechnologyFolder
    End Sub

    ''' <summary>
    ''' This returns the per-post baseline folder with a trailing slash added by SlashEnd, and
    ''' reports whether DirectoryUtilities could obtain it.
    ''' </summary>
    Private Function TryGetBaselineOutputFolder(postName As String, ByRef returnBaselineOutputPath As String) As Boolean
        returnBaselineOutputPath = PathNameUtilities.SlashEnd(BaselineOutputFolder & postName)
        Return DirectoryUtilities.TryGetDirectory(returnBaselineOutputPath)
    End Function

    ''' <summary>
    ''' The path is LogFilesFolder followed by the text from GetFriendlyDate, with a trailing slash.
    ''' It is the first choice in the WorkbookManager log-folder fallback.
    ''' </summary>
    Private Function TryGetLogFilesFolder(ByRef returnLogFilesPath As String) As Boolean
        returnLogFilesPath = PathNameUtilities.SlashEnd(LogFilesFolder & PathNameUtilities.GetFriendlyDate)
        Return DirectoryUtilities.TryGetDirectory(returnLogFilesPath)
    End Function

    ''' <summary>
    ''' The per-post test output folder is TestOutputFolder followed by the post's friendly name and
    ''' a trailing slash. GenerateNCCodeOutput appends the part name to it to form the output base
    ''' path.
    ''' </summary>
    Private Function TryGetTestOutputFolder(postFriendlyName As String, ByRef returnTestOutputPath As String) As Boolean
        returnTestOutputPath = PathNameUtilities.SlashEnd(TestOutputFolder & postFriendlyName)
        Return DirectoryUtilities.TryGetDirectory(returnTestOutputPath)
    End Function

    ''' <summary>
    ''' These are the callback shapes for the processing loops: per part and post for NC output, per
    ''' part for one non-NC type, and per part for a list of types. firstPart tells the callback
    ''' whether it is handling the first enabled part of its loop.
    ''' </summary>
    Private Delegate Sub ProcessPartFilePostOutputDelegate(part As PartFile, post As PostProcessor, outputType As OutputFileType, firstPart As Boolean)
    Private Delegate Sub ProcessPartFileOutputDelegate(part As PartFile, outputType As OutputFileType, firstPart As Boolean)
    Private Delegate Sub ProcessPartFileOutputTypesDelegate(part As PartFile, outputTypes As List(Of OutputFileType), firstPart As Boolean)

    ' this process determines the order of processing when performing the 3 primary functions:
    ' (1) compare test output to baselines, (2) copy test output to baseline, (3) create new test output.
    Private Sub ProcessOutputTypes(outputTypes As List(Of OutputFileType), processNCOutput As ProcessPartFilePostOutputDelegate, processOtherOutput As ProcessPartFileOutputDelegate)
        ' sameParts is True only until the first pass runs, and it is passed on as firstPost, so
        ' disabled-part warnings are logged once rather than once per post and type. A disabled
        ' post leaves it unchanged. Example: with types [an NC type, CL listing] and posts A
        ' (disabled), B and C, post B gets True and post C gets False.
        Dim sameParts As Boolean = True
        For Each outputType As OutputFileType In outputTypes
            ' special processing is required for NC code.
            If outputType < OutputFileType.espNCCodeViewClfile Then
                For Each [post] As PostProcessor In PostProcessors.Values
                    With [post]
                        If .Enabled Then
                            ' A True from CheckProgress means stop. Exit Sub abandons the
                            ' remaining posts and every remaining output type, not just this post.
                            If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PostProcessor, New String() {Name, .FriendlyName, My.Resources.ProcessingPartFilesForThisPost}) Then Exit Sub
                            ProcessPartFilesPostOutput(processNCOutput, sameParts, [post], outputType)
                            Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreSubtask, My.Resources.ProcessedAllSelectedPartFiles)
                            sameParts = False
                        Else
                            If Main.LogPostProcessorsSkipped Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.PostProcessor, New String() {Name, .FriendlyName, My.Resources.PostNotEnabled})
                        End If
                    End With
                Next
            Else
                ProcessPartFilesOutput(processOtherOutput, outputType)
                sameParts = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The callback runs for each enabled part in key order. Cancellation is checked before each
    ''' part but only exits this loop, so the caller reaches its own CheckProgress before the next
    ''' post. Disabled-part warnings are logged only when firstPost is True.
    ''' </summary>
    Private Function ProcessPartFilesPostOutput(process As ProcessPartFilePostOutputDelegate, firstPost As Boolean, post As PostProcessor, outputType As OutputFileType) As Integer()
        Dim progress(1) As Integer
        Dim firstPart As Boolean = True
        For Each part As PartFile In PartFiles.Values
            With part
                If .Enabled Then
                    If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PartFile, New String() {Name, .FriendlyName}) Then Exit For
                    process(part, post, outputType, firstPart)
                    Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.PartFileCompleted, New String() {Name, .FriendlyName})
                    firstPart = False
                Else
                    If Main.LogPartFilesSkipped Then
                        If firstPost Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, New String() {Name, .FriendlyName, My.Resources.PartNotEnabled})
                    End If
                End If
            End With
        Next
        Return progress
    End Function

    ''' <summary>
    ''' This is the same loop without a post. Here the disabled-part warning depends on firstPart,
    ''' so only disabled parts that sort before the first enabled part are reported. Example: with
    ''' parts A (off), B (on) and C (off), only A gets a warning.
    ''' </summary>
    Private Function ProcessPartFilesOutput(process As ProcessPartFileOutputDelegate, outputType As OutputFileType) As Integer()
        Dim progress(1) As Integer
        Dim firstPart As Boolean = True
        For Each part As PartFile In PartFiles.Values
            With part
                If .Enabled Then
                    If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PartFile, New String() {Name, .FriendlyName}) Then Exit For
                    process(part, outputType, firstPart)
                    Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.PartFileCompleted, New String() {Name, .FriendlyName})
                    firstPart = False
                Else
                    If Main.LogPartFilesSkipped Then
                        If firstPart Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, New String() {Name, .FriendlyName, My.Resources.PartNotEnabled})
                    End If
                End If
            End With
        Next
        Return progress
    End Function

    ''' <summary>
    ''' This loop matches ProcessPartFilesOutput, except that the callback receives the whole list
    ''' of output types. That lets GenerateNonNCCodeOutput handle every requested type for a part in
    ''' one call.
    ''' </summary>
    Private Function ProcessPartFilesOutputTypes(process As ProcessPartFileOutputTypesDelegate, outputTypes As List(Of OutputFileType)) As Integer()
        Dim progress(1) As Integer
        Dim firstPart As Boolean = True
        For Each part As PartFile In PartFiles.Values
            With part
                If .Enabled Then
                    If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PartFile, New String() {Name, .FriendlyName}) Then Exit For
                    process(part, outputTypes, firstPart)
                    Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.PartFileCompleted, New String() {Name, .FriendlyName})
                    firstPart = False
                Else
                    If Main.LogPartFilesSkipped Then
                        If firstPart Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, New String() {Name, .FriendlyName, My.Resources.PartNotEnabled})
                    End If
                End If
            End With
        Next
        Return progress
    End Function

    Private Delegate Sub ProcessPartFileDelegate(part As PartFile, firstPart As Boolean)

    ' every process must check for these two levels of cancel: PartFile, Post; other cancel levels are lower
    ' level
    Private Sub ProcessPartFiles(process As ProcessPartFileDelegate, Optional firstPost As Boolean = True)
        ' firstPost defaults to True, so callers that leave it out, such as UpdateReports, get a
        ' warning for every disabled part when part-skip logging is on.
        Dim firstPart As Boolean = True
        For Each part As PartFile In PartFiles.Values
            With part
                If .Enabled Then
                    If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PartFile, New String() {Name, .FriendlyName}) Then Exit For
                    process(part, firstPart)
                    Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.PartFileCompleted, New String() {Name, .FriendlyName})
                    firstPart = False
                Else
                    If Main.LogPartFilesSkipped Then
                        If firstPost Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, New String() {Name, .FriendlyName, My.Resources.PartNotEnabled})
                    End If
                End If
            End With
        Next
    End Sub

    Public Sub CompareOutput(outputTypes As List(Of OutputFileType))
        ' Clearing the cached manager makes the getter build a fresh workbook for this run, and
        ' both result collections start empty.
        _WorkbookManager = Nothing
        allComparisonResults = New Dictionary(Of String(), ITextFileComparisonResults)
        _ExcelComparisonResults = New List(Of ITextFileComparisonResults)
        ProcessOutputTypes(outputTypes, AddressOf CompareNCOutput, AddressOf CompareOtherOutput)
        ' This must run after the traversal, because it reads allComparisonResults and the stored
        ' part and post counts.
        Dim summarySheet As Excel.Worksheet = LogComparisonResults()
        ' Reading WorkbookManager here creates a workbook if none exists yet, even when no
        ' comparison produced a sheet, so TryAddLog always has a workbook to log into unless
        ' creation fails.
        If WorkbookManager IsNot Nothing Then
            LogDataUtilities.TryAddLog(WorkbookManager, Name)
            If summarySheet IsNot Nothing Then DirectCast(summarySheet, Excel._Worksheet).Activate()
        End If
    End Sub

    ''' <summary>
    ''' Each non-NC type maps to its own file and folder pair. The CL listing uses the CL extension,
    ''' machine setup compares the .xml file, and process technology and tool library compare the
    ''' .prc and .etl files, both in the technology folders. The post number passed is 0. A type
    ''' outside these four leaves compareResult at its initial FilesAreIdentical and adds no result.
    ''' </summary>
    Private Sub CompareOtherOutput(part As PartFile, outputType As OutputFileType, Optional firstPart As Boolean = False)
        Dim comparisonResults As ITextFileComparisonResults = Nothing
        Dim compareResult As TryCompareResult = TryCompareResult.FilesAreIdentical
        Dim friendlyName As String = part.FriendlyName
        Dim header As String = PostOutputType.OutputTypeNames(outputType)
        Select Case outputType
            Case OutputFileType.espNCCodeViewClfile
                compareResult = TryCompare(friendlyName & PostProcessorUtilities.CLFileExtension, CLFileListingsBaselineFolder, _CLFileListingsFolder, friendlyName, header, 0, outputType, comparisonResults)
            Case OutputFileType.MachineSetup
                compareResult = TryCompare(friendlyName & ".xml", MachineSetupBaselineFolder, _MachineSetupFolder, friendlyName, header, 0, outputType, comparisonResults)
            Case OutputFileType.ProcessTechnology
                compareResult = TryCompare(friendlyName & ".prc", TechnologyBaselineFolder, _TechnologyFolder, friendlyName, header, 0, outputType, comparisonResults)
            Case OutputFileType.ToolLibrary
                compareResult = TryCompare(friendlyName & ".etl", TechnologyBaselineFolder, _TechnologyFolder, friendlyName, header, 0, outputType, comparisonResults)
        End Select

        If comparisonResults IsNot Nothing Then
            ' The not-applicable text in the second key slot is what LogComparisonResults tests in
            ' order to blank the local-change columns for these rows.
            allComparisonResults.Add({part.FriendlyName, My.Resources.NotApplicableAbbreviation, header}, comparisonResults)
        End If

        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, part.FriendlyName, My.Resources.NotApplicableAbbreviation, header, TryCompareResultDescription(compareResult)})

    End Sub

    ''' <summary>
    ''' The relative path is the post's friendly name as a folder, then the part name plus the
    ''' ending for the type. The same path is resolved under both BaselineOutputFolder and the test
    ''' output folder, so both trees must share the per-post layout. post.Name becomes the sheet's
    ''' main header, and PostNumber feeds the sheet-name prefix.
    ''' </summary>
    Private Sub CompareNCOutput(part As PartFile, post As PostProcessor, outputType As OutputFileType, Optional firstPart As Boolean = True)
        Dim comparisonResults As ITextFileComparisonResults = Nothing
        Dim fileName As String = IO.Path.Combine(post.FriendlyName, part.FriendlyName & PostProcessorUtilities.OutputFileNameEndings(outputType))
        Dim compareResult As TryCompareResult = TryCompare(fileName, BaselineOutputFolder, _TestOutputFolder, part.FriendlyName, post.Name, post.PostNumber, outputType, comparisonResults)

        If comparisonResults IsNot Nothing Then
            allComparisonResults.Add({part.FriendlyName, post.FriendlyName, PostOutputType.OutputTypeNames(outputType)}, comparisonResults)
        End If

        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, part.FriendlyName, post.FriendlyName, PostOutputType.OutputTypeNames(outputType), TryCompareResultDescription(compareResult)})

    End Sub

    ''' <summary>
    ''' The factor is 200 because totalLines is the sum of both files' lines. Example: 10 changes
    ''' with 50 lines in each file give 10 / 100 * 200 = 20, the same as 10 changes in a 50-line
    ''' file times 100. The result is rounded to two decimals. Integer "/" gives a Double, so zero
    ''' total lines yields NaN, or infinity for a nonzero count, rather than an exception.
    ''' </summary>
    Private Function ChangeScore(lineCount As Integer, totalLines As Integer) As Double
        Return Math.Round((lineCount / totalLines) * 200, 2)
    End Function

    ''' <summary>
    ''' All rows go into one Object array that is pasted in a single call. Rows 0 to Count - 1 hold
    ''' results, row Count is a blank spacer and row Count + 1 holds totals, across 14 columns.
    ''' Example: 3 results give rows 0 to 2, a blank row 3 and the totals in row 4. The detail sheet
    ''' is returned, or Nothing when there are no results or no workbook.
    ''' </summary>
    Private Function LogComparisonResults() As Excel.Worksheet

        If Not allComparisonResults.Any Then Return Nothing

        ' The totals slots are: 0 File1 lines, 1 File2 lines, 2 GetDifferenceCount(1), 3
        ' GetDifferenceCount(7) for rows that have a post, 4 non-cosmetic changes, and 5
        ' GetDifferenceCount(0).
        Dim totals As Integer() = {0, 0, 0, 0, 0, 0}
        Dim fullChangeRows As New List(Of Integer)
        Dim NA As String = My.Resources.NotApplicableAbbreviation

        Dim data(allComparisonResults.Count + 1, 13) As Object
        For i As Integer = 0 To allComparisonResults.Count - 1
            ' Key items
            Dim kvp As KeyValuePair(Of String(), ITextFileComparisonResults) = allComparisonResults.ElementAt(i)
            data(i, 0) = kvp.Key(0)
            data(i, 1) = kvp.Key(1)
            data(i, 2) = kvp.Key(2)

            Dim results As ITextFileComparisonResults = kvp.Value
            data(i, 3) = results.File1.LineCount
            totals(0) += results.File1.LineCount

            data(i, 4) = results.File2.LineCount
            totals(1) += results.File2.LineCount

            Dim totalLines As Integer = results.File1.LineCount + results.File2.LineCount

            Dim totalLineChanges As Integer = results.GetDifferenceCount(1)
            data(i, 5) = totalLineChanges
            totals(2) += totalLineChanges
            data(i, 6) = ChangeScore(totalLineChanges, totalLines)

            ' Rows from CompareOtherOutput carry the not-applicable text as their post, so columns
            ' 7 and 8 show that text and those rows add nothing to totals(3).
            If Not data(i, 1).ToString = NA Then
                Dim localLineChanges As Integer = results.GetDifferenceCount(7)
                data(i, 7) = localLineChanges
                data(i, 8) = ChangeScore(localLineChanges, totalLines)
                totals(3) += localLineChanges
            Else
                data(i, 7) = NA
                data(i, 8) = NA
            End If

            Dim nonCosmeticChanges As Integer = results.NonCosmeticChangeCount
            data(i, 9) = nonCosmeticChanges
            totals(4) += nonCosmeticChanges
            data(i, 10) = ChangeScore(nonCosmeticChanges, totalLines)

            Dim linesWithChanges As Integer = results.GetDifferenceCount(0)
            data(i, 11) = linesWithChanges
            totals(5) += linesWithChanges
            data(i, 12) = ChangeScore(linesWithChanges, totalLines)

            ' Column 13 scores the sum of two counts against the combined line total. A row
            ' scoring exactly 100 after rounding, so 99.996 counts too, is recorded for the lime
            ' fill. The sheet row is i + 2 to match the paste anchor at row 2, so data row 0 lands
            ' on sheet row 2.
            Dim commentChanges As Double = ChangeScore(linesWithChanges + totalLineChanges, totalLines)
            data(i, 13) = commentChanges
            If commentChanges = 100 Then fullChangeRows.Add(i + 2)

        Next

        ' The spacer row is filled with empty strings across all 14 columns so it pastes as blank
        ' cells.
        For n As Integer = 0 To 13
            data(allComparisonResults.Count, n) = String.Empty
        Next

        Dim totalsRowIndex As Integer = allComparisonResults.Count + 1
        ' The part and post counts come from the stored fields, not from the results. The
        ' output-file count is the number of result rows.
        data(totalsRowIndex, 0) = LogDataUtilities.GetCountDescription(enabledPartFileCount, My.Resources.OutputTextPart, My.Resources.OutputTextParts, My.Resources.OutputTextTested)
        data(totalsRowIndex, 1) = LogDataUtilities.GetCountDescription(enabledPostProcessorCount, My.Resources.OutputTextPost, My.Resources.OutputTextPosts, My.Resources.OutputTextTested)
        data(totalsRowIndex, 2) = LogDataUtilities.GetCountDescription(allComparisonResults.Count, My.Resources.OutputTextOutputFile, My.Resources.OutputTextOutputFiles, My.Resources.OutputTextTested)

        data(totalsRowIndex, 3) = totals(0)
        data(totalsRowIndex, 4) = totals(1)

        ' Totals scores use the grand line total of all rows, so they are weighted by lines rather
        ' than averaged over rows. Example: a row scoring 20 on 100 lines plus a row scoring 0 on
        ' 900 lines total 2, not 10.
        Dim grandTotalLines As Integer = totals(0) + totals(1)

        data(totalsRowIndex, 5) = totals(2)
        data(totalsRowIndex, 6) = ChangeScore(totals(2), grandTotalLines)

        data(totalsRowIndex, 7) = totals(3)
        data(totalsRowIndex, 8) = ChangeScore(totals(3), grandTotalLines)

        data(totalsRowIndex, 9) = totals(4)
        data(totalsRowIndex, 10) = ChangeScore(totals(4), grandTotalLines)

        data(totalsRowIndex, 11) = totals(5)
        data(totalsRowIndex, 12) = ChangeScore(totals(5), grandTotalLines)

        ' The rule matches column 13 of each row. The totals row sits at sheet row Count + 3, so
        ' that is the row recorded for the fill.
        Dim totalCommentChanges = ChangeScore(totals(5) + totals(2), grandTotalLines)
        data(totalsRowIndex, 13) = totalCommentChanges
        If totalCommentChanges = 100 Then fullChangeRows.Add(totalsRowIndex + 2)

        ' output to Excel worksheet.
        Dim detailSheet As Excel.Worksheet = Nothing
        If WorkbookManager IsNot Nothing Then
            ' The details sheet is requested with InsertAtBeginning, so it comes before the
            ' per-file difference sheets, which are inserted at the end.
            If WorkbookManager.TryGetWorksheet(My.Resources.ResultDetailsWorksheetName, detailSheet, True, ExcelWorkBookManager.NewWorksheetPosition.InsertAtBeginning) Then
                ' make the tab white instead of no color (no color results in the incorrect format being used on tab color).
                If Convert.ToInt32(detailSheet.Tab.Color) < 16777215 Then detailSheet.Tab.Color = 16777215
                ' output the data to the worksheet.
                Dim headerCell As Excel.Range = ExcelUtilities.GetCell(detailSheet, 2, 1)

                ' The whole array, including the spacer and totals rows, is pasted from the anchor
                ' cell.
                Dim resultsCell As Excel.Range = ExcelUtilities.PasteRowColumnArray(headerCell, data)
                ' apply the column headers formatting
                ExcelUtilities.SetColumnHeaders(detailSheet, LogDataUtilities.ComparisonResultsHeaders, Excel.XlHAlign.xlHAlignCenter, Excel.XlVAlign.xlVAlignCenter)
                For Each row As Integer In fullChangeRows
                    ExcelUtilities.FillCells(detailSheet, row, 1, 1, 15, Color.Lime)
                Next
                ' sort the table by Part/File if requested to do so.
                If Main.SortByPartFile Then
                    ' With a single result there is nothing to sort, so sorting is skipped.
                    If allComparisonResults.Count > 1 Then
                        ' Resizing the anchor to Count rows limits the sort to the result rows, so
                        ' the spacer and totals rows stay at the bottom. Only the first column is
                        ' used as a key, ascending, with no header row.
                        Dim sortFirstCell As Excel.Range = headerCell.Resize(allComparisonResults.Count)
                        Dim sortCellsRange As Excel.Range = headerCell.Resize(allComparisonResults.Count, 15)
                        sortCellsRange.Sort(sortFirstCell, Excel.XlSortOrder.xlAscending, Type.Missing, Type.Missing, Excel.XlSortOrder.xlAscending, Type.Missing, Excel.XlSortOrder.xlAscending, Excel.XlYesNoGuess.xlNo, Type.Missing, Type.Missing, Excel.XlSortOrientation.xlSortColumns, Excel.XlSortMethod.xlPinYin, Excel.XlSortDataOption.xlSortNormal, Excel.XlSortDataOption.xlSortNormal, Excel.XlSortDataOption.xlSortNormal)
                    End If
                End If
                ' The details sheet is activated here; CompareOutput activates it again after
                ' TryAddLog has run.
                DirectCast(detailSheet, Excel._Worksheet).Activate()
            End If
        End If
        Return detailSheet
    End Function

    ''' <summary>
    ''' Each full path is a folder plus the relative path by plain concatenation, so the folders
    ''' must end with a separator. The test output file is checked first, so when both files are
    ''' missing the result is TestOutputFileDoesNotExist. When both exist, the output type selects
    ''' the NC, CL or plain-text comparer and a sheet-name prefix, and the comparison outcome
    ''' decides whether a sheet is written.
    ''' </summary>
    Friend Function TryCompare(relativePath As String, baselineFolder As String, testOutputFolder As String, partNameWithoutExtension As String, mainHeader As String, postNumber As Integer, outputType As OutputFileType, ByRef comparisonResults As ITextFileComparisonResults) As TryCompareResult
        Dim baselineFile As String = baselineFolder & relativePath
        Dim testOutputFile As String = testOutputFolder & relativePath
        Dim partName As String = partNameWithoutExtension
        If File.Exists(testOutputFile) Then
            If File.Exists(baselineFile) Then
                Select Case outputType
                    Case Is < OutputFileType.espNCCodeViewClfile
                        comparisonResults = PostTestUtilities.CompareNCFiles(baselineFile, testOutputFile, Main.IgnoreBlankLines)
                        ' note: if user chooses to display each output file on its own worksheet, then if the output type is not the first
                        ' excel report, then prepend the excel report sequence number to the part name.
                        If Main.WorksheetPerOutputFile Then
                            ' The post number prefix is added only when the machine tool has more
                            ' than one post, disabled posts included. Example: post number 2 and
                            ' part Bracket give the sheet name 2-Bracket. The other types use the
                            ' CL-, EMS-, PRC- and ETL- prefixes whenever per-file worksheets are
                            ' on.
                            If PostProcessors.Count > 1 Then partName = CStr(postNumber) & "-" & partName
                        End If
                    Case OutputFileType.espNCCodeViewClfile
                        comparisonResults = PostTestUtilities.CompareCLFiles(baselineFile, testOutputFile, Main.IgnoreBlankLines)
                        If Main.WorksheetPerOutputFile Then partName = "CL-" & partName
                    Case OutputFileType.MachineSetup
                        comparisonResults = PostTestUtilities.CompareTextFiles(baselineFile, testOutputFile, Main.IgnoreBlankLines)
                        If Main.WorksheetPerOutputFile Then partName = "EMS-" & partName
                    Case OutputFileType.ProcessTechnology
                        comparisonResults = PostTestUtilities.CompareTextFiles(baselineFile, testOutputFile, Main.IgnoreBlankLines)
                        If Main.WorksheetPerOutputFile Then partName = "PRC-" & partName
                    Case OutputFileType.ToolLibrary
                        comparisonResults = PostTestUtilities.CompareTextFiles(baselineFile, testOutputFile, Main.IgnoreBlankLines)
                        If Main.WorksheetPerOutputFile Then partName = "ETL-" & partName
                End Select
                ' now check comparison results
                If comparisonResults.FilesAreIdentical Then
                    Return TryCompareResult.FilesAreIdentical
                Else
                    If comparisonResults.CosmeticDifferencesOnly Then
                        ' Cosmetic-only differences get a sheet only when the second comparison
                        ' color is not white. Either way the result is reported as cosmetic,
                        ' whatever the display outcome was.
                        If PostTestUtilities.ComparisonColors(1) <> Color.White Then
                            TryDisplayComparisonResults(comparisonResults, partName, mainHeader, outputType, partName)
                            _ExcelComparisonResults.Add(comparisonResults)
                        End If
                        Return TryCompareResult.FilesHaveCosmeticDifferencesOnly
                    Else
                        ' Only Xls outcomes are added to ExcelComparisonResults. CSV and failed
                        ' reports still return their own results, so the progress text says where
                        ' the report went.
                        Select Case TryDisplayComparisonResults(comparisonResults, partName, mainHeader, outputType, partName)
                            Case TryDisplayResults.Xls
                                _ExcelComparisonResults.Add(comparisonResults)
                                Return TryCompareResult.FilesAreDifferent
                            Case TryDisplayResults.Csv
                                Return TryCompareResult.FilesAreDifferentReportedToCsv
                            Case Else
                                Return TryCompareResult.FilesAreDifferentFailedToReport
                        End Select
                    End If
                End If
            Else
                Return TryCompareResult.BaselineFileDoesNotExist
            End If
        Else
            Return TryCompareResult.TestOutputFileDoesNotExist
        End If
    End Function

    ''' <summary>
    ''' A comparison is written to a sheet named after the part, created at the end of the workbook,
    ''' or to CSV when no workbook or sheet is available. The sheet's actual name comes back through
    ''' returnWorkSheetName. The results and headers start at the column NextAvailableColumn returns
    ''' for row 1.
    ''' </summary>
    Private Function TryDisplayComparisonResults(results As ITextFileComparisonResults, partNameWithoutExtension As String, mainHeader As String, outputType As OutputFileType, Optional ByRef returnWorkSheetName As String = Nothing) As TryDisplayResults
        Dim differenceWorksheet As Excel.Worksheet = Nothing
        Dim subHeaders As String() = PostTestUtilities.DefaultSubHeaders(outputType, Main.DisplayLineNumbers, Main.IncludeColumnForComments, ConfigurationManager.IncrementalBaseline)
        If WorkbookManager IsNot Nothing AndAlso WorkbookManager.TryGetWorksheet(partNameWithoutExtension, differenceWorksheet, True, ExcelWorkBookManager.NewWorksheetPosition.InsertAtEnd) Then
            returnWorkSheetName = differenceWorksheet.Name
            Dim firstEmptyColumn As Integer = ExcelUtilities.NextAvailableColumn(differenceWorksheet, 1)
            ' The two branches differ only in the extra True argument passed when line numbers are
            ' displayed.
            If Main.DisplayLineNumbers Then
                FileComparisonUtilities.DisplayComparisonResults(differenceWorksheet, results, PostTestUtilities.ComparisonColors, True, Main.IncludeColumnForComments, 3, firstEmptyColumn)
                ExcelUtilities.SetColumnHeaders(differenceWorksheet, mainHeader, subHeaders, firstEmptyColumn, Excel.XlHAlign.xlHAlignCenter, Excel.XlHAlign.xlHAlignLeft)
            Else
                FileComparisonUtilities.DisplayComparisonResults(differenceWorksheet, results, PostTestUtilities.ComparisonColors, Main.IncludeColumnForComments, 3, firstEmptyColumn)
                ExcelUtilities.SetColumnHeaders(differenceWorksheet, mainHeader, subHeaders, firstEmptyColumn, Excel.XlHAlign.xlHAlignCenter, Excel.XlHAlign.xlHAlignLeft)
            End If
            ' The tab color defaults to comparison color 6. A cosmetic-only result uses color 1
            ' only on a tab that has no color yet (value 0), and on an already colored tab it sets
            ' color 6. A result whose differences are all of type 7 uses color 7 unless the tab
            ' already holds color 6, so a sheet once colored 6 stays that way.
            With results
                Dim currentColor As Integer = Convert.ToInt32(differenceWorksheet.Tab.Color)
                Dim resultColor As Color = PostTestUtilities.ComparisonColors(6)
                If .CosmeticDifferencesOnly Then
                    If currentColor = 0 Then resultColor = PostTestUtilities.ComparisonColors(1)
                ElseIf .DifferencesOnlyOfType(7) Then
                    Dim resultColorOle As Integer = ColorTranslator.ToOle(resultColor)
                    If currentColor <> resultColorOle Then
                        resultColor = PostTestUtilities.ComparisonColors(7)
                    End If
                End If
                differenceWorksheet.Tab.Color = ColorTranslator.ToOle(resultColor)
            End With
            Return TryDisplayResults.Xls
        Else
            ' NC types write CSV with the part name and the NC result descriptions. Other types
            ' use only the two sub-headers. Failed is returned only if the CSV write also fails.
            If outputType < OutputFileType.espNCCodeViewClfile Then
                If PostTestUtilities.OutputCsvResults(results.Lines, subHeaders(0), subHeaders(1), partNameWithoutExtension, NCFileComparisonResults.ResultDescriptions) Then
                    Return TryDisplayResults.Csv
                End If
            Else
                If PostTestUtilities.OutputCsvResults(results.Lines, subHeaders(0), subHeaders(1)) Then
                    Return TryDisplayResults.Csv
                End If
            End If
            Return TryDisplayResults.Failed
        End If
    End Function

    ''' <summary>
    ''' This reuses the comparison traversal, so copies follow the same part, post and type order,
    ''' with the same cancellation and skip logging.
    ''' </summary>
    Public Sub CopyToBaseline(outputTypes As List(Of OutputFileType))
        ProcessOutputTypes(outputTypes, AddressOf CopyToBaselineNCOutput, AddressOf CopyToBaselineOtherOutput)
    End Sub

    ''' <summary>
    ''' Files are copied from the test output subfolders into the current baseline subfolders.
    ''' Machine setup copies both the .ems and .xml files and reports each one; the other types copy
    ''' one file. For a type outside these four, copyResults(0) stays Nothing, and that is what gets
    ''' reported.
    ''' </summary>
    Private Sub CopyToBaselineOtherOutput(part As PartFile, outputtype As OutputFileType, Optional firstPart As Boolean = False)
        Dim friendlyName As String = part.FriendlyName
        Dim relativeFileName As String
        Dim copyResults(1) As String
        Select Case outputtype
            Case OutputFileType.espNCCodeViewClfile
                relativeFileName = friendlyName & PostProcessorUtilities.CLFileExtension
                copyResults(0) = TryCopyToBaseLine(relativeFileName, _CLFileListingsFolder, CLFileListingsBaselineFolder)
            Case OutputFileType.MachineSetup
                relativeFileName = friendlyName & ".ems"
                copyResults(0) = TryCopyToBaseLine(relativeFileName, _MachineSetupFolder, MachineSetupBaselineFolder)
                relativeFileName = friendlyName & ".xml"
                copyResults(1) = TryCopyToBaseLine(relativeFileName, _MachineSetupFolder, MachineSetupBaselineFolder)
            Case OutputFileType.ProcessTechnology
                relativeFileName = friendlyName & ".prc"
                copyResults(0) = TryCopyToBaseLine(relativeFileName, _TechnologyFolder, TechnologyBaselineFolder)
            Case OutputFileType.ToolLibrary
                relativeFileName = friendlyName & ".etl"
                copyResults(0) = TryCopyToBaseLine(relativeFileName, _TechnologyFolder, TechnologyBaselineFolder)
        End Select
        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, friendlyName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(outputtype), copyResults(0)})
        If outputtype = OutputFileType.MachineSetup Then
            Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, friendlyName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(outputtype), copyResults(1)})
        End If
    End Sub

    ''' <summary>
    ''' The file at post friendly name\part name plus ending under the test output folder is copied
    ''' to the same relative path under BaselineOutputFolder, which is the incremental tree when
    ''' that mode is on.
    ''' </summary>
    Private Sub CopyToBaselineNCOutput(part As PartFile, post As PostProcessor, outputType As OutputFileType, Optional firstPart As Boolean = True)
        Dim relativeFileName As String
        relativeFileName = IO.Path.Combine(post.FriendlyName, part.FriendlyName & PostProcessorUtilities.OutputFileNameEndings(outputType))
        Dim copyResult As String = TryCopyToBaseLine(relativeFileName, _TestOutputFolder, BaselineOutputFolder)
        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, part.FriendlyName, post.FriendlyName, PostOutputType.OutputTypeNames(outputType), copyResult})
    End Sub

    ''' <summary>
    ''' This returns a message for the user rather than a flag, covering four outcomes: copied,
    ''' destination in use, destination folder unobtainable, or source missing. Each message uses a
    ''' resource format with a literal fallback through SafeFormat, and Main.GetRelativePath
    ''' shortens the paths.
    ''' </summary>
    Private Function TryCopyToBaseLine(relativePath As String, sourceFolder As String, destinationFolder As String) As String
        Dim sourceFileAndPath As String = sourceFolder & relativePath
        Dim destinationFileAndPath As String = destinationFolder & relativePath
        If IO.File.Exists(sourceFileAndPath) Then
            Dim parentFolder As String = Nothing
            If DirectoryUtilities.TryGetParentDirectory(destinationFileAndPath, parentFolder) Then
                If FileUtilities.TryOverwriteFile(sourceFileAndPath, destinationFileAndPath) Then
                    Return StringUtilities.SafeFormat(My.Resources.CopySuccessful, "Successfully copied: {0} to {1}", Main.GetRelativePath(sourceFileAndPath), Main.GetRelativePath(destinationFileAndPath))
                Else
                    ' failed to copy the file.
                    Return StringUtilities.SafeFormat(My.Resources.CopyFailedDestinationMayBeInUse, "Copy failed; destination file may be in use: {0}", Main.GetRelativePath(destinationFileAndPath))
                End If
            Else
                ' failed to get parent directory
                Return StringUtilities.SafeFormat(My.Resources.CopyFailedUnableToCreateFolder, "Copy failed; unable to create folder path: {0}", Main.GetRelativePath(destinationFileAndPath))
            End If
        Else
            Return StringUtilities.SafeFormat(My.Resources.CopyFailedSourceDoesNotExist, "Copy failed; source does not exist: {0}", Main.GetRelativePath(sourceFileAndPath))
        End If
    End Function

    ''' <summary>
    ''' Each enabled post is mapped to the file that RunPost should use: its own path when it is
    ''' already compiled, otherwise the path TryCompilePost returns. Posts that fail to compile are
    ''' left out, so they produce no NC output for any part. A cancel exits the loop and returns the
    ''' posts gathered so far; the caller still enters its part loop, which checks progress again.
    ''' </summary>
    Private Function GetCompiledPosts() As Dictionary(Of PostProcessor, String)
        Dim compiledPosts As New Dictionary(Of PostProcessor, String)
        For Each post As PostProcessor In PostProcessors.Values
            With post
                If .Enabled Then
                    If .IsCompiled Then
                        If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PostProcessor, New String() {Name, .Name, My.Resources.CompiledFormatDetected}) Then Exit For
                        compiledPosts.Add(post, .Path)
                    Else
                        If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PostProcessor, New String() {Name, .Name, My.Resources.CompilingToTemporaryFile}) Then Exit For
                        Dim compiledVersion As String = String.Empty
                        If .TryCompilePost(compiledVersion) Then
                            compiledPosts.Add(post, compiledVersion)
                            Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreSubtask, My.Resources.PostSuccessfullyCompiled)
                        Else
                            Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreSubtask, My.Resources.PostFailedToCompile)
                        End If
                    End If
                Else
                    If Main.LogPostProcessorsSkipped Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.PostProcessor, New String() {Name, .Name, My.Resources.PostNotEnabled})
                End If
            End With
        Next
        Return compiledPosts
    End Function

    ''' <summary>
    ''' These three helpers build per-part paths in the test output tree: .prc and .etl files in
    ''' TechnologyFolder, and a base name without an extension in MachineSetupFolder.
    ''' </summary>
    Private Function GetProcessFilename(partName As String) As String
        Return IO.Path.Combine(TechnologyFolder, partName & ".prc")
    End Function

    Private Function GetSetupBaseName(partName As String) As String
        Return IO.Path.Combine(MachineSetupFolder, partName)
    End Function

    Private Function GetToolsFilename(partName As String) As String
        Return IO.Path.Combine(TechnologyFolder, partName & ".etl")
    End Function

    ''' <summary>
    ''' This produces CL-based output, with no NC code, for each enabled part, passing the whole
    ''' list of types for each part.
    ''' </summary>
    Public Sub GenerateNonNCCodeOutput(outputTypes As List(Of OutputFileType))
        ProcessPartFilesOutputTypes(AddressOf GenerateNonNCCodeOutput, outputTypes)
    End Sub

    ' If you change this procedure, you must also consider that it has
    ' an identical companion: MainGenerateNCCodeAndOutput.
    ' Make sure to keep them in sync
    Private Sub GenerateNonNCCodeOutput(part As PartFile, outputTypes As List(Of OutputFileType), Optional firstPart As Boolean = False)

        ' On the first enabled part, the CL listing, machine setup and technology folders are
        ' requested once, in that order, stopping at the first one that cannot be obtained.
        If firstPart Then TryGetOutputDirectories()
        Dim clFile As String = Nothing
        Dim lookupFile As String = Nothing
        Dim partName As String = part.FriendlyName

        Dim baseSetupName As String = GetSetupBaseName(partName)
        Dim outputSetups As Boolean = outputTypes.Contains(OutputFileType.MachineSetup)

        Dim processFileName As String = GetProcessFilename(partName)
        Dim outputProcesses As Boolean = outputTypes.Contains(OutputFileType.ProcessTechnology)

        Dim toolFileName As String = GetToolsFilename(partName)
        Dim outputTools As Boolean = outputTypes.Contains(OutputFileType.ToolLibrary)

        Dim partCLFile As New CLFileManager(Name, part, firstPart)
        ' TryGetCLFile fills clFile and lookupFile and receives the setup, process and tool paths,
        ' along with flags saying which of them were requested. TriState.False means no CL file,
        ' and the part ends with one error row covering all posts and types. UseDefault adds a
        ' "using existing test output" row for each requested setup, process or tool type.
        Dim clFileResult As TriState = partCLFile.TryGetCLFile(clFile, lookupFile, baseSetupName, outputSetups, processFileName, outputProcesses, toolFileName, outputTools)
        If clFileResult <> TriState.False Then

            ' The CL listing is generated only when it was requested, and it uses the CL and
            ' lookup files just obtained.
            If outputTypes.Contains(OutputFileType.espNCCodeViewClfile) Then GenerateCLFileListing(partName, clFile, lookupFile)

            If clFileResult = TriState.UseDefault Then
                If outputSetups Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, partName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(OutputFileType.MachineSetup), My.Resources.UsingExistingTestOutput})
                If outputProcesses Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, partName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(OutputFileType.ProcessTechnology), My.Resources.UsingExistingTestOutput})
                If outputTools Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, partName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(OutputFileType.ToolLibrary), My.Resources.UsingExistingTestOutput})
            End If

        Else
            Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, partName, My.Resources.All, My.Resources.All, My.Resources.ErrorUnableToGetCLFile})
        End If

    End Sub

    ' If you change this procedure, you must also consider that it has
    ' an identical companion: MainCreateCLFileListing
    ' Make sure to keep them in sync
    Private Sub GenerateCLFileListing(partNameWithoutExtension As String, clFile As String, lookupFile As String)

        ' set up input and output file names
        Dim outputFile As String = IO.Path.Combine(CLFileListingsFolder, partNameWithoutExtension & PostProcessorUtilities.CLFileExtension)
        ' The listing is written to CLFileListingsFolder as the part name plus the CL extension,
        ' the same relative name that CompareOtherOutput and CopyToBaselineOtherOutput look for.
        ' Cancellation is checked before the run, and results other than the three handled here
        ' produce no report.
        Dim typeDescription As String = PostOutputType.OutputTypeNames(OutputFileType.espNCCodeViewClfile)
        If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, partNameWithoutExtension, My.Resources.NotApplicableAbbreviation, typeDescription, My.Resources.RunningGP}) Then Exit Sub

        Select Case PostProcessorUtilities.ListCLFile(clFile, lookupFile, outputFile)
            Case PostProcessorUtilities.RunPostResult.RunPostSucceeded
                Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreTask, My.Resources.TestOutputSuccessfullyCreated)
            Case PostProcessorUtilities.RunPostResult.RunPostErrorOutputFileInUse
                Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreTask, StringUtilities.SafeFormat(My.Resources.OutputCreatedUnableToCopy, "Output successfully created but unable to copy output to final destination; File may be in use: {0}", Main.GetRelativePath(outputFile)))
            Case PostProcessorUtilities.RunPostResult.RunPostErrorOutputNotCreated
                Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreTask, My.Resources.TestOutputNotCreated)
        End Select
    End Sub

    ''' <summary>
    ''' Posts are compiled or collected once for the whole run, and then each enabled part is
    ''' handled in key order. Unlike ProcessPartFiles, this loop warns about every disabled part
    ''' when part-skip logging is on, not only the first ones.
    ''' </summary>
    Public Sub GenerateOutputWithNCCode(outputTypes As List(Of OutputFileType))
        ' Look for and handle compiled posts needed for other Machine Tools.
        Dim compiledPosts As Dictionary(Of PostProcessor, String) = GetCompiledPosts()

        Dim firstPart As Boolean = True
        For Each part As PartFile In PartFiles.Values
            With part
                If .Enabled Then
                    ' process every enabled part file
                    If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.PartFile, New String() {Name, .FriendlyName}) Then Exit For
                    GenerateOutputWithNCCode(outputTypes, part, firstPart, compiledPosts)
                    Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.PartFileCompleted, New String() {Name, .FriendlyName})
                    firstPart = False

                Else
                    If Main.LogPartFilesSkipped Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, New String() {Name, .FriendlyName, My.Resources.PartNotEnabled})
                End If
            End With
        Next
    End Sub

    ' If you change this procedure, you must also consider that it has
    ' an identical companion: Private MainGenerateOutputWithNCCode
    ' Make sure to keep them in sync
    Private Sub GenerateOutputWithNCCode(outputTypes As List(Of OutputFileType), part As PartFile, firstPart As Boolean, compiledPosts As Dictionary(Of PostProcessor, String))

        If firstPart Then TryGetOutputDirectories()

        Dim clFile As String = Nothing
        Dim lookupFile As String = Nothing
        With part
            Dim baseSetupName As String = GetSetupBaseName(.FriendlyName)
            Dim outputSetups As Boolean = outputTypes.Contains(OutputFileType.MachineSetup)

            Dim processFileName As String = GetProcessFilename(.FriendlyName)
            Dim outputProcesses As Boolean = outputTypes.Contains(OutputFileType.ProcessTechnology)

            Dim toolFileName As String = GetToolsFilename(.FriendlyName)
            Dim outputTools As Boolean = outputTypes.Contains(OutputFileType.ToolLibrary)

            Dim partCLFile As New CLFileManager(Name, part, firstPart)
            Dim clFileResult As TriState = partCLFile.TryGetCLFile(clFile, lookupFile, baseSetupName, outputSetups, processFileName, outputProcesses, toolFileName, outputTools)
            If clFileResult <> TriState.False Then
                ' only output NC code if outputFormats contains NC Code
                Dim ncCodeOutputTypes As List(Of OutputFileType) = outputTypes.FindAll(Function(item As OutputFileType) item < OutputFileType.espNCCodeViewClfile)

                ' Only types below espNCCodeViewClfile go to the posts. Every compiled post
                ' receives the same CL and lookup files, so the part's CL file is obtained once
                ' and reused for all posts.
                For Each compiledPost As KeyValuePair(Of PostProcessor, String) In compiledPosts
                    GenerateNCCodeOutput(ncCodeOutputTypes, .FriendlyName, clFile, lookupFile, compiledPost)
                Next
                ' The CL listing runs after every post has finished with this part.
                If outputTypes.Contains(OutputFileType.espNCCodeViewClfile) Then GenerateCLFileListing(.FriendlyName, clFile, lookupFile)

                If clFileResult = TriState.UseDefault Then
                    If outputSetups Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, .FriendlyName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(OutputFileType.MachineSetup), My.Resources.UsingExistingTestOutput})
                    If outputProcesses Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, .FriendlyName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(OutputFileType.ProcessTechnology), My.Resources.UsingExistingTestOutput})
                    If outputTools Then Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, .FriendlyName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(OutputFileType.ToolLibrary), My.Resources.UsingExistingTestOutput})
                End If

            Else
                Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, .FriendlyName, My.Resources.All, My.Resources.All, My.Resources.ErrorUnableToGetCLFile})

            End If
        End With
    End Sub

    ' If you change this procedure, you must also consider that it has
    ' an identical companion: MainRunPostAndCopyToTestOutput
    ' Make sure to keep them in sync
    Private Sub GenerateNCCodeOutput(outputTypes As List(Of OutputFileType), partName As String, clFile As String, lookupFile As String, compiledPost As KeyValuePair(Of PostProcessor, String))

        Dim outputPath As String = String.Empty

        ' Each post writes into its own test output subfolder. If that folder cannot be obtained,
        ' one error row covers all types for this part and post. RunPost gets the folder plus the
        ' part name as the output base and returns the actual file name through outputFile, which
        ' the in-use message uses.
        If TryGetTestOutputFolder(compiledPost.Key.FriendlyName, outputPath) Then

            For Each outputType As OutputFileType In outputTypes
                Dim outputFile As String = String.Empty
                ' create output file and name.
                Dim typeDescription As String = PostOutputType.OutputTypeNames(outputType)
                ' A cancel here stops only the remaining types for this post; the caller's loop
                ' then continues with the next compiled post.
                If Main.CheckProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, partName, compiledPost.Key.FriendlyName, typeDescription, My.Resources.RunningGP}) Then Exit For

                Select Case PostProcessorUtilities.RunPost(compiledPost.Value, clFile, lookupFile, outputPath & partName, outputType, outputFile)
                    Case PostProcessorUtilities.RunPostResult.RunPostSucceeded
                        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreTask, My.Resources.TestOutputSuccessfullyCreated)
                    Case PostProcessorUtilities.RunPostResult.RunPostErrorOutputFileInUse
                        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreTask, StringUtilities.SafeFormat(My.Resources.OutputCreatedUnableToCopy, "Output successfully created but unable to copy output to final destination; File may be in use: {0}", Main.GetRelativePath(outputFile)))
                    Case PostProcessorUtilities.RunPostResult.RunPostErrorOutputNotCreated
                        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.CoreTask, My.Resources.ErrorTestOutputNotCreated)
                End Select
            Next

        Else
            Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, New String() {Name, partName, compiledPost.Key.FriendlyName, My.Resources.All, StringUtilities.SafeFormat(My.Resources.ErrorUnableToAccessTestOutputFolder, "Unable to access test output folder for post: {0}", outputPath)})
        End If
    End Sub

    ''' <summary>
    ''' The three output subfolders are requested in order, and the first failure stops the
    ''' sequence, so later folders are not requested.
    ''' </summary>
    Private Function TryGetOutputDirectories() As Boolean
        If Not DirectoryUtilities.TryGetDirectory(_CLFileListingsFolder) Then
            Return False
        ElseIf Not DirectoryUtilities.TryGetDirectory(_MachineSetupFolder) Then
            Return False
        ElseIf Not DirectoryUtilities.TryGetDirectory(_TechnologyFolder) Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub UpdateReports()
        ' UpdateReport runs for each enabled part, with ProcessPartFiles using its default
        ' firstPost of True.
        ProcessPartFiles(AddressOf UpdateReport)
    End Sub

    ''' <summary>
    ''' An existing workbook beside the part file, with the same base name, is updated with the
    ''' baseline standard NC files; if none exists, an .xlsx is created there. Example:
    ''' Bracket.esprit pairs with Bracket.xlsx, falling back to Bracket.xls.
    ''' </summary>
    Private Sub UpdateReport(part As PartFile, Optional firstPart As Boolean = False)
        Dim files() As String = GetBaselineStandardNCFiles(part).ToArray
        Dim workbookPath As String = String.Empty
        Dim existingWorkBook As Excel.Workbook = Nothing
        If CorrespondingWorkbookExists(part.Path, workbookPath) Then
            VerificationSheetUtilities.TryUpdateWorkbook(workbookPath, files, existingWorkBook)
        Else
            workbookPath = IO.Path.ChangeExtension(part.Path, ".xlsx")
            VerificationSheetUtilities.TryCreateWorkbook(workbookPath, files, existingWorkBook)
        End If
    End Sub

    ''' <summary>
    ''' When neither workbook exists, returnWorkbookPath is left on the .xls name and False is
    ''' returned; UpdateReport then computes the .xlsx path itself.
    ''' </summary>
    Private Function CorrespondingWorkbookExists(partFilePath As String, ByRef returnWorkbookPath As String) As Boolean
        returnWorkbookPath = IO.Path.ChangeExtension(partFilePath, ".xlsx")
        If File.Exists(returnWorkbookPath) Then
            Return True
        Else
            returnWorkbookPath = IO.Path.ChangeExtension(partFilePath, ".xls")
            Return File.Exists(returnWorkbookPath)
        End If
    End Function

    ''' <summary>
    ''' For each enabled post, in key order, this adds the part's standard NC baseline file if it
    ''' exists. It reads _BaselineOutputFolder directly, so it always uses the non-incremental
    ''' baseline tree whatever IncrementalBaseline says. The list is empty when no enabled post has
    ''' such a file.
    ''' </summary>
    Private Function GetBaselineStandardNCFiles(part As PartFile) As List(Of String)
        Dim files As New List(Of String)
        Dim standardFilePostfix As String = part.FriendlyName & PostProcessorUtilities.OutputFileNameEndings(OutputFileType.espNCCodeStandard)
        For Each [post] As PostProcessor In PostProcessors.Values
            If [post].Enabled Then
                Dim filePath As String = IO.Path.Combine(_BaselineOutputFolder, [post].FriendlyName, standardFilePostfix)
                If File.Exists(filePath) Then files.Add(filePath)
            End If
        Next
        Return files
    End Function

End Class
