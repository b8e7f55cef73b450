Namespace My.Resources
    Partial Friend Module Resources

        Friend ReadOnly Property LinearBroachingStepInFinishDiameter() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepInFinishDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepInFinishStock() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepInFinishStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepInStartDiameter() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepInStartDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepInStartOffset() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepInStartOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepTotalDistance() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepTotalDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStrokeCount() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStrokeCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingTaperAngle() As String
            Get
                Return ResourceManager.GetString("LinearBroachingTaperAngle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LinearBroachingTool16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LinearBroachingTool16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LinearBroachingTool32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LinearBroachingTool32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolBottomClearanceError() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolBottomClearanceError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolExtendedDimension() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolExtendedDimension", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolExtendedDimensionWarning() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolExtendedDimensionWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolHelpString() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolInvalidCustomGeometryFeature() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolInvalidCustomGeometryFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolInvalidCustomGeometryFile() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolInvalidCustomGeometryFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolPathMode() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolPathMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolPathModeFull() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolPathModeFull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolPathModeMinimal() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolPathModeMinimal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolRadialDimension() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolRadialDimension", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolRadialDimensionWarning() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolRadialDimensionWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolSide() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolSide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingToolToolTip() As String
            Get
                Return ResourceManager.GetString("LinearBroachingToolToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingUnableToCreateFeature() As String
            Get
                Return ResourceManager.GetString("LinearBroachingUnableToCreateFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingYAxisClosedFeatureError() As String
            Get
                Return ResourceManager.GetString("LinearBroachingYAxisClosedFeatureError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingYAxisFeatureRecognitionFailed() As String
            Get
                Return ResourceManager.GetString("LinearBroachingYAxisFeatureRecognitionFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingYAxisNoValidSelection() As String
            Get
                Return ResourceManager.GetString("LinearBroachingYAxisNoValidSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LinearBroachingYAxisOperation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LinearBroachingYAxisOperation16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LinearBroachingYAxisOperation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LinearBroachingYAxisOperation32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingYAxisOperationDefaultName() As String
            Get
                Return ResourceManager.GetString("LinearBroachingYAxisOperationDefaultName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingYAxisOperationHelpString() As String
            Get
                Return ResourceManager.GetString("LinearBroachingYAxisOperationHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingYAxisOperationToolTip() As String
            Get
                Return ResourceManager.GetString("LinearBroachingYAxisOperationToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingZFeedratePM() As String
            Get
                Return ResourceManager.GetString("LinearBroachingZFeedratePM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachToolTabText() As String
            Get
                Return ResourceManager.GetString("LinearBroachToolTabText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LocalViewFront() As String
            Get
                Return ResourceManager.GetString("LocalViewFront", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LocalViewIsometric() As String
            Get
                Return ResourceManager.GetString("LocalViewIsometric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LocalViewLeft() As String
            Get
                Return ResourceManager.GetString("LocalViewLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LocalViewTop() As String
            Get
                Return ResourceManager.GetString("LocalViewTop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineName() As String
            Get
                Return ResourceManager.GetString("MachineName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineNameDisplay() As String
            Get
                Return ResourceManager.GetString("MachineNameDisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachinePackages() As String
            Get
                Return ResourceManager.GetString("MachinePackages", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupErrorDuplicateSpindleName() As String
            Get
                Return ResourceManager.GetString("MachineSetupErrorDuplicateSpindleName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupErrorDuplicateTurretName() As String
            Get
                Return ResourceManager.GetString("MachineSetupErrorDuplicateTurretName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupErrorSpindleNameDuplicateOfTurretName() As String
            Get
                Return ResourceManager.GetString("MachineSetupErrorSpindleNameDuplicateOfTurretName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachiningAccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("MachiningAccessoriesToolbarName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManageLayersHelpString() As String
            Get
                Return ResourceManager.GetString("ManageLayersHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManageLayersToolTip() As String
            Get
                Return ResourceManager.GetString("ManageLayersToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManagePlanesHelpString() As String
            Get
                Return ResourceManager.GetString("ManagePlanesHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManagePlanesToolTip() As String
            Get
                Return ResourceManager.GetString("ManagePlanesToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaskWithHeadTurret() As String
            Get
                Return ResourceManager.GetString("MaskWithHeadTurret", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaskWithHolder() As String
            Get
                Return ResourceManager.GetString("MaskWithHolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaskWithTool() As String
            Get
                Return ResourceManager.GetString("MaskWithTool", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurePlusHelpHelpString() As String
            Get
                Return ResourceManager.GetString("MeasurePlusHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MillCutOff16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MillCutOff16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MillCutOff32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MillCutOff32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MillCutOffHelpString() As String
            Get
                Return ResourceManager.GetString("MillCutOffHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MillCutOffToolTip() As String
            Get
                Return ResourceManager.GetString("MillCutOffToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MirrorFreeFormFeature16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MirrorFreeFormFeature16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MirrorFreeFormFeature32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MirrorFreeFormFeature32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MirrorFreeFormFeatureHelpString() As String
            Get
                Return ResourceManager.GetString("MirrorFreeFormFeatureHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorFreeFormFeatureNoneSelected() As String
            Get
                Return ResourceManager.GetString("MirrorFreeFormFeatureNoneSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorFreeFormFeatureToolTip() As String
            Get
                Return ResourceManager.GetString("MirrorFreeFormFeatureToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorPlaneDefaultName() As String
            Get
                Return ResourceManager.GetString("MirrorPlaneDefaultName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModifyDimensionNoteTextPrompt() As String
            Get
                Return ResourceManager.GetString("ModifyDimensionNoteTextPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModifyDimensionText() As String
            Get
                Return ResourceManager.GetString("ModifyDimensionText", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ModifyLeader16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ModifyLeader16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ModifyLeader32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ModifyLeader32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ModifyLeaderHelpString() As String
            Get
                Return ResourceManager.GetString("ModifyLeaderHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModifyLeaderToolTip() As String
            Get
                Return ResourceManager.GetString("ModifyLeaderToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModifyNoteText() As String
            Get
                Return ResourceManager.GetString("ModifyNoteText", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ModifyText16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ModifyText16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ModifyText32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ModifyText32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ModifyTextHelpString() As String
            Get
                Return ResourceManager.GetString("ModifyTextHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModifyTextToolTip() As String
            Get
                Return ResourceManager.GetString("ModifyTextToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoveDimensionText16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveDimensionText16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoveDimensionText32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveDimensionText32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveDimensionTextHelpString() As String
            Get
                Return ResourceManager.GetString("MoveDimensionTextHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MoveDimensionTextPrompt1() As String
            Get
                Return ResourceManager.GetString("MoveDimensionTextPrompt1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MoveDimensionTextPrompt2() As String
            Get
                Return ResourceManager.GetString("MoveDimensionTextPrompt2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MoveDimensionTextToolTip() As String
            Get
                Return ResourceManager.GetString("MoveDimensionTextToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoveOriginPoint16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveOriginPoint16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MoveOriginPoint32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveOriginPoint32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveOriginPointHelpString() As String
            Get
                Return ResourceManager.GetString("MoveOriginPointHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MoveOriginPointPrompt() As String
            Get
                Return ResourceManager.GetString("MoveOriginPointPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MoveOriginPointToolTip() As String
            Get
                Return ResourceManager.GetString("MoveOriginPointToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MultiCrossSection16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MultiCrossSection16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MultiCrossSection32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MultiCrossSection32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionFeatureName() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionFeatureName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionFeatureSetName() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionFeatureSetName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionFixedStepBetween() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionFixedStepBetween", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionGroupEmptyMessage() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionGroupEmptyMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionGroupErrorMessage() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionGroupErrorMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionHelpString() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionInternalFeatureName() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionInternalFeatureName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionInternalFeaturesSetName() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionInternalFeaturesSetName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionMaximumStepBetween() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionMaximumStepBetween", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionOrderBottomUp() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionOrderBottomUp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionOrderTopDown() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionOrderTopDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionStepStrategyFixedRelativeToZ0() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionStepStrategyFixedRelativeToZ0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionStepStrategyFixedUntilLast() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionStepStrategyFixedUntilLast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionStepStrategyUniform() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionStepStrategyUniform", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiCrossSectionToolTip() As String
            Get
                Return ResourceManager.GetString("MultiCrossSectionToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property No() As String
            Get
                Return ResourceManager.GetString("No", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoOperationsInCurrentDocument() As String
            Get
                Return ResourceManager.GetString("NoOperationsInCurrentDocument", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property NotesEditor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("NotesEditor", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorAlreadyOpenCaption() As String
            Get
                Return ResourceManager.GetString("NotesEditorAlreadyOpenCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorAlreadyOpenMessage() As String
            Get
                Return ResourceManager.GetString("NotesEditorAlreadyOpenMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorConflictingChangesCaption() As String
            Get
                Return ResourceManager.GetString("NotesEditorConflictingChangesCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorConflictingChangesMessage() As String
            Get
                Return ResourceManager.GetString("NotesEditorConflictingChangesMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorConflictingChangesMessageEspritEdge() As String
            Get
                Return ResourceManager.GetString("NotesEditorConflictingChangesMessageEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorErrorCaption() As String
            Get
                Return ResourceManager.GetString("NotesEditorErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorTabCaption() As String
            Get
                Return ResourceManager.GetString("NotesEditorTabCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorUnableToCreateMessage() As String
            Get
                Return ResourceManager.GetString("NotesEditorUnableToCreateMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotesEditorUnableToReloadMessage() As String
            Get
                Return ResourceManager.GetString("NotesEditorUnableToReloadMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoToolSelected() As String
            Get
                Return ResourceManager.GetString("NoToolSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OldAutoChainConfirmationMessage1() As String
            Get
                Return ResourceManager.GetString("OldAutoChainConfirmationMessage1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OldAutoChainConfirmationMessage2() As String
            Get
                Return ResourceManager.GetString("OldAutoChainConfirmationMessage2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OldAutoChainConfirmationMessage3() As String
            Get
                Return ResourceManager.GetString("OldAutoChainConfirmationMessage3", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OpenAnalysisParameters16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenAnalysisParameters16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OpenAnalysisParameters32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenAnalysisParameters32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenAnalysisParametersFileToOpen() As String
            Get
                Return ResourceManager.GetString("OpenAnalysisParametersFileToOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenAnalysisParametersHelpString() As String
            Get
                Return ResourceManager.GetString("OpenAnalysisParametersHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenAnalysisParametersOpenFileError() As String
            Get
                Return ResourceManager.GetString("OpenAnalysisParametersOpenFileError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenAnalysisParametersToolTip() As String
            Get
                Return ResourceManager.GetString("OpenAnalysisParametersToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OpenDimensioningParameters16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenDimensioningParameters16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OpenDimensioningParameters32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenDimensioningParameters32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenDimensioningParametersFileToOpen() As String
            Get
                Return ResourceManager.GetString("OpenDimensioningParametersFileToOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenDimensioningParametersFontChanged() As String
            Get
                Return ResourceManager.GetString("OpenDimensioningParametersFontChanged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenDimensioningParametersHelpString() As String
            Get
                Return ResourceManager.GetString("OpenDimensioningParametersHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenDimensioningParametersInvalidDataFound() As String
            Get
                Return ResourceManager.GetString("OpenDimensioningParametersInvalidDataFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenDimensioningParametersNoValidData() As String
            Get
                Return ResourceManager.GetString("OpenDimensioningParametersNoValidData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenDimensioningParametersOpenFileError() As String
            Get
                Return ResourceManager.GetString("OpenDimensioningParametersOpenFileError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenDimensioningParametersToolTip() As String
            Get
                Return ResourceManager.GetString("OpenDimensioningParametersToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationCoolantCaption() As String
            Get
                Return ResourceManager.GetString("OperationCoolantCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationFeedUnitCaption() As String
            Get
                Return ResourceManager.GetString("OperationFeedUnitCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationIndex() As String
            Get
                Return ResourceManager.GetString("OperationIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationKey() As String
            Get
                Return ResourceManager.GetString("OperationKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationLengthCompRegisterCaption() As String
            Get
                Return ResourceManager.GetString("OperationLengthCompRegisterCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationName() As String
            Get
                Return ResourceManager.GetString("OperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationNumberAndName() As String
            Get
                Return ResourceManager.GetString("OperationNumberAndName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationProperties() As String
            Get
                Return ResourceManager.GetString("OperationProperties", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OrganizedLayersRenumberErrorMessage() As String
            Get
                Return ResourceManager.GetString("OrganizedLayersRenumberErrorMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OrganizedLayersRenumberErrorSuffix() As String
            Get
                Return ResourceManager.GetString("OrganizedLayersRenumberErrorSuffix", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OrganizeLayers16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OrganizeLayers16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OrganizeLayers32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OrganizeLayers32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OrganizeLayersHelpString() As String
            Get
                Return ResourceManager.GetString("OrganizeLayersHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OrganizeLayersToolTip() As String
            Get
                Return ResourceManager.GetString("OrganizeLayersToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PackAndSaveAsNewName32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PackAndSaveAsNewName32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PackAndSaveAsNewNameHelpString() As String
            Get
                Return ResourceManager.GetString("PackAndSaveAsNewNameHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackAndSaveAsNewNameToolTip() As String
            Get
                Return ResourceManager.GetString("PackAndSaveAsNewNameToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParameterProperties() As String
            Get
                Return ResourceManager.GetString("ParameterProperties", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PartConfigurationManagerHelpHelpString() As String
            Get
                Return ResourceManager.GetString("PartConfigurationManagerHelpHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PartFlipFailedToGetInnerDiameter() As String
            Get
                Return ResourceManager.GetString("PartFlipFailedToGetInnerDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PartFlipFailedToGetOuterDiameter() As String
            Get
                Return ResourceManager.GetString("PartFlipFailedToGetOuterDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PercentSign() As String
            Get
                Return ResourceManager.GetString("PercentSign", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlanePropertiesToolTip() As String
            Get
                Return ResourceManager.GetString("PlanePropertiesToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlaneTypesAllPlanes() As String
            Get
                Return ResourceManager.GetString("PlaneTypesAllPlanes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlaneTypesViewPlanes() As String
            Get
                Return ResourceManager.GetString("PlaneTypesViewPlanes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlaneTypesWorkPlanes() As String
            Get
                Return ResourceManager.GetString("PlaneTypesWorkPlanes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PlotCustomToolGeometry16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PlotCustomToolGeometry16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PlotCustomToolGeometry32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PlotCustomToolGeometry32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PlotCustomToolGeometryHelpString() As String
            Get
                Return ResourceManager.GetString("PlotCustomToolGeometryHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlotCustomToolGeometryNoCustomTools() As String
            Get
                Return ResourceManager.GetString("PlotCustomToolGeometryNoCustomTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlotCustomToolGeometryNoCustomToolsEspritEdge() As String
            Get
                Return ResourceManager.GetString("PlotCustomToolGeometryNoCustomToolsEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlotCustomToolGeometryToolTip() As String
            Get
                Return ResourceManager.GetString("PlotCustomToolGeometryToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PlungeMill16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PlungeMill16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PlungeMill32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PlungeMill32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillBoreOffsetCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillBoreOffsetCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCannedCycleNCOutputCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillCannedCycleNCOutputCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCutUphillOnlyCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillCutUphillOnlyCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeBore() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeBore", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
