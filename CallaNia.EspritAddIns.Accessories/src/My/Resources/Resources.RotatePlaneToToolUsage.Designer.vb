Option Strict On
Option Explicit On

Namespace My.Resources

    Friend Partial Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RotatePlaneMinus9032() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotatePlaneMinus9032", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property RotatePlaneMinus90HelpString() As String
            Get
                Return ResourceManager.GetString("RotatePlaneMinus90HelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property RotatePlaneMinus90ToolTip() As String
            Get
                Return ResourceManager.GetString("RotatePlaneMinus90ToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RotatePlanePlus9016() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotatePlanePlus9016", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RotatePlanePlus9032() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotatePlanePlus9032", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property RotatePlanePlus90HelpString() As String
            Get
                Return ResourceManager.GetString("RotatePlanePlus90HelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property RotatePlanePlus90ToolTip() As String
            Get
                Return ResourceManager.GetString("RotatePlanePlus90ToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property RotateTranslateHelpString() As String
            Get
                Return ResourceManager.GetString("RotateTranslateHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property RotateTranslateToolTip() As String
            Get
                Return ResourceManager.GetString("RotateTranslateToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveAllProcesses16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAllProcesses16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveAllProcesses32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAllProcesses32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesAllFailed() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesAllFailed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesAllSucceeded() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesAllSucceeded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesChildProcessFileNameSuffix() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesChildProcessFileNameSuffix", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesErrorConverting() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesErrorConverting", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesErrorSaving() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesErrorSaving", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesFileNotSaved() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesFileNotSaved", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesFileNotSavedEspritEdge() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesFileNotSavedEspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesFolderNotEmpty() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesFolderNotEmpty", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesHelpString() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesMixedResults() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesMixedResults", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesNoOperations() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesNoOperations", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesParentProcessFileNameSuffix() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesParentProcessFileNameSuffix", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesSelectParentFolder() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesSelectParentFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesToolTip() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAllProcessesUnableToCreateDestinationFolder() As String
            Get
                Return ResourceManager.GetString("SaveAllProcessesUnableToCreateDestinationFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveAnalysisParameters16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAnalysisParameters16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveAnalysisParameters32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAnalysisParameters32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAnalysisParametersFileToSave() As String
            Get
                Return ResourceManager.GetString("SaveAnalysisParametersFileToSave", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAnalysisParametersHelpString() As String
            Get
                Return ResourceManager.GetString("SaveAnalysisParametersHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAnalysisParametersToolTip() As String
            Get
                Return ResourceManager.GetString("SaveAnalysisParametersToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveAsNewName32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAsNewName32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAsNewNameDefaultFilename() As String
            Get
                Return ResourceManager.GetString("SaveAsNewNameDefaultFilename", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAsNewNameEnterNewFilename() As String
            Get
                Return ResourceManager.GetString("SaveAsNewNameEnterNewFilename", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAsNewNameHelpString() As String
            Get
                Return ResourceManager.GetString("SaveAsNewNameHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAsNewNameInvalidFilenameCharacters() As String
            Get
                Return ResourceManager.GetString("SaveAsNewNameInvalidFilenameCharacters", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveAsNewNameToolTip() As String
            Get
                Return ResourceManager.GetString("SaveAsNewNameToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveDimensioningParameters16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveDimensioningParameters16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveDimensioningParameters32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveDimensioningParameters32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveDimensioningParametersFileToSave() As String
            Get
                Return ResourceManager.GetString("SaveDimensioningParametersFileToSave", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveDimensioningParametersHelpString() As String
            Get
                Return ResourceManager.GetString("SaveDimensioningParametersHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveDimensioningParametersToolTip() As String
            Get
                Return ResourceManager.GetString("SaveDimensioningParametersToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ScaleDimensioningParameters16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScaleDimensioningParameters16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ScaleDimensioningParameters32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScaleDimensioningParameters32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ScaleDimensioningParametersEnterScaleFactor() As String
            Get
                Return ResourceManager.GetString("ScaleDimensioningParametersEnterScaleFactor", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ScaleDimensioningParametersHelpString() As String
            Get
                Return ResourceManager.GetString("ScaleDimensioningParametersHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ScaleDimensioningParametersInvalidScaleFactor() As String
            Get
                Return ResourceManager.GetString("ScaleDimensioningParametersInvalidScaleFactor", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ScaleDimensioningParametersToolTip() As String
            Get
                Return ResourceManager.GetString("ScaleDimensioningParametersToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SeeOutputWindowForDetails() As String
            Get
                Return ResourceManager.GetString("SeeOutputWindowForDetails", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectFeaturePtopToReverseHoleDirection() As String
            Get
                Return ResourceManager.GetString("SelectFeaturePtopToReverseHoleDirection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectFinishOperationToPlungeMill() As String
            Get
                Return ResourceManager.GetString("SelectFinishOperationToPlungeMill", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SelectionArrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelectionArrow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SelectionAssistant16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelectionAssistant16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SelectionAssistant32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelectionAssistant32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionAssistantHelpString() As String
            Get
                Return ResourceManager.GetString("SelectionAssistantHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionAssistantSearchLevel() As String
            Get
                Return ResourceManager.GetString("SelectionAssistantSearchLevel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionAssistantToolTip() As String
            Get
                Return ResourceManager.GetString("SelectionAssistantToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionFilterEdges() As String
            Get
                Return ResourceManager.GetString("SelectionFilterEdges", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionFilterFaces() As String
            Get
                Return ResourceManager.GetString("SelectionFilterFaces", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionFilterLoops() As String
            Get
                Return ResourceManager.GetString("SelectionFilterLoops", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionFilterVertices() As String
            Get
                Return ResourceManager.GetString("SelectionFilterVertices", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SelectionManager16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelectionManager16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SelectionManager32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelectionManager32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerEdit() As String
            Get
                Return ResourceManager.GetString("SelectionManagerEdit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerEnterSelectionName() As String
            Get
                Return ResourceManager.GetString("SelectionManagerEnterSelectionName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerErrorCaption() As String
            Get
                Return ResourceManager.GetString("SelectionManagerErrorCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerHelpString() As String
            Get
                Return ResourceManager.GetString("SelectionManagerHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerOpenSelectionManager() As String
            Get
                Return ResourceManager.GetString("SelectionManagerOpenSelectionManager", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerRenameSelection() As String
            Get
                Return ResourceManager.GetString("SelectionManagerRenameSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerReplaceContentsPrompt() As String
            Get
                Return ResourceManager.GetString("SelectionManagerReplaceContentsPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerReplaceSelection() As String
            Get
                Return ResourceManager.GetString("SelectionManagerReplaceSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerSaveSelection() As String
            Get
                Return ResourceManager.GetString("SelectionManagerSaveSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerSelection() As String
            Get
                Return ResourceManager.GetString("SelectionManagerSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerSelectionAlreadyExists() As String
            Get
                Return ResourceManager.GetString("SelectionManagerSelectionAlreadyExists", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectionManagerToolTip() As String
            Get
                Return ResourceManager.GetString("SelectionManagerToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectLicenseCaption() As String
            Get
                Return ResourceManager.GetString("SelectLicenseCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectLicenseMessage() As String
            Get
                Return ResourceManager.GetString("SelectLicenseMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectPackageFile() As String
            Get
                Return ResourceManager.GetString("SelectPackageFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectSolidModelOrPartFeature() As String
            Get
                Return ResourceManager.GetString("SelectSolidModelOrPartFeature", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ShowCustomIsometricViewsDialog16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShowCustomIsometricViewsDialog16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ShowCustomIsometricViewsDialog32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShowCustomIsometricViewsDialog32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowCustomIsometricViewsDialogHelpString() As String
            Get
                Return ResourceManager.GetString("ShowCustomIsometricViewsDialogHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowCustomIsometricViewsDialogToolTip() As String
            Get
                Return ResourceManager.GetString("ShowCustomIsometricViewsDialogToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowDialogPicture() As String
            Get
                Return ResourceManager.GetString("ShowDialogPicture", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ShowToolUsageDialog16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShowToolUsageDialog16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ShowToolUsageDialog32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShowToolUsageDialog32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowToolUsageDialogHelpString() As String
            Get
                Return ResourceManager.GetString("ShowToolUsageDialogHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowToolUsageDialogNoTools() As String
            Get
                Return ResourceManager.GetString("ShowToolUsageDialogNoTools", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowToolUsageDialogNoToolsEspritEdge() As String
            Get
                Return ResourceManager.GetString("ShowToolUsageDialogNoToolsEspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowToolUsageDialogToolTip() As String
            Get
                Return ResourceManager.GetString("ShowToolUsageDialogToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SimpleSplit16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SimpleSplit16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SimpleSplit32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SimpleSplit32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SimpleSplitHelpString() As String
            Get
                Return ResourceManager.GetString("SimpleSplitHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SimpleSplitPickElementToSplit() As String
            Get
                Return ResourceManager.GetString("SimpleSplitPickElementToSplit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SimpleSplitPickPointToSplitAt() As String
            Get
                Return ResourceManager.GetString("SimpleSplitPickPointToSplitAt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SimpleSplitToolTip() As String
            Get
                Return ResourceManager.GetString("SimpleSplitToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SmashToolpath16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmashToolpath16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SmashToolpath32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmashToolpath32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SmashToolpathHelpString() As String
            Get
                Return ResourceManager.GetString("SmashToolpathHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SmashToolpathSelectOperation() As String
            Get
                Return ResourceManager.GetString("SmashToolpathSelectOperation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SmashToolpathToolTip() As String
            Get
                Return ResourceManager.GetString("SmashToolpathToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SolidPropertiesHelpHelpString() As String
            Get
                Return ResourceManager.GetString("SolidPropertiesHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SolidsAccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("SolidsAccessoriesToolbarName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SpindleSpeedRPM() As String
            Get
                Return ResourceManager.GetString("SpindleSpeedRPM", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SplitAll16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SplitAll16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SplitAll32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SplitAll32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SplitAllGroupSelectFirst() As String
            Get
                Return ResourceManager.GetString("SplitAllGroupSelectFirst", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SplitAllHelpString() As String
            Get
                Return ResourceManager.GetString("SplitAllHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SplitAllNoPointsSelected() As String
            Get
                Return ResourceManager.GetString("SplitAllNoPointsSelected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SplitAllNosplitableElementsSelected() As String
            Get
                Return ResourceManager.GetString("SplitAllNosplitableElementsSelected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SplitAllToolTip() As String
            Get
                Return ResourceManager.GetString("SplitAllToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StandardViewsRelativeInitialPrompt0() As String
            Get
                Return ResourceManager.GetString("StandardViewsRelativeInitialPrompt0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StandardViewsRelativeInitialPrompt1() As String
            Get
                Return ResourceManager.GetString("StandardViewsRelativeInitialPrompt1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StandardViewsRelativeInitialPrompt2() As String
            Get
                Return ResourceManager.GetString("StandardViewsRelativeInitialPrompt2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StandardViewsRelativeInitialPrompt3() As String
            Get
                Return ResourceManager.GetString("StandardViewsRelativeInitialPrompt3", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StandardViewsRelativeInitialPrompt3EspritEdge() As String
            Get
                Return ResourceManager.GetString("StandardViewsRelativeInitialPrompt3EspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SteadyRestEditorHelpHelpString() As String
            Get
                Return ResourceManager.GetString("SteadyRestEditorHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SubFeatureDefaultName() As String
            Get
                Return ResourceManager.GetString("SubFeatureDefaultName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SwapLayers16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SwapLayers16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SwapLayers32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SwapLayers32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SwapLayersHelpString() As String
            Get
                Return ResourceManager.GetString("SwapLayersHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SwapLayersToolTip() As String
            Get
                Return ResourceManager.GetString("SwapLayersToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyCustomTextCaption() As String
            Get
                Return ResourceManager.GetString("TechnologyCustomTextCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterBuiltIn() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterBuiltIn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterCaption() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterCLCode() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterCLCode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterExpression() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterExpression", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterGroup() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterName() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterSubGroup() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterSubGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterUserAdded() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterUserAdded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterValue() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterValue", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyParameterValueType() As String
            Get
                Return ResourceManager.GetString("TechnologyParameterValueType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyProperties() As String
            Get
                Return ResourceManager.GetString("TechnologyProperties", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyPropertiesClassName() As String
            Get
                Return ResourceManager.GetString("TechnologyPropertiesClassName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechnologyPropertiesDescription() As String
            Get
                Return ResourceManager.GetString("TechnologyPropertiesDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TechPageMachineFunctionsGroup() As String
            Get
                Return ResourceManager.GetString("TechPageMachineFunctionsGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TextHighlightColor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TextHighlightColor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleAddInToolbarVisibility() As String
            Get
                Return ResourceManager.GetString("ToggleAddInToolbarVisibility", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ToggleAddInToolbarVisibility16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ToggleAddInToolbarVisibility16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ToggleAddInToolbarVisibility32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ToggleAddInToolbarVisibility32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleAddInToolbarVisibilityHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleAddInToolbarVisibilityHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarAccessoriesHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarAccessoriesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarAnalysisHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarAnalysisHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarDimensioningHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarDimensioningHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarFeatureAccessoriesHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarFeatureAccessoriesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarFeatureShapesHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarFeatureShapesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarLayersAndPlanesHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarLayersAndPlanesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarMachiningHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarMachiningHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarSolidsAccessoriesHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarSolidsAccessoriesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToggleToolbarTransformationHelpString() As String
            Get
                Return ResourceManager.GetString("ToggleToolbarTransformationHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TombstoneManagerHelpHelpString() As String
            Get
                Return ResourceManager.GetString("TombstoneManagerHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolBarcodesTabText() As String
            Get
                Return ResourceManager.GetString("ToolBarcodesTabText", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolBarcodeString() As String
            Get
                Return ResourceManager.GetString("ToolBarcodeString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolBarcodeStringsGroupText() As String
            Get
                Return ResourceManager.GetString("ToolBarcodeStringsGroupText", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolEditorHelpHelpString() As String
            Get
                Return ResourceManager.GetString("ToolEditorHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolingAccessoriesHelpToolTip() As String
            Get
                Return ResourceManager.GetString("ToolingAccessoriesHelpToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolingToolbarName() As String
            Get
                Return ResourceManager.GetString("ToolingToolbarName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageCLCode() As String
            Get
                Return ResourceManager.GetString("ToolUsageCLCode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageEditOperationTooManyOperationsSelected() As String
            Get
                Return ResourceManager.GetString("ToolUsageEditOperationTooManyOperationsSelected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageOperationCount() As String
            Get
                Return ResourceManager.GetString("ToolUsageOperationCount", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageOperationIsParent() As String
            Get
                Return ResourceManager.GetString("ToolUsageOperationIsParent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageOperationName() As String
            Get
                Return ResourceManager.GetString("ToolUsageOperationName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageOperationNumber() As String
            Get
                Return ResourceManager.GetString("ToolUsageOperationNumber", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageOperationType() As String
            Get
                Return ResourceManager.GetString("ToolUsageOperationType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageParentOperationNumber() As String
            Get
                Return ResourceManager.GetString("ToolUsageParentOperationNumber", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsagePropertyName() As String
            Get
                Return ResourceManager.GetString("ToolUsagePropertyName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageToolId() As String
            Get
                Return ResourceManager.GetString("ToolUsageToolId", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolUsageToolNumber() As String
            Get
                Return ResourceManager.GetString("ToolUsageToolNumber", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
