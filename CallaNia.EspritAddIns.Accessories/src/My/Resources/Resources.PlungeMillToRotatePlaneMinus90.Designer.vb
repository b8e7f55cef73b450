Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property PlungeMillCycleTypeBore2() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeBore2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeBore3() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeBore3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeBore4() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeBore4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeBore5() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeBore5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeBore6() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeBore6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeBore7() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeBore7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeDrill() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypeDrill2() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypeDrill2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypePeck() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypePeck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillCycleTypePeck2() As String
            Get
                Return ResourceManager.GetString("PlungeMillCycleTypePeck2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillDefaultOperationName() As String
            Get
                Return ResourceManager.GetString("PlungeMillDefaultOperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillDwellTimeCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillDwellTimeCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillError() As String
            Get
                Return ResourceManager.GetString("PlungeMillError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillFirstPeckIncrementCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillFirstPeckIncrementCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillFullRetractIDepthCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillFullRetractIDepthCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillGroupClearances() As String
            Get
                Return ResourceManager.GetString("PlungeMillGroupClearances", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillGroupCuttingStrategy() As String
            Get
                Return ResourceManager.GetString("PlungeMillGroupCuttingStrategy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillGroupMachineFunctions() As String
            Get
                Return ResourceManager.GetString("PlungeMillGroupMachineFunctions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillGroupPlungeCycle() As String
            Get
                Return ResourceManager.GetString("PlungeMillGroupPlungeCycle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillGroupPlungeRetract() As String
            Get
                Return ResourceManager.GetString("PlungeMillGroupPlungeRetract", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillHelpString() As String
            Get
                Return ResourceManager.GetString("PlungeMillHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillInvalidOperationSelected() As String
            Get
                Return ResourceManager.GetString("PlungeMillInvalidOperationSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillLastPointReturnPlaneCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillLastPointReturnPlaneCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillPatternOperationCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillPatternOperationCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillPeckIncrementCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillPeckIncrementCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillPlungeEntryHolesCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillPlungeEntryHolesCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillPreDrillEntryHolesCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillPreDrillEntryHolesCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillPreDrillEntryHolesDefaultOperationName() As String
            Get
                Return ResourceManager.GetString("PlungeMillPreDrillEntryHolesDefaultOperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillPreDrillInvalidSettingsMessage() As String
            Get
                Return ResourceManager.GetString("PlungeMillPreDrillInvalidSettingsMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillPreDrillToolIdCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillPreDrillToolIdCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillRetractAngleCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillRetractAngleCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillRetractDistanceCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillRetractDistanceCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillRetractRadiusCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillRetractRadiusCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillReturnPlaneCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillReturnPlaneCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillStepAlongCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillStepAlongCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillStepOverCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillStepOverCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillStepPercentOfDiameterCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillStepPercentOfDiameterCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillStockAllowanceFloorsCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillStockAllowanceFloorsCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillTabText() As String
            Get
                Return ResourceManager.GetString("PlungeMillTabText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillToolIdCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillToolIdCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillToolTip() As String
            Get
                Return ResourceManager.GetString("PlungeMillToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlungeMillTopZLimitCaption() As String
            Get
                Return ResourceManager.GetString("PlungeMillTopZLimitCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PostTestAutomationHelpHelpString() As String
            Get
                Return ResourceManager.GetString("PostTestAutomationHelpHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PrintBlack() As String
            Get
                Return ResourceManager.GetString("PrintBlack", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessId() As String
            Get
                Return ResourceManager.GetString("ProcessId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileFeatureInvalidFeature() As String
            Get
                Return ResourceManager.GetString("ProfileFeatureInvalidFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreading16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ProfileThreading16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreading32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ProfileThreading32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingBackClearanceAngle() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingBackClearanceAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingCollisionDetection() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingCollisionDetection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingControlEdgeShift() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingControlEdgeShift", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingEdgeShiftRegister() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingEdgeShiftRegister", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingEndPositioningType() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingEndPositioningType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingErrorEditingExistingOperation() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingErrorEditingExistingOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureCrossesCenterLine() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureCrossesCenterLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureInUseAfterDelete() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureInUseAfterDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureInUseBeforeDelete1() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureInUseBeforeDelete1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureInUseBeforeDelete2() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureInUseBeforeDelete2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureInUseBeforeDelete3() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureInUseBeforeDelete3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureName() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureNotFound() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFeatureNotPlanar() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFeatureNotPlanar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinish16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ProfileThreadingFinish16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinish32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ProfileThreadingFinish32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinishDirection() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFinishDirection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinishHelpString() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFinishHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinishMode() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFinishMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinishNewOperationName() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFinishNewOperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinishPasses() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFinishPasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinishStepAlong() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFinishStepAlong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFinishToolTip() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFinishToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFrontClearanceAngle() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFrontClearanceAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingFullEngagePeckIncrement() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingFullEngagePeckIncrement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingHelpString() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidFinishSettings() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidFinishSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidFirstDepth() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidFirstDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidFullEngagePeckIncrement() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidFullEngagePeckIncrement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidLeadValue() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidLeadValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidNumberOfPasses() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidNumberOfPasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidRoughSettings() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidRoughSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidThreadDepth() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidThreadDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingInvalidValues() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingInvalidValues", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingLeadInOutChamferNotSupport() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingLeadInOutChamferNotSupport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingNewOperationName() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingNewOperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingNoProfileFeatureSelected() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingNoProfileFeatureSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingNotLicensed() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingNotLicensed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingNotLicensedEspritEdge() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingNotLicensedEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingNotLicensedToRebuild() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingNotLicensedToRebuild", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingNotLicensedToRebuildEspritEdge() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingNotLicensedToRebuildEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingPassesEndFullLength() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingPassesEndFullLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingPassesEndMode() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingPassesEndMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingPassesEndSameAsFirstPass() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingPassesEndSameAsFirstPass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingProfileFeature() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingProfileFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughDepthVariation() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughDepthVariation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughingDirection() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughingDirection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughingPattern() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughingPattern", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughingPatternAlternating() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughingPatternAlternating", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughingPatternForward() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughingPatternForward", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughingPatternReverse() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughingPatternReverse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughMaximumStepOver() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughMaximumStepOver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingRoughPasses() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingRoughPasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingStartPositioningType() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingStartPositioningType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingToolBlend() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingToolBlend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingToolPathTabText() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingToolPathTabText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingToolTip() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingTotalThreadLeads() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingTotalThreadLeads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingTotalThreadLength() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingTotalThreadLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingTypeOfWorkMismatch() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingTypeOfWorkMismatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingUnableToGenerateFinishPass() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingUnableToGenerateFinishPass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingUnableToGenerateRoughPasses() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingUnableToGenerateRoughPasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProfileThreadingUndercuttingMode() As String
            Get
                Return ResourceManager.GetString("ProfileThreadingUndercuttingMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProjectToolpath() As String
            Get
                Return ResourceManager.GetString("ProjectToolpath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RampToolpathHelpString() As String
            Get
                Return ResourceManager.GetString("RampToolpathHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RampToolpathSectionHelpString() As String
            Get
                Return ResourceManager.GetString("RampToolpathSectionHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RampToolpathSectionToolTip() As String
            Get
                Return ResourceManager.GetString("RampToolpathSectionToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RampToolpathToolTip() As String
            Get
                Return ResourceManager.GetString("RampToolpathToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReadOnlyTitleBarSuffix() As String
            Get
                Return ResourceManager.GetString("ReadOnlyTitleBarSuffix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveFromFeatureSet16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RemoveFromFeatureSet16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RemoveFromFeatureSet32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RemoveFromFeatureSet32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RemoveFromFeatureSetGroupSelectFeaturesBeforeRunning() As String
            Get
                Return ResourceManager.GetString("RemoveFromFeatureSetGroupSelectFeaturesBeforeRunning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveFromFeatureSetHelpString() As String
            Get
                Return ResourceManager.GetString("RemoveFromFeatureSetHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveFromFeatureSetRemoveEmptySets() As String
            Get
                Return ResourceManager.GetString("RemoveFromFeatureSetRemoveEmptySets", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveFromFeatureSetToolTip() As String
            Get
                Return ResourceManager.GetString("RemoveFromFeatureSetToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveUnusedTools32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RemoveUnusedTools32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RemoveUnusedToolsToolTip() As String
            Get
                Return ResourceManager.GetString("RemoveUnusedToolsToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Rename() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rename", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RenumberToolsHelpHelpString() As String
            Get
                Return ResourceManager.GetString("RenumberToolsHelpHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RenumberToolsIncrement() As String
            Get
                Return ResourceManager.GetString("RenumberToolsIncrement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RenumberToolsMoveToStation() As String
            Get
                Return ResourceManager.GetString("RenumberToolsMoveToStation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RenumberToolsSkipNumbers() As String
            Get
                Return ResourceManager.GetString("RenumberToolsSkipNumbers", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RenumberToolsStartNumber() As String
            Get
                Return ResourceManager.GetString("RenumberToolsStartNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RenumberToolsTurretNumber() As String
            Get
                Return ResourceManager.GetString("RenumberToolsTurretNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ResetArcs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ResetArcs16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ResetArcs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ResetArcs32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ResetArcsHelpString() As String
            Get
                Return ResourceManager.GetString("ResetArcsHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ResetArcsResults() As String
            Get
                Return ResourceManager.GetString("ResetArcsResults", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ResetArcsToolTip() As String
            Get
                Return ResourceManager.GetString("ResetArcsToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReverseHoleDirection16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReverseHoleDirection16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReverseHoleDirection32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReverseHoleDirection32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReverseHoleDirectionHelpString() As String
            Get
                Return ResourceManager.GetString("ReverseHoleDirectionHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReverseHoleDirectionToolTip() As String
            Get
                Return ResourceManager.GetString("ReverseHoleDirectionToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReverseWU16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReverseWU16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReverseWU32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReverseWU32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReverseWUHelpString() As String
            Get
                Return ResourceManager.GetString("ReverseWUHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReverseWUToolTip() As String
            Get
                Return ResourceManager.GetString("ReverseWUToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReverseWV16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReverseWV16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReverseWV32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReverseWV32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReverseWVHelpString() As String
            Get
                Return ResourceManager.GetString("ReverseWVHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReverseWVToolTip() As String
            Get
                Return ResourceManager.GetString("ReverseWVToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RevolvedToolSectionDescription() As String
            Get
                Return ResourceManager.GetString("RevolvedToolSectionDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RevolvedToolSectionHeight() As String
            Get
                Return ResourceManager.GetString("RevolvedToolSectionHeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RevolvedToolSectionRadius() As String
            Get
                Return ResourceManager.GetString("RevolvedToolSectionRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RevolvedToolSectionTaperAngle() As String
            Get
                Return ResourceManager.GetString("RevolvedToolSectionTaperAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RevolvedToolSectionTopDiameter() As String
            Get
                Return ResourceManager.GetString("RevolvedToolSectionTopDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingInvalidFeaturePtopCount() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingInvalidFeaturePtopCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingInvalidFeaturePtopPlane() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingInvalidFeaturePtopPlane", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingOperation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotaryBroachingOperation16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingOperation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotaryBroachingOperation32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingOperationDefaultName() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingOperationDefaultName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingOperationHelpString() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingOperationHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingOperationToolTip() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingOperationToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingOuterDiameterWarning() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingOuterDiameterWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingTool16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotaryBroachingTool16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingTool32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotaryBroachingTool32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingToolHelpString() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingToolHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingToolOuterDiameter() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingToolOuterDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachingToolToolTip() As String
            Get
                Return ResourceManager.GetString("RotaryBroachingToolToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryBroachToolTabText() As String
            Get
                Return ResourceManager.GetString("RotaryBroachToolTabText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotatePlaneMinus9016() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RotatePlaneMinus9016", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
