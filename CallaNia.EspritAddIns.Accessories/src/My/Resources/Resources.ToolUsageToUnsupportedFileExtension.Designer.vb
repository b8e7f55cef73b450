Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources

        Friend ReadOnly Property ToolUsageToolType() As String
            Get
                Return ResourceManager.GetString("ToolUsageToolType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property TorxTemplate() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TorxTemplate", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TransformationToolbarName() As String
            Get
                Return ResourceManager.GetString("TransformationToolbarName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Trash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trash", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TurningFeatureRecognition16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TurningFeatureRecognition16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TurningFeatureRecognition32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TurningFeatureRecognition32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionBoth() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionBoth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionBottom() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionBottom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionCutoff() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionCutoff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionFace() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionGroove() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionGroove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionHelpString() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionID() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionIDDrilling() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionIDDrilling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionOD() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionSideLeft() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionSideLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionSideRight() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionSideRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionToolTip() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureRecognitionTop() As String
            Get
                Return ResourceManager.GetString("TurningFeatureRecognitionTop", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TurningProfilesPlane16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TurningProfilesPlane16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TurningProfilesPlane32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TurningProfilesPlane32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TurningProfilesPlaneBaseName() As String
            Get
                Return ResourceManager.GetString("TurningProfilesPlaneBaseName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningProfilesPlaneHelpString() As String
            Get
                Return ResourceManager.GetString("TurningProfilesPlaneHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningProfilesPlaneSelectionError() As String
            Get
                Return ResourceManager.GetString("TurningProfilesPlaneSelectionError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningProfilesPlaneSelectionErrorNoneRevolved() As String
            Get
                Return ResourceManager.GetString("TurningProfilesPlaneSelectionErrorNoneRevolved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningProfilesPlaneToolTip() As String
            Get
                Return ResourceManager.GetString("TurningProfilesPlaneToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutApproachType() As String
            Get
                Return ResourceManager.GetString("TurningPulloutApproachType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutBothRoughAndFinish() As String
            Get
                Return ResourceManager.GetString("TurningPulloutBothRoughAndFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutCriterion() As String
            Get
                Return ResourceManager.GetString("TurningPulloutCriterion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutDeburrOverlap() As String
            Get
                Return ResourceManager.GetString("TurningPulloutDeburrOverlap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutDwellTime() As String
            Get
                Return ResourceManager.GetString("TurningPulloutDwellTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutFeed() As String
            Get
                Return ResourceManager.GetString("TurningPulloutFeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInitialIncrementalRetract() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInitialIncrementalRetract", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInitialRetractAngle() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInitialRetractAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInitialRetractDistance() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInitialRetractDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInitialRetractMovement() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInitialRetractMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInsertDwell() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInsertDwell", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInsertPullouts() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInsertPullouts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInsertPulloutsChipBreak() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInsertPulloutsChipBreak", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInsertPulloutsNo() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInsertPulloutsNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInsertPulloutsPark() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInsertPulloutsPark", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInvalidDeburrOverlap() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInvalidDeburrOverlap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInvalidInitialRetractDistance() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInvalidInitialRetractDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInvalidMaximumCutLength() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInvalidMaximumCutLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutInvalidNumberOfPasses() As String
            Get
                Return ResourceManager.GetString("TurningPulloutInvalidNumberOfPasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutLinkMovement() As String
            Get
                Return ResourceManager.GetString("TurningPulloutLinkMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutMaximumCutLength() As String
            Get
                Return ResourceManager.GetString("TurningPulloutMaximumCutLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutMaximumCutTime() As String
            Get
                Return ResourceManager.GetString("TurningPulloutMaximumCutTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutNumberOfPasses() As String
            Get
                Return ResourceManager.GetString("TurningPulloutNumberOfPasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutOnFinishPassesOnly() As String
            Get
                Return ResourceManager.GetString("TurningPulloutOnFinishPassesOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutOnRoughPassesOnly() As String
            Get
                Return ResourceManager.GetString("TurningPulloutOnRoughPassesOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkAxisModeHome() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkAxisModeHome", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkAxisModeMachine() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkAxisModeMachine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkAxisModeNone() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkAxisModeNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkAxisModePosition() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkAxisModePosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkAxisX() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkAxisX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkAxisZ() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkAxisZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkPosition() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutParkReturnNone() As String
            Get
                Return ResourceManager.GetString("TurningPulloutParkReturnNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutRapid() As String
            Get
                Return ResourceManager.GetString("TurningPulloutRapid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutRetractType() As String
            Get
                Return ResourceManager.GetString("TurningPulloutRetractType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutReturnMode() As String
            Get
                Return ResourceManager.GetString("TurningPulloutReturnMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutSelectXParkPosition() As String
            Get
                Return ResourceManager.GetString("TurningPulloutSelectXParkPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutSelectZParkPosition() As String
            Get
                Return ResourceManager.GetString("TurningPulloutSelectZParkPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutStopCode() As String
            Get
                Return ResourceManager.GetString("TurningPulloutStopCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutStopCodeNone() As String
            Get
                Return ResourceManager.GetString("TurningPulloutStopCodeNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutStopCodeOptionalStop() As String
            Get
                Return ResourceManager.GetString("TurningPulloutStopCodeOptionalStop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutStopCodeStop() As String
            Get
                Return ResourceManager.GetString("TurningPulloutStopCodeStop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutStopComment() As String
            Get
                Return ResourceManager.GetString("TurningPulloutStopComment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutStrategy() As String
            Get
                Return ResourceManager.GetString("TurningPulloutStrategy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutTabText() As String
            Get
                Return ResourceManager.GetString("TurningPulloutTabText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutThreadingCannedCycleMustBeOff() As String
            Get
                Return ResourceManager.GetString("TurningPulloutThreadingCannedCycleMustBeOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutXAndZ() As String
            Get
                Return ResourceManager.GetString("TurningPulloutXAndZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutXFirst() As String
            Get
                Return ResourceManager.GetString("TurningPulloutXFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningPulloutZFirst() As String
            Get
                Return ResourceManager.GetString("TurningPulloutZFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningWorkCoordinatesHelpHelpString() As String
            Get
                Return ResourceManager.GetString("TurningWorkCoordinatesHelpHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TXT_ESPRITUTILS_MSG01() As String
            Get
                Return ResourceManager.GetString("TXT_ESPRITUTILS_MSG01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TXT_TURNINGFEATURERECOGNITION_ERROR1() As String
            Get
                Return ResourceManager.GetString("TXT_TURNINGFEATURERECOGNITION_ERROR1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TXT_TURNINGFEATURERECOGNITION_ERROR2() As String
            Get
                Return ResourceManager.GetString("TXT_TURNINGFEATURERECOGNITION_ERROR2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TXT_TURNINGFEATURERECOGNITION_ERROR3() As String
            Get
                Return ResourceManager.GetString("TXT_TURNINGFEATURERECOGNITION_ERROR3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TXT_TURNINGFEATURERECOGNITION_NAME() As String
            Get
                Return ResourceManager.GetString("TXT_TURNINGFEATURERECOGNITION_NAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TXT_TURNINGFEATURERECOGNITION_PARTSELECTION() As String
            Get
                Return ResourceManager.GetString("TXT_TURNINGFEATURERECOGNITION_PARTSELECTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisCenterReference() As String
            Get
                Return ResourceManager.GetString("UAxisCenterReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisDataFromFeature() As String
            Get
                Return ResourceManager.GetString("UAxisDataFromFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisDataFromFeatureErrorNoPointData() As String
            Get
                Return ResourceManager.GetString("UAxisDataFromFeatureErrorNoPointData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisDataFromFeatureErrorNoRotaryAxisData() As String
            Get
                Return ResourceManager.GetString("UAxisDataFromFeatureErrorNoRotaryAxisData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisDataFromFeatureErrorUsingDefaultDataFromOperationTechnology() As String
            Get
                Return ResourceManager.GetString("UAxisDataFromFeatureErrorUsingDefaultDataFromOperationTechnology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisDefaultFeatureCopyName() As String
            Get
                Return ResourceManager.GetString("UAxisDefaultFeatureCopyName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisDefaultSubspindleName() As String
            Get
                Return ResourceManager.GetString("UAxisDefaultSubspindleName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisErrorsReadingSetup() As String
            Get
                Return ResourceManager.GetString("UAxisErrorsReadingSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturePropertiesCaption() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturePropertiesCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesCreateNewWorkCoordinate() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesCreateNewWorkCoordinate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesDataFromWorkCoordinate() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesDataFromWorkCoordinate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesErrorCenterReferencePointMustBeSelected() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesErrorCenterReferencePointMustBeSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesErrorDataFromWorkCoordinateNotSet() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesErrorDataFromWorkCoordinateNotSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesErrorFeaturesMustBeSelected() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesErrorFeaturesMustBeSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesErrorRotaryAxisAngleVectorMustBeSet() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesErrorRotaryAxisAngleVectorMustBeSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesSelectCenterReferencePoint() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesSelectCenterReferencePoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesSelectFeaturesToCopy() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesSelectFeaturesToCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesSelectionError() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesSelectionError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisFeaturesSelectRotaryAngleReference() As String
            Get
                Return ResourceManager.GetString("UAxisFeaturesSelectRotaryAngleReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisHeadFixtureAxisLabel() As String
            Get
                Return ResourceManager.GetString("UAxisHeadFixtureAxisLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisHeadFixtureName() As String
            Get
                Return ResourceManager.GetString("UAxisHeadFixtureName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisHeadFixtureSuppress() As String
            Get
                Return ResourceManager.GetString("UAxisHeadFixtureSuppress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisHeadFixtureTypeMilling() As String
            Get
                Return ResourceManager.GetString("UAxisHeadFixtureTypeMilling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisHeadFixtureTypeTurning() As String
            Get
                Return ResourceManager.GetString("UAxisHeadFixtureTypeTurning", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UAxisMachiningFeatures16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UAxisMachiningFeatures16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UAxisMachiningFeatures32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UAxisMachiningFeatures32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UAxisMachiningFeaturesBaseName() As String
            Get
                Return ResourceManager.GetString("UAxisMachiningFeaturesBaseName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisMachiningFeaturesHelpString() As String
            Get
                Return ResourceManager.GetString("UAxisMachiningFeaturesHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisMachiningFeaturesToolTip() As String
            Get
                Return ResourceManager.GetString("UAxisMachiningFeaturesToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisOpenUAxisSetup() As String
            Get
                Return ResourceManager.GetString("UAxisOpenUAxisSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisOperationEditedNotLicensed() As String
            Get
                Return ResourceManager.GetString("UAxisOperationEditedNotLicensed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisOperationsEnabledNotLicensed() As String
            Get
                Return ResourceManager.GetString("UAxisOperationsEnabledNotLicensed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisParkOperationName() As String
            Get
                Return ResourceManager.GetString("UAxisParkOperationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisPoint() As String
            Get
                Return ResourceManager.GetString("UAxisPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisPointAfterRotation() As String
            Get
                Return ResourceManager.GetString("UAxisPointAfterRotation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisRotaryAxisAngle() As String
            Get
                Return ResourceManager.GetString("UAxisRotaryAxisAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisSaveUAxisSetup() As String
            Get
                Return ResourceManager.GetString("UAxisSaveUAxisSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisSetupInvalidAngleValue() As String
            Get
                Return ResourceManager.GetString("UAxisSetupInvalidAngleValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisSimulationErrorMainSpindleAssembly() As String
            Get
                Return ResourceManager.GetString("UAxisSimulationErrorMainSpindleAssembly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisSimulationErrorSubSpindleAssembly() As String
            Get
                Return ResourceManager.GetString("UAxisSimulationErrorSubSpindleAssembly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningAccessoryCaption() As String
            Get
                Return ResourceManager.GetString("UAxisTurningAccessoryCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningDataFromFeatureError() As String
            Get
                Return ResourceManager.GetString("UAxisTurningDataFromFeatureError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningFoundParkOperationsNoLongerNeeded() As String
            Get
                Return ResourceManager.GetString("UAxisTurningFoundParkOperationsNoLongerNeeded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningInvalidMachineSetupAxes() As String
            Get
                Return ResourceManager.GetString("UAxisTurningInvalidMachineSetupAxes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningInvalidMachineSetupCaption() As String
            Get
                Return ResourceManager.GetString("UAxisTurningInvalidMachineSetupCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningInvalidMachineSetupNoMainSindle() As String
            Get
                Return ResourceManager.GetString("UAxisTurningInvalidMachineSetupNoMainSindle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningInvalidSpindleSelection() As String
            Get
                Return ResourceManager.GetString("UAxisTurningInvalidSpindleSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningInvalidSpindleSelectionForMilling() As String
            Get
                Return ResourceManager.GetString("UAxisTurningInvalidSpindleSelectionForMilling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningInvalidVectorSelection() As String
            Get
                Return ResourceManager.GetString("UAxisTurningInvalidVectorSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningMachiningFeatureNotAtZ0Warning() As String
            Get
                Return ResourceManager.GetString("UAxisTurningMachiningFeatureNotAtZ0Warning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningNotEnabled() As String
            Get
                Return ResourceManager.GetString("UAxisTurningNotEnabled", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UAxisTurningProfiles16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UAxisTurningProfiles16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UAxisTurningProfiles32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UAxisTurningProfiles32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesBaseName() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesBaseName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesCreateMachiningFeatures() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesCreateMachiningFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesDiameterError() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesDiameterError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesErrorNoQualifyingFaces() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesErrorNoQualifyingFaces", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesErrorNoTurningProfilesCreated() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesErrorNoTurningProfilesCreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesErrorNoTurningProfilesCreatedOnlyHoles() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesErrorNoTurningProfilesCreatedOnlyHoles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesFaceSolidSelectionError() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesFaceSolidSelectionError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesHelpString() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesHoleFeatureBaseName() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesHoleFeatureBaseName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesSelectFacesSolids() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesSelectFacesSolids", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesToolTip() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfilesTypeSelectionError() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfilesTypeSelectionError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfileTypeBackFace() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfileTypeBackFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfileTypeFrontFace() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfileTypeFrontFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfileTypeFull() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfileTypeFull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfileTypeID() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfileTypeID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningProfileTypeOD() As String
            Get
                Return ResourceManager.GetString("UAxisTurningProfileTypeOD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UAxisTurningSetup16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UAxisTurningSetup16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UAxisTurningSetup32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UAxisTurningSetup32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningSetupHelpString() As String
            Get
                Return ResourceManager.GetString("UAxisTurningSetupHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningSetupParkOperationNameAutomaticallyGenerated() As String
            Get
                Return ResourceManager.GetString("UAxisTurningSetupParkOperationNameAutomaticallyGenerated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningSetupToolTip() As String
            Get
                Return ResourceManager.GetString("UAxisTurningSetupToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningSimulationSolidsOn() As String
            Get
                Return ResourceManager.GetString("UAxisTurningSimulationSolidsOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningSolidFaceSelection() As String
            Get
                Return ResourceManager.GetString("UAxisTurningSolidFaceSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningSolidModelSelection() As String
            Get
                Return ResourceManager.GetString("UAxisTurningSolidModelSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningTemporaryPlaneName() As String
            Get
                Return ResourceManager.GetString("UAxisTurningTemporaryPlaneName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisTurningZShiftedToOrigin() As String
            Get
                Return ResourceManager.GetString("UAxisTurningZShiftedToOrigin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UAxisWorkSetup() As String
            Get
                Return ResourceManager.GetString("UAxisWorkSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UltraPostCompilerHelpHelpString() As String
            Get
                Return ResourceManager.GetString("UltraPostCompilerHelpHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnableToGenerateXmlOutput() As String
            Get
                Return ResourceManager.GetString("UnableToGenerateXmlOutput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnableToSetLatheMode() As String
            Get
                Return ResourceManager.GetString("UnableToSetLatheMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnableToUnlockFileForWriting() As String
            Get
                Return ResourceManager.GetString("UnableToUnlockFileForWriting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnableToUnlockFileForWritingToNetwork() As String
            Get
                Return ResourceManager.GetString("UnableToUnlockFileForWritingToNetwork", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnableToWriteToSelectedFile() As String
            Get
                Return ResourceManager.GetString("UnableToWriteToSelectedFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnpackArchive() As String
            Get
                Return ResourceManager.GetString("UnpackArchive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnpackFailed() As String
            Get
                Return ResourceManager.GetString("UnpackFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnpackSuccessful() As String
            Get
                Return ResourceManager.GetString("UnpackSuccessful", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnsupportedFileExtension() As String
            Get
                Return ResourceManager.GetString("UnsupportedFileExtension", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
