Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CallaNia.Applications.PostTestAutomation.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property All() As String
            Get
                Return ResourceManager.GetString("All", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BackingUpPreviousCLFileData() As String
            Get
                Return ResourceManager.GetString("BackingUpPreviousCLFileData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CheckingPartOperationStates() As String
            Get
                Return ResourceManager.GetString("CheckingPartOperationStates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CheckingStockAutomationStatus() As String
            Get
                Return ResourceManager.GetString("CheckingStockAutomationStatus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileList() As String
            Get
                Return ResourceManager.GetString("CLFileList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileNeedsUpdating() As String
            Get
                Return ResourceManager.GetString("CLFileNeedsUpdating", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileNeedsUpdatingEspritEdge() As String
            Get
                Return ResourceManager.GetString("CLFileNeedsUpdatingEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileSuccessfullyUpdated() As String
            Get
                Return ResourceManager.GetString("CLFileSuccessfullyUpdated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileWillBeUpdatedByForce() As String
            Get
                Return ResourceManager.GetString("CLFileWillBeUpdatedByForce", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileWillBeUpdatedByForceEspritEdge() As String
            Get
                Return ResourceManager.GetString("CLFileWillBeUpdatedByForceEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileWillBeUpdatedForAlwaysRebuild() As String
            Get
                Return ResourceManager.GetString("CLFileWillBeUpdatedForAlwaysRebuild", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CLFileWillBeUpdatedForAlwaysRebuildEspritEdge() As String
            Get
                Return ResourceManager.GetString("CLFileWillBeUpdatedForAlwaysRebuildEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColorError1() As String
            Get
                Return ResourceManager.GetString("ColorError1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColorError2() As String
            Get
                Return ResourceManager.GetString("ColorError2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Comment() As String
            Get
                Return ResourceManager.GetString("Comment", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Comments() As String
            Get
                Return ResourceManager.GetString("Comments", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CompareOutputLog() As String
            Get
                Return ResourceManager.GetString("CompareOutputLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonAbortedNeitherFolderExists() As String
            Get
                Return ResourceManager.GetString("ComparisonAbortedNeitherFolderExists", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonAbortedNoBaselineFolder() As String
            Get
                Return ResourceManager.GetString("ComparisonAbortedNoBaselineFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonAbortedNoTestOutputFolder() As String
            Get
                Return ResourceManager.GetString("ComparisonAbortedNoTestOutputFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonCosmeticDifferencesOnly() As String
            Get
                Return ResourceManager.GetString("ComparisonCosmeticDifferencesOnly", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonFileDifferent() As String
            Get
                Return ResourceManager.GetString("ComparisonFileDifferent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonFilesIdentical() As String
            Get
                Return ResourceManager.GetString("ComparisonFilesIdentical", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonLogTitle() As String
            Get
                Return ResourceManager.GetString("ComparisonLogTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComparisonLogTitleEspritEdge() As String
            Get
                Return ResourceManager.GetString("ComparisonLogTitleEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CompiledFormatDetected() As String
            Get
                Return ResourceManager.GetString("CompiledFormatDetected", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CompilingToTemporaryFile() As String
            Get
                Return ResourceManager.GetString("CompilingToTemporaryFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfigurationAlreadyExists() As String
            Get
                Return ResourceManager.GetString("ConfigurationAlreadyExists", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmAbort() As String
            Get
                Return ResourceManager.GetString("ConfirmAbort", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmAbort1() As String
            Get
                Return ResourceManager.GetString("ConfirmAbort1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmOverwrite() As String
            Get
                Return ResourceManager.GetString("ConfirmOverwrite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmPrompt() As String
            Get
                Return ResourceManager.GetString("ConfirmPrompt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyFailedDestinationMayBeInUse() As String
            Get
                Return ResourceManager.GetString("CopyFailedDestinationMayBeInUse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyFailedSourceDoesNotExist() As String
            Get
                Return ResourceManager.GetString("CopyFailedSourceDoesNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyFailedUnableToCreateFolder() As String
            Get
                Return ResourceManager.GetString("CopyFailedUnableToCreateFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopySuccessful() As String
            Get
                Return ResourceManager.GetString("CopySuccessful", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyToBaselineLog() As String
            Get
                Return ResourceManager.GetString("CopyToBaselineLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CreatingBackupFile() As String
            Get
                Return ResourceManager.GetString("CreatingBackupFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CreatingBackupFileEspritEdge() As String
            Get
                Return ResourceManager.GetString("CreatingBackupFileEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EditPost() As String
            Get
                Return ResourceManager.GetString("EditPost", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Enabled() As String
            Get
                Return ResourceManager.GetString("Enabled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorCLFileNotUpdated() As String
            Get
                Return ResourceManager.GetString("ErrorCLFileNotUpdated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorRebuildingOperation() As String
            Get
                Return ResourceManager.GetString("ErrorRebuildingOperation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorSavingConfigurationCaption() As String
            Get
                Return ResourceManager.GetString("ErrorSavingConfigurationCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorSavingConfigurationMessage() As String
            Get
                Return ResourceManager.GetString("ErrorSavingConfigurationMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorTestOutputNotCreated() As String
            Get
                Return ResourceManager.GetString("ErrorTestOutputNotCreated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToAccessTestOutputFolder() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToAccessTestOutputFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToBackup() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToBackup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToCreateNCOutput() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToCreateNCOutput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToCreateNCOutputOperationError() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToCreateNCOutputOperationError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToCreateReport() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToCreateReport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToGetCLFile() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToGetCLFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToOpen() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToOpen", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUnableToOpenEspritEdge() As String
            Get
                Return ResourceManager.GetString("ErrorUnableToOpenEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelErrorCouldNotOpenWorkbook() As String
            Get
                Return ResourceManager.GetString("ExcelErrorCouldNotOpenWorkbook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelErrorCouldNotOverwrite() As String
            Get
                Return ResourceManager.GetString("ExcelErrorCouldNotOverwrite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelErrorCouldNotStartNewWorkbook() As String
            Get
                Return ResourceManager.GetString("ExcelErrorCouldNotStartNewWorkbook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelErrorTooFewWorksheets() As String
            Get
                Return ResourceManager.GetString("ExcelErrorTooFewWorksheets", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelErrorUnableToPasteData() As String
            Get
                Return ResourceManager.GetString("ExcelErrorUnableToPasteData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelErrorUnableToPasteDataSpecific() As String
            Get
                Return ResourceManager.GetString("ExcelErrorUnableToPasteDataSpecific", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelErrorUnableToSave() As String
            Get
                Return ResourceManager.GetString("ExcelErrorUnableToSave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelSuccessfullyInsertedNCCode() As String
            Get
                Return ResourceManager.GetString("ExcelSuccessfullyInsertedNCCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelSuccessfullyInsertedNCCodeSpecific() As String
            Get
                Return ResourceManager.GetString("ExcelSuccessfullyInsertedNCCodeSpecific", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelUnableToRemoveWorkbook() As String
            Get
                Return ResourceManager.GetString("ExcelUnableToRemoveWorkbook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExcelUnableToSaveWorkbook() As String
            Get
                Return ResourceManager.GetString("ExcelUnableToSaveWorkbook", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExtendedNCCode() As String
            Get
                Return ResourceManager.GetString("ExtendedNCCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileChanged() As String
            Get
                Return ResourceManager.GetString("FileChanged", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileNotChanged() As String
            Get
                Return ResourceManager.GetString("FileNotChanged", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileOpenRequiredForSelectedOutput() As String
            Get
                Return ResourceManager.GetString("FileOpenRequiredForSelectedOutput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileOpenRequiredForSelectedOutputEspritEdge() As String
            Get
                Return ResourceManager.GetString("FileOpenRequiredForSelectedOutputEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilesAreUpToDateUsingExistingCL() As String
            Get
                Return ResourceManager.GetString("FilesAreUpToDateUsingExistingCL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileVersionIsCurrent() As String
            Get
                Return ResourceManager.GetString("FileVersionIsCurrent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FolderSelectionInstructions() As String
            Get
                Return ResourceManager.GetString("FolderSelectionInstructions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GenerateOutputLog() As String
            Get
                Return ResourceManager.GetString("GenerateOutputLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextBaseline() As String
            Get
                Return ResourceManager.GetString("HeaderTextBaseline", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextBuildTested() As String
            Get
                Return ResourceManager.GetString("HeaderTextBuildTested", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextChange() As String
            Get
                Return ResourceManager.GetString("HeaderTextChange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextChanged() As String
            Get
                Return ResourceManager.GetString("HeaderTextChanged", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextChanges() As String
            Get
                Return ResourceManager.GetString("HeaderTextChanges", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextCosmetic() As String
            Get
                Return ResourceManager.GetString("HeaderTextCosmetic", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextDate() As String
            Get
                Return ResourceManager.GetString("HeaderTextDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextFeedSpeed() As String
            Get
                Return ResourceManager.GetString("HeaderTextFeedSpeed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextIncrementalBaseline() As String
            Get
                Return ResourceManager.GetString("HeaderTextIncrementalBaseline", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextLines() As String
            Get
                Return ResourceManager.GetString("HeaderTextLines", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextOtherLines() As String
            Get
                Return ResourceManager.GetString("HeaderTextOtherLines", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextScore() As String
            Get
                Return ResourceManager.GetString("HeaderTextScore", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextTester() As String
            Get
                Return ResourceManager.GetString("HeaderTextTester", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextTestOutput() As String
            Get
                Return ResourceManager.GetString("HeaderTextTestOutput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextTotal() As String
            Get
                Return ResourceManager.GetString("HeaderTextTotal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderTextUnchanged() As String
            Get
                Return ResourceManager.GetString("HeaderTextUnchanged", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HelpLink() As String
            Get
                Return ResourceManager.GetString("HelpLink", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InvalidParentFolder() As String
            Get
                Return ResourceManager.GetString("InvalidParentFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LinksCalculationAborted() As String
            Get
                Return ResourceManager.GetString("LinksCalculationAborted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LinksReady() As String
            Get
                Return ResourceManager.GetString("LinksReady", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LinksRecalculated() As String
            Get
                Return ResourceManager.GetString("LinksRecalculated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized Resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property Log() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Log", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property LongNCCode() As String
            Get
                Return ResourceManager.GetString("LongNCCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MachineName() As String
            Get
                Return ResourceManager.GetString("MachineName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MachineSetup() As String
            Get
                Return ResourceManager.GetString("MachineSetup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MachineSetupEmsSuccessfullySaved() As String
            Get
                Return ResourceManager.GetString("MachineSetupEmsSuccessfullySaved", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MachineSetupXmlSuccessfullyExported() As String
            Get
                Return ResourceManager.GetString("MachineSetupXmlSuccessfullyExported", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MachineTool() As String
            Get
                Return ResourceManager.GetString("MachineTool", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized Resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property MachineTool1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("MachineTool1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property MachineToolNotEnabled() As String
            Get
                Return ResourceManager.GetString("MachineToolNotEnabled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Message() As String
            Get
                Return ResourceManager.GetString("Message", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized Resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property NCCode() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("NCCode", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property NoMachineToolFoldersFound() As String
            Get
                Return ResourceManager.GetString("NoMachineToolFoldersFound", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoOperationsReportedProblems() As String
            Get
                Return ResourceManager.GetString("NoOperationsReportedProblems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NotApplicableAbbreviation() As String
            Get
                Return ResourceManager.GetString("NotApplicableAbbreviation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OlderFileVersionDetected() As String
            Get
                Return ResourceManager.GetString("OlderFileVersionDetected", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenFile() As String
            Get
                Return ResourceManager.GetString("OpenFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OperationsReportedProblems() As String
            Get
                Return ResourceManager.GetString("OperationsReportedProblems", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized Resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property Options() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Options", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property OutputCreatedUnableToCopy() As String
            Get
                Return ResourceManager.GetString("OutputCreatedUnableToCopy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextItem() As String
            Get
                Return ResourceManager.GetString("OutputTextItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextItems() As String
            Get
                Return ResourceManager.GetString("OutputTextItems", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextNCCode() As String
            Get
                Return ResourceManager.GetString("OutputTextNCCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextOutputFile() As String
            Get
                Return ResourceManager.GetString("OutputTextOutputFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextOutputFiles() As String
            Get
                Return ResourceManager.GetString("OutputTextOutputFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextOutputType() As String
            Get
                Return ResourceManager.GetString("OutputTextOutputType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextOutputTypes() As String
            Get
                Return ResourceManager.GetString("OutputTextOutputTypes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextPart() As String
            Get
                Return ResourceManager.GetString("OutputTextPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextParts() As String
            Get
                Return ResourceManager.GetString("OutputTextParts", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextPost() As String
            Get
                Return ResourceManager.GetString("OutputTextPost", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextPosts() As String
            Get
                Return ResourceManager.GetString("OutputTextPosts", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextSelected() As String
            Get
                Return ResourceManager.GetString("OutputTextSelected", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputTextTested() As String
            Get
                Return ResourceManager.GetString("OutputTextTested", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutputType() As String
            Get
                Return ResourceManager.GetString("OutputType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OverwriteConfiguration() As String
            Get
                Return ResourceManager.GetString("OverwriteConfiguration", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PartFile() As String
            Get
                Return ResourceManager.GetString("PartFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PartFileLog() As String
            Get
                Return ResourceManager.GetString("PartFileLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PartName() As String
            Get
                Return ResourceManager.GetString("PartName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PartNotEnabled() As String
            Get
                Return ResourceManager.GetString("PartNotEnabled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PostFailedToCompile() As String
            Get
                Return ResourceManager.GetString("PostFailedToCompile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PostFile() As String
            Get
                Return ResourceManager.GetString("PostFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PostNotEnabled() As String
            Get
                Return ResourceManager.GetString("PostNotEnabled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PostProcessorLog() As String
            Get
                Return ResourceManager.GetString("PostProcessorLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PostSuccessfullyCompiled() As String
            Get
                Return ResourceManager.GetString("PostSuccessfullyCompiled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PreviousCLFileDataSuccessfullyBackedUp() As String
            Get
                Return ResourceManager.GetString("PreviousCLFileDataSuccessfullyBackedUp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ProcessedAllSelectedPartFiles() As String
            Get
                Return ResourceManager.GetString("ProcessedAllSelectedPartFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ProcessFileSuccessfullySaved() As String
            Get
                Return ResourceManager.GetString("ProcessFileSuccessfullySaved", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Processing() As String
            Get
                Return ResourceManager.GetString("Processing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ProcessingPartFilesForThisPost() As String
            Get
                Return ResourceManager.GetString("ProcessingPartFilesForThisPost", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ProcessTechnology() As String
            Get
                Return ResourceManager.GetString("ProcessTechnology", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RebuildFinishedWithFailures() As String
            Get
                Return ResourceManager.GetString("RebuildFinishedWithFailures", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RebuildingOperations() As String
            Get
                Return ResourceManager.GetString("RebuildingOperations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RebuildingOperationsOlderFile() As String
            Get
                Return ResourceManager.GetString("RebuildingOperationsOlderFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RebuildOlderFileFinishedWithFailures() As String
            Get
                Return ResourceManager.GetString("RebuildOlderFileFinishedWithFailures", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RebuiltAll() As String
            Get
                Return ResourceManager.GetString("RebuiltAll", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RebuiltAllOlderFile() As String
            Get
                Return ResourceManager.GetString("RebuiltAllOlderFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ResavingAfterRebuild() As String
            Get
                Return ResourceManager.GetString("ResavingAfterRebuild", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ResavingAfterRebuildEspritEdge() As String
            Get
                Return ResourceManager.GetString("ResavingAfterRebuildEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ResetToInstallationDefaults() As String
            Get
                Return ResourceManager.GetString("ResetToInstallationDefaults", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ResultDetailsWorksheetName() As String
            Get
                Return ResourceManager.GetString("ResultDetailsWorksheetName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RunningGP() As String
            Get
                Return ResourceManager.GetString("RunningGP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectParentFolder() As String
            Get
                Return ResourceManager.GetString("SelectParentFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SkippingFileDueToRebuildErrors() As String
            Get
                Return ResourceManager.GetString("SkippingFileDueToRebuildErrors", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Source() As String
            Get
                Return ResourceManager.GetString("Source", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StackTrace() As String
            Get
                Return ResourceManager.GetString("StackTrace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StandardNCCode() As String
            Get
                Return ResourceManager.GetString("StandardNCCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StatusProcessingCompleted() As String
            Get
                Return ResourceManager.GetString("StatusProcessingCompleted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StockAutomationComplete() As String
            Get
                Return ResourceManager.GetString("StockAutomationComplete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StockAutomationIssuesReported() As String
            Get
                Return ResourceManager.GetString("StockAutomationIssuesReported", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StockAutomationWaitingOn() As String
            Get
                Return ResourceManager.GetString("StockAutomationWaitingOn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SuccessfullyCreatedBackupFile() As String
            Get
                Return ResourceManager.GetString("SuccessfullyCreatedBackupFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SuccessfullyResavedAfterRebuild() As String
            Get
                Return ResourceManager.GetString("SuccessfullyResavedAfterRebuild", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SuccessfullyResavedAfterRebuildEspritEdge() As String
            Get
                Return ResourceManager.GetString("SuccessfullyResavedAfterRebuildEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TargetSite() As String
            Get
                Return ResourceManager.GetString("TargetSite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TestOutputNotCreated() As String
            Get
                Return ResourceManager.GetString("TestOutputNotCreated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TestOutputSuccessfullyCreated() As String
            Get
                Return ResourceManager.GetString("TestOutputSuccessfullyCreated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ToolLibrary() As String
            Get
                Return ResourceManager.GetString("ToolLibrary", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ToolsSuccessfullySaved() As String
            Get
                Return ResourceManager.GetString("ToolsSuccessfullySaved", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TryAgainPrompt() As String
            Get
                Return ResourceManager.GetString("TryAgainPrompt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnableToAcessClipboard() As String
            Get
                Return ResourceManager.GetString("UnableToAcessClipboard", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnableToFindSequenceNumber() As String
            Get
                Return ResourceManager.GetString("UnableToFindSequenceNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UpdateReportsLog() As String
            Get
                Return ResourceManager.GetString("UpdateReportsLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserAborting() As String
            Get
                Return ResourceManager.GetString("UserAborting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UsingExistingTestOutput() As String
            Get
                Return ResourceManager.GetString("UsingExistingTestOutput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WaitingForLinks() As String
            Get
                Return ResourceManager.GetString("WaitingForLinks", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningCannotReportToExcelCreatingCsvInstead() As String
            Get
                Return ResourceManager.GetString("WarningCannotReportToExcelCreatingCsvInstead", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningFileVersionOlderMayNeedRebuild() As String
            Get
                Return ResourceManager.GetString("WarningFileVersionOlderMayNeedRebuild", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningFileVersionOlderMayNeedRebuildEspritEdge() As String
            Get
                Return ResourceManager.GetString("WarningFileVersionOlderMayNeedRebuildEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningMachineSetupExportedButUnableToCopy() As String
            Get
                Return ResourceManager.GetString("WarningMachineSetupExportedButUnableToCopy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningNoUnsuppressedOperations() As String
            Get
                Return ResourceManager.GetString("WarningNoUnsuppressedOperations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningOperationNotRebuildable() As String
            Get
                Return ResourceManager.GetString("WarningOperationNotRebuildable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToBackUpPreviousCLFileData() As String
            Get
                Return ResourceManager.GetString("WarningUnableToBackUpPreviousCLFileData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToExportMachineSetup() As String
            Get
                Return ResourceManager.GetString("WarningUnableToExportMachineSetup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToOverwriteCLFile() As String
            Get
                Return ResourceManager.GetString("WarningUnableToOverwriteCLFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToOverwriteLookupTable() As String
            Get
                Return ResourceManager.GetString("WarningUnableToOverwriteLookupTable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToSaveAfterRebuild() As String
            Get
                Return ResourceManager.GetString("WarningUnableToSaveAfterRebuild", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToSaveMachineSetup() As String
            Get
                Return ResourceManager.GetString("WarningUnableToSaveMachineSetup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToSaveProcessFile() As String
            Get
                Return ResourceManager.GetString("WarningUnableToSaveProcessFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToSaveToolsFile() As String
            Get
                Return ResourceManager.GetString("WarningUnableToSaveToolsFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToSetSavedFlag() As String
            Get
                Return ResourceManager.GetString("WarningUnableToSetSavedFlag", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningUnableToUpdateFileProperties() As String
            Get
                Return ResourceManager.GetString("WarningUnableToUpdateFileProperties", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
