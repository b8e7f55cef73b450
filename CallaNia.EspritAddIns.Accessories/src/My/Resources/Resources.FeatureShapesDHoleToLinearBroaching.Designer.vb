Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesDHole16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesDHole16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesDHole32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesDHole32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesDHoleHelpString() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDHoleHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesDHolePrompt() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDHolePrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesDHoleToolTip() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDHoleToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesPolygon16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesPolygon16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesPolygon32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesPolygon32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesPolygonHelpString() As String
            Get
                Return ResourceManager.GetString("FeatureShapesPolygonHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesPolygonPrompt() As String
            Get
                Return ResourceManager.GetString("FeatureShapesPolygonPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesPolygonToolTip() As String
            Get
                Return ResourceManager.GetString("FeatureShapesPolygonToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesRectangle16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesRectangle16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesRectangle32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesRectangle32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesRectangleHelpString() As String
            Get
                Return ResourceManager.GetString("FeatureShapesRectangleHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesRectanglePrompt() As String
            Get
                Return ResourceManager.GetString("FeatureShapesRectanglePrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesRectangleToolTip() As String
            Get
                Return ResourceManager.GetString("FeatureShapesRectangleToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesSlot16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesSlot16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesSlot32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesSlot32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesSlotHelpString() As String
            Get
                Return ResourceManager.GetString("FeatureShapesSlotHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesSlotPrompt() As String
            Get
                Return ResourceManager.GetString("FeatureShapesSlotPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesSlotToolTip() As String
            Get
                Return ResourceManager.GetString("FeatureShapesSlotToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesToolbarName() As String
            Get
                Return ResourceManager.GetString("FeatureShapesToolbarName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeFeatureChains() As String
            Get
                Return ResourceManager.GetString("FeatureTypeFeatureChains", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeFeaturePtops() As String
            Get
                Return ResourceManager.GetString("FeatureTypeFeaturePtops", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileLockedOpenReadOnlyPrompt1() As String
            Get
                Return ResourceManager.GetString("FileLockedOpenReadOnlyPrompt1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileLockedOpenReadOnlyPrompt1EspritEdge() As String
            Get
                Return ResourceManager.GetString("FileLockedOpenReadOnlyPrompt1EspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileLockedOpenReadOnlyPrompt2() As String
            Get
                Return ResourceManager.GetString("FileLockedOpenReadOnlyPrompt2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileLockedOpenReadOnlyPrompt3() As String
            Get
                Return ResourceManager.GetString("FileLockedOpenReadOnlyPrompt3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileLockedOpenReadOnlyPrompt3EspritEdge() As String
            Get
                Return ResourceManager.GetString("FileLockedOpenReadOnlyPrompt3EspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileLockedTitle() As String
            Get
                Return ResourceManager.GetString("FileLockedTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileLockedTitleEspritEdge() As String
            Get
                Return ResourceManager.GetString("FileLockedTitleEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileNotLockedOpenReadOnlyPrompt1() As String
            Get
                Return ResourceManager.GetString("FileNotLockedOpenReadOnlyPrompt1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileNotLockedOpenReadOnlyPrompt2() As String
            Get
                Return ResourceManager.GetString("FileNotLockedOpenReadOnlyPrompt2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileNotLockedOpenReadOnlyPrompt3() As String
            Get
                Return ResourceManager.GetString("FileNotLockedOpenReadOnlyPrompt3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilesNotUnpackedNewerVersion() As String
            Get
                Return ResourceManager.GetString("FilesNotUnpackedNewerVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilesUnpacked() As String
            Get
                Return ResourceManager.GetString("FilesUnpacked", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlipPlaneUtoVtoW16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlipPlaneUtoVtoW16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlipPlaneUtoVtoW32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlipPlaneUtoVtoW32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FlipPlaneUtoVtoWHelpString() As String
            Get
                Return ResourceManager.GetString("FlipPlaneUtoVtoWHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FlipPlaneUtoVtoWToolTip() As String
            Get
                Return ResourceManager.GetString("FlipPlaneUtoVtoWToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlipPlaneWtoVtoU16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlipPlaneWtoVtoU16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlipPlaneWtoVtoU32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlipPlaneWtoVtoU32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FlipPlaneWtoVtoUHelpString() As String
            Get
                Return ResourceManager.GetString("FlipPlaneWtoVtoUHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FlipPlaneWtoVtoUToolTip() As String
            Get
                Return ResourceManager.GetString("FlipPlaneWtoVtoUToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FontColor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FontColor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FreeFormFeatureCopierCountSummary() As String
            Get
                Return ResourceManager.GetString("FreeFormFeatureCopierCountSummary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeFormFeatureCopierFailed() As String
            Get
                Return ResourceManager.GetString("FreeFormFeatureCopierFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeFormFeatureCopierSuccessful() As String
            Get
                Return ResourceManager.GetString("FreeFormFeatureCopierSuccessful", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GapCheck16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GapCheck16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GapCheck32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GapCheck32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GapCheckDisplayDistance() As String
            Get
                Return ResourceManager.GetString("GapCheckDisplayDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckEnterValueBelowWhichToIgnoreGaps() As String
            Get
                Return ResourceManager.GetString("GapCheckEnterValueBelowWhichToIgnoreGaps", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckHelpString() As String
            Get
                Return ResourceManager.GetString("GapCheckHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckNoGapsDetected() As String
            Get
                Return ResourceManager.GetString("GapCheckNoGapsDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckNoGapsDetectedBelow() As String
            Get
                Return ResourceManager.GetString("GapCheckNoGapsDetectedBelow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckNoGapsDetectedLowerThresholdPrompt() As String
            Get
                Return ResourceManager.GetString("GapCheckNoGapsDetectedLowerThresholdPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckNoIntersectionsFound() As String
            Get
                Return ResourceManager.GetString("GapCheckNoIntersectionsFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckNoValidElements() As String
            Get
                Return ResourceManager.GetString("GapCheckNoValidElements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckSelectGeometry() As String
            Get
                Return ResourceManager.GetString("GapCheckSelectGeometry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckStatus() As String
            Get
                Return ResourceManager.GetString("GapCheckStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckStatusClosedAtIntersection() As String
            Get
                Return ResourceManager.GetString("GapCheckStatusClosedAtIntersection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckStatusClosedByModification() As String
            Get
                Return ResourceManager.GetString("GapCheckStatusClosedByModification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckStatusFailedToClose() As String
            Get
                Return ResourceManager.GetString("GapCheckStatusFailedToClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckStatusOpen() As String
            Get
                Return ResourceManager.GetString("GapCheckStatusOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckToolTip() As String
            Get
                Return ResourceManager.GetString("GapCheckToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GapCheckUnableToKeepOrTrimToIntersection() As String
            Get
                Return ResourceManager.GetString("GapCheckUnableToKeepOrTrimToIntersection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GridTranslation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GridTranslation16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GridTranslation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GridTranslation32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GridTranslationHelpString() As String
            Get
                Return ResourceManager.GetString("GridTranslationHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridTranslationToolTip() As String
            Get
                Return ResourceManager.GetString("GridTranslationToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupDirtyOperations16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupDirtyOperations16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupDirtyOperations32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupDirtyOperations32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GroupDirtyOperationsHelpString() As String
            Get
                Return ResourceManager.GetString("GroupDirtyOperationsHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GroupDirtyOperationsNoneExist() As String
            Get
                Return ResourceManager.GetString("GroupDirtyOperationsNoneExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GroupDirtyOperationsToolTip() As String
            Get
                Return ResourceManager.GetString("GroupDirtyOperationsToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GroupErrorNoFacesSelected() As String
            Get
                Return ResourceManager.GetString("GroupErrorNoFacesSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GroupErrorsNoArcsSelected() As String
            Get
                Return ResourceManager.GetString("GroupErrorsNoArcsSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GroupSelectBeforeRunning() As String
            Get
                Return ResourceManager.GetString("GroupSelectBeforeRunning", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HelpCLCode() As String
            Get
                Return ResourceManager.GetString("HelpCLCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpOperationIndex() As String
            Get
                Return ResourceManager.GetString("HelpOperationIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpOperationKey() As String
            Get
                Return ResourceManager.GetString("HelpOperationKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpOperationName() As String
            Get
                Return ResourceManager.GetString("HelpOperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpParameterBuiltIn() As String
            Get
                Return ResourceManager.GetString("HelpParameterBuiltIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpParameterCaption() As String
            Get
                Return ResourceManager.GetString("HelpParameterCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpParameterExpression() As String
            Get
                Return ResourceManager.GetString("HelpParameterExpression", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpParameterName() As String
            Get
                Return ResourceManager.GetString("HelpParameterName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpParameterValue() As String
            Get
                Return ResourceManager.GetString("HelpParameterValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpParameterValueType() As String
            Get
                Return ResourceManager.GetString("HelpParameterValueType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpTechnologyType() As String
            Get
                Return ResourceManager.GetString("HelpTechnologyType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpUserInterfaceGroupTab() As String
            Get
                Return ResourceManager.GetString("HelpUserInterfaceGroupTab", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HelpUserInterfaceSubGroup() As String
            Get
                Return ResourceManager.GetString("HelpUserInterfaceSubGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HideDialogPicture() As String
            Get
                Return ResourceManager.GetString("HideDialogPicture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IncompatiblePackageError() As String
            Get
                Return ResourceManager.GetString("IncompatiblePackageError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IncompatiblePackageErrorEspritEdge() As String
            Get
                Return ResourceManager.GetString("IncompatiblePackageErrorEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyComment() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyComment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyIndex() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyInsertType() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyInsertType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyInsertTypeInsert() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyInsertTypeInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyInsertTypeStop() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyInsertTypeStop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyNumber() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyPositionX() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyPositionX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyPositionY() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyPositionY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyPositionZ() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyPositionZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertedTechnologyStopCode() As String
            Get
                Return ResourceManager.GetString("InsertedTechnologyStopCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertionTypeCLCodeChanges() As String
            Get
                Return ResourceManager.GetString("InsertionTypeCLCodeChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertionTypeFeedsAndSpeeds() As String
            Get
                Return ResourceManager.GetString("InsertionTypeFeedsAndSpeeds", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertionTypeInsertedTechnology() As String
            Get
                Return ResourceManager.GetString("InsertionTypeInsertedTechnology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertTechnologyManagerHelpString() As String
            Get
                Return ResourceManager.GetString("InsertTechnologyManagerHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertTechnologyManagerToolTip() As String
            Get
                Return ResourceManager.GetString("InsertTechnologyManagerToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvalidPackageError() As String
            Get
                Return ResourceManager.GetString("InvalidPackageError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvertPrinterFonts() As String
            Get
                Return ResourceManager.GetString("InvertPrinterFonts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvertPrinterFontsErrorWritingRegistry() As String
            Get
                Return ResourceManager.GetString("InvertPrinterFontsErrorWritingRegistry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvertPrinterFontsHelpString() As String
            Get
                Return ResourceManager.GetString("InvertPrinterFontsHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvertPrinterFontsRestartRequired() As String
            Get
                Return ResourceManager.GetString("InvertPrinterFontsRestartRequired", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LastLockTime() As String
            Get
                Return ResourceManager.GetString("LastLockTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LastLockTimeDisplay() As String
            Get
                Return ResourceManager.GetString("LastLockTimeDisplay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LathePartFlip16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LathePartFlip16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LathePartFlip32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LathePartFlip32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipDefaultLayerName() As String
            Get
                Return ResourceManager.GetString("LathePartFlipDefaultLayerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipDefaultOperationName() As String
            Get
                Return ResourceManager.GetString("LathePartFlipDefaultOperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipGroupEmptyMessage() As String
            Get
                Return ResourceManager.GetString("LathePartFlipGroupEmptyMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipHelpString() As String
            Get
                Return ResourceManager.GetString("LathePartFlipHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipInvalidMachiningMode() As String
            Get
                Return ResourceManager.GetString("LathePartFlipInvalidMachiningMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipPartLength() As String
            Get
                Return ResourceManager.GetString("LathePartFlipPartLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipProjectManagerTabText() As String
            Get
                Return ResourceManager.GetString("LathePartFlipProjectManagerTabText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipRechuckingPositionZ() As String
            Get
                Return ResourceManager.GetString("LathePartFlipRechuckingPositionZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipSimulationPausedAfter() As String
            Get
                Return ResourceManager.GetString("LathePartFlipSimulationPausedAfter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipSimulationPausedBefore() As String
            Get
                Return ResourceManager.GetString("LathePartFlipSimulationPausedBefore", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipTabText() As String
            Get
                Return ResourceManager.GetString("LathePartFlipTabText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LathePartFlipToolTip() As String
            Get
                Return ResourceManager.GetString("LathePartFlipToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LayerCount() As String
            Get
                Return ResourceManager.GetString("LayerCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LayerName() As String
            Get
                Return ResourceManager.GetString("LayerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LayerNumber() As String
            Get
                Return ResourceManager.GetString("LayerNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LayersAndPlanesAccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("LayersAndPlanesAccessoriesToolbarName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LayerVisible() As String
            Get
                Return ResourceManager.GetString("LayerVisible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenseFeatureIdAndName() As String
            Get
                Return ResourceManager.GetString("LicenseFeatureIdAndName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingActualStep() As String
            Get
                Return ResourceManager.GetString("LinearBroachingActualStep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingCannedCycle() As String
            Get
                Return ResourceManager.GetString("LinearBroachingCannedCycle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingCAxisClosedFeatureError() As String
            Get
                Return ResourceManager.GetString("LinearBroachingCAxisClosedFeatureError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LinearBroachingCAxisOperation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LinearBroachingCAxisOperation16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LinearBroachingCAxisOperation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LinearBroachingCAxisOperation32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingCAxisOperationDefaultName() As String
            Get
                Return ResourceManager.GetString("LinearBroachingCAxisOperationDefaultName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingCAxisOperationHelpString() As String
            Get
                Return ResourceManager.GetString("LinearBroachingCAxisOperationHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingCAxisOperationToolTip() As String
            Get
                Return ResourceManager.GetString("LinearBroachingCAxisOperationToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingCutInWarning() As String
            Get
                Return ResourceManager.GetString("LinearBroachingCutInWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingCutWidth() As String
            Get
                Return ResourceManager.GetString("LinearBroachingCutWidth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingFeatureData() As String
            Get
                Return ResourceManager.GetString("LinearBroachingFeatureData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingFeatureRecognitionWarning() As String
            Get
                Return ResourceManager.GetString("LinearBroachingFeatureRecognitionWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingFinishPasses() As String
            Get
                Return ResourceManager.GetString("LinearBroachingFinishPasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingLateralClearance() As String
            Get
                Return ResourceManager.GetString("LinearBroachingLateralClearance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingLateralRetractIncremental() As String
            Get
                Return ResourceManager.GetString("LinearBroachingLateralRetractIncremental", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingLateralRetractInitialStroke() As String
            Get
                Return ResourceManager.GetString("LinearBroachingLateralRetractInitialStroke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingLateralRetractMode() As String
            Get
                Return ResourceManager.GetString("LinearBroachingLateralRetractMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingMachineFunctions() As String
            Get
                Return ResourceManager.GetString("LinearBroachingMachineFunctions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingMaximumStep() As String
            Get
                Return ResourceManager.GetString("LinearBroachingMaximumStep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingOperationsRotaryAnglesError() As String
            Get
                Return ResourceManager.GetString("LinearBroachingOperationsRotaryAnglesError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingOrientationAngle() As String
            Get
                Return ResourceManager.GetString("LinearBroachingOrientationAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingRetractPlane() As String
            Get
                Return ResourceManager.GetString("LinearBroachingRetractPlane", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStartAngle() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStartAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAcross() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAcross", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAcrossFinishPassesAllStepInsAndFinish() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAcrossFinishPassesAllStepInsAndFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAcrossFinishPassesLastStepInAndFinish() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAcrossFinishPassesLastStepInAndFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAcrossFinishPassesNone() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAcrossFinishPassesNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAcrossFinishPassesSingleFinalFinish() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAcrossFinishPassesSingleFinalFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAcrossFinishStockPerSide() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAcrossFinishStockPerSide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAround() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAround", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAroundDirection() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAroundDirection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAroundIncrementAngle() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAroundIncrementAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAroundPattern() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAroundPattern", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAroundPatternFull() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAroundPatternFull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAroundPatternPartial() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAroundPatternPartial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAroundPatternSingleStep() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAroundPatternSingleStep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepAroundTotalAngle() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepAroundTotalAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearBroachingStepIn() As String
            Get
                Return ResourceManager.GetString("LinearBroachingStepIn", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
