Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CoordinateDimensionPrompt() As String
            Get
                Return ResourceManager.GetString("CoordinateDimensionPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CoordinateDimensionToolTip() As String
            Get
                Return ResourceManager.GetString("CoordinateDimensionToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CopyAlongPToP16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CopyAlongPToP16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CopyAlongPToP32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CopyAlongPToP32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyAlongPToPHelpString() As String
            Get
                Return ResourceManager.GetString("CopyAlongPToPHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyAlongPtopSelectFeature() As String
            Get
                Return ResourceManager.GetString("CopyAlongPtopSelectFeature", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyAlongPtopSelectReferencePoint() As String
            Get
                Return ResourceManager.GetString("CopyAlongPtopSelectReferencePoint", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyAlongPToPToolTip() As String
            Get
                Return ResourceManager.GetString("CopyAlongPToPToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyAroundRotaryAxisHelpString() As String
            Get
                Return ResourceManager.GetString("CopyAroundRotaryAxisHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyAroundRotaryAxisToolTip() As String
            Get
                Return ResourceManager.GetString("CopyAroundRotaryAxisToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CopyWorkPlaneToPoints16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CopyWorkPlaneToPoints16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CopyWorkPlaneToPoints32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CopyWorkPlaneToPoints32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyWorkPlaneToPointsGroupEmptyMessage() As String
            Get
                Return ResourceManager.GetString("CopyWorkPlaneToPointsGroupEmptyMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyWorkPlaneToPointsGroupErrorMessage() As String
            Get
                Return ResourceManager.GetString("CopyWorkPlaneToPointsGroupErrorMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyWorkPlaneToPointsHelpString() As String
            Get
                Return ResourceManager.GetString("CopyWorkPlaneToPointsHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CopyWorkPlaneToPointsToolTip() As String
            Get
                Return ResourceManager.GetString("CopyWorkPlaneToPointsToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateBarrelToolHelpString() As String
            Get
                Return ResourceManager.GetString("CreateBarrelToolHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateBarrelToolToolTip() As String
            Get
                Return ResourceManager.GetString("CreateBarrelToolToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSet16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateFeatureSet16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSet32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateFeatureSet32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSetErrorAllFeaturesBelongToOtherSets() As String
            Get
                Return ResourceManager.GetString("CreateFeatureSetErrorAllFeaturesBelongToOtherSets", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSetGroupSelectFeaturesBeforeRunning() As String
            Get
                Return ResourceManager.GetString("CreateFeatureSetGroupSelectFeaturesBeforeRunning", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSetHelpString() As String
            Get
                Return ResourceManager.GetString("CreateFeatureSetHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSetName() As String
            Get
                Return ResourceManager.GetString("CreateFeatureSetName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSetToolTip() As String
            Get
                Return ResourceManager.GetString("CreateFeatureSetToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateFeatureSetWarningSomeFeaturesBelongToOtherSets() As String
            Get
                Return ResourceManager.GetString("CreateFeatureSetWarningSomeFeaturesBelongToOtherSets", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreatePointsAlong16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreatePointsAlong16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreatePointsAlong32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreatePointsAlong32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreatePointsAlongFeaturePtopName() As String
            Get
                Return ResourceManager.GetString("CreatePointsAlongFeaturePtopName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreatePointsAlongHelpString() As String
            Get
                Return ResourceManager.GetString("CreatePointsAlongHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreatePointsAlongMaximumStepCannotBeZero() As String
            Get
                Return ResourceManager.GetString("CreatePointsAlongMaximumStepCannotBeZero", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreatePointsAlongSelectFeatureChain() As String
            Get
                Return ResourceManager.GetString("CreatePointsAlongSelectFeatureChain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreatePointsAlongToolTip() As String
            Get
                Return ResourceManager.GetString("CreatePointsAlongToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreateSubFeature16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateSubFeature16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreateSubFeature32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateSubFeature32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateSubFeatureHelpString() As String
            Get
                Return ResourceManager.GetString("CreateSubFeatureHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateSubFeatureToolTip() As String
            Get
                Return ResourceManager.GetString("CreateSubFeatureToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayEvenBands16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CurvatureDisplayEvenBands16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayEvenBands32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CurvatureDisplayEvenBands32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayEvenBandsHelpString() As String
            Get
                Return ResourceManager.GetString("CurvatureDisplayEvenBandsHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayEvenBandsToolTip() As String
            Get
                Return ResourceManager.GetString("CurvatureDisplayEvenBandsToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayLogarithmic16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CurvatureDisplayLogarithmic16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayLogarithmic32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CurvatureDisplayLogarithmic32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayLogarithmicHelpString() As String
            Get
                Return ResourceManager.GetString("CurvatureDisplayLogarithmicHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CurvatureDisplayLogarithmicToolTip() As String
            Get
                Return ResourceManager.GetString("CurvatureDisplayLogarithmicToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomIsometricPlaneName() As String
            Get
                Return ResourceManager.GetString("CustomIsometricPlaneName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomMillFromFacesHelpString() As String
            Get
                Return ResourceManager.GetString("CustomMillFromFacesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomMillFromFacesToolTip() As String
            Get
                Return ResourceManager.GetString("CustomMillFromFacesToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomMillToolCreatorHelpString() As String
            Get
                Return ResourceManager.GetString("CustomMillToolCreatorHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomMillToolCreatorToolTip() As String
            Get
                Return ResourceManager.GetString("CustomMillToolCreatorToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomSettingCaptionManagerHelpHelpString() As String
            Get
                Return ResourceManager.GetString("CustomSettingCaptionManagerHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterAdditiveTools() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterAdditiveTools", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterAllToolsWithCustomGeometry() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterAllToolsWithCustomGeometry", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterBothMillingAndTurningTools() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterBothMillingAndTurningTools", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterCustomShank() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterCustomShank", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterMillingTools() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterMillingTools", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterShankLayerName() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterShankLayerName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterToolId() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterToolId", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterToolNumber() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterToolNumber", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterToolType() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterToolType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterToolTypeCustomInsert() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterToolTypeCustomInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterToolTypeMillCustom() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterToolTypeMillCustom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CustomToolPlotterTurningTools() As String
            Get
                Return ResourceManager.GetString("CustomToolPlotterTurningTools", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Delete", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DiameterPropertyCaption() As String
            Get
                Return ResourceManager.GetString("DiameterPropertyCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensioningAccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("DimensioningAccessoriesToolbarName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextDimension() As String
            Get
                Return ResourceManager.GetString("DimensionTextDimension", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextLowerLimit() As String
            Get
                Return ResourceManager.GetString("DimensionTextLowerLimit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextLowerTolerance() As String
            Get
                Return ResourceManager.GetString("DimensionTextLowerTolerance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextPlusMinusTolerance() As String
            Get
                Return ResourceManager.GetString("DimensionTextPlusMinusTolerance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextPrefix() As String
            Get
                Return ResourceManager.GetString("DimensionTextPrefix", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextSuffix() As String
            Get
                Return ResourceManager.GetString("DimensionTextSuffix", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextUpperLimit() As String
            Get
                Return ResourceManager.GetString("DimensionTextUpperLimit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextUpperTolerance() As String
            Get
                Return ResourceManager.GetString("DimensionTextUpperTolerance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextXCoordinate() As String
            Get
                Return ResourceManager.GetString("DimensionTextXCoordinate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextYCoordinate() As String
            Get
                Return ResourceManager.GetString("DimensionTextYCoordinate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DimensionTextZCoordinate() As String
            Get
                Return ResourceManager.GetString("DimensionTextZCoordinate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Down16x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Down16x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DownloadPackage() As String
            Get
                Return ResourceManager.GetString("DownloadPackage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerBore() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerBore", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerBore2() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerBore2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerBore3() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerBore3", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerBore4() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerBore4", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerBore5() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerBore5", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerBore6() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerBore6", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerBore7() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerBore7", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerCustomCaptionColumnHeader() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerCustomCaptionColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerDefaultCaptionColumnHeader() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerDefaultCaptionColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerDrill() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerDrill", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerDrill2() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerDrill2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerPeck() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerPeck", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerPeck2() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerPeck2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerTap() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerTap", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerTap2() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerTap2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerValueColumnHeader() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerValueColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DrillCycleTypeCustomizerVisibleColumnHeader() As String
            Get
                Return ResourceManager.GetString("DrillCycleTypeCustomizerVisibleColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property E_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("E_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property E_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("E_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EditTechnologyActive() As String
            Get
                Return ResourceManager.GetString("EditTechnologyActive", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property eMergeHelpHelpString() As String
            Get
                Return ResourceManager.GetString("eMergeHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EnableLockOpenEspritFilePrompt0() As String
            Get
                Return ResourceManager.GetString("EnableLockOpenEspritFilePrompt0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EnableLockOpenEspritFilePrompt0EspritEdge() As String
            Get
                Return ResourceManager.GetString("EnableLockOpenEspritFilePrompt0EspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EnableLockOpenEspritFilePrompt1() As String
            Get
                Return ResourceManager.GetString("EnableLockOpenEspritFilePrompt1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EnableLockOpenEspritFilePrompt1EspritEdge() As String
            Get
                Return ResourceManager.GetString("EnableLockOpenEspritFilePrompt1EspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EnableLockOpenEspritFilePrompt2() As String
            Get
                Return ResourceManager.GetString("EnableLockOpenEspritFilePrompt2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EnableLockOpenEspritFilePrompt2EspritEdge() As String
            Get
                Return ResourceManager.GetString("EnableLockOpenEspritFilePrompt2EspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EspritFileManagerHelpHelpString() As String
            Get
                Return ResourceManager.GetString("EspritFileManagerHelpHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EspritFileManagerHelpHelpStringEspritEdge() As String
            Get
                Return ResourceManager.GetString("EspritFileManagerHelpHelpStringEspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExpressionEditor16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExpressionEditor16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExpressionEditor161() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExpressionEditor161", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExpressionEditor32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExpressionEditor32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExpressionEditor321() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExpressionEditor321", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorAllParameters() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorAllParameters", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorCLCode() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorCLCode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorDisplayByCaption() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorDisplayByCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorDisplayByCLCode() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorDisplayByCLCode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorDisplayByOperation() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorDisplayByOperation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorDisplayByOperationName() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorDisplayByOperationName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorDisplayByParameterName() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorDisplayByParameterName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorDisplayByTechnology() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorDisplayByTechnology", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorDisplayFromProcessFile() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorDisplayFromProcessFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorHelpString() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorNoExpressions() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorNoExpressions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorOperation() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorOperation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorOperationNameWithMatchingCount() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorOperationNameWithMatchingCount", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorParameterCaption() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorParameterCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorParameterName() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorParameterName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorParametersWithExpressions() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorParametersWithExpressions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorTechnology() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorTechnology", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorToolTip() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionEditorUnappliedChanges() As String
            Get
                Return ResourceManager.GetString("ExpressionEditorUnappliedChanges", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ExpressionsReportSheetName() As String
            Get
                Return ResourceManager.GetString("ExpressionsReportSheetName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognition16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaceOpeningsRecognition16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognition32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FaceOpeningsRecognition32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionFeatureSetNameMultipleFaces() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionFeatureSetNameMultipleFaces", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionFeatureSetNameSingleFace() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionFeatureSetNameSingleFace", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionFreeFormFeatureName() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionFreeFormFeatureName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionGroupEmptyMessage() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionGroupEmptyMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionGroupErrorMessage() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionGroupErrorMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionHelpString() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionHolesFeatureSetName() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionHolesFeatureSetName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionIgnoreOpeningsWithoutHole() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionIgnoreOpeningsWithoutHole", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionOrganizeByHoleAxis() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionOrganizeByHoleAxis", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionRunHoleRecognition() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionRunHoleRecognition", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceOpeningsRecognitionToolTip() As String
            Get
                Return ResourceManager.GetString("FaceOpeningsRecognitionToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureAccessoriesHelpToolTip() As String
            Get
                Return ResourceManager.GetString("FeatureAccessoriesHelpToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureAccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("FeatureAccessoriesToolbarName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureElementIndex() As String
            Get
                Return ResourceManager.GetString("FeatureElementIndex", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureElementLength() As String
            Get
                Return ResourceManager.GetString("FeatureElementLength", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureElementRadius() As String
            Get
                Return ResourceManager.GetString("FeatureElementRadius", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureElementType() As String
            Get
                Return ResourceManager.GetString("FeatureElementType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureElementX() As String
            Get
                Return ResourceManager.GetString("FeatureElementX", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureElementY() As String
            Get
                Return ResourceManager.GetString("FeatureElementY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureElementZ() As String
            Get
                Return ResourceManager.GetString("FeatureElementZ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureKeyColumnHeader() As String
            Get
                Return ResourceManager.GetString("FeatureKeyColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureNameColumnHeader() As String
            Get
                Return ResourceManager.GetString("FeatureNameColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureSetKeyColumnHeader() As String
            Get
                Return ResourceManager.GetString("FeatureSetKeyColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureSetNameColumnHeader() As String
            Get
                Return ResourceManager.GetString("FeatureSetNameColumnHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesDDHole16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesDDHole16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FeatureShapesDDHole32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FeatureShapesDDHole32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureShapesDDHoleHelpString() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDDHoleHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureShapesDDHolePrompt() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDDHolePrompt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FeatureShapesDDHoleToolTip() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDDHoleToolTip", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
