Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UnwrapFeatures16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UnwrapFeatures16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UnwrapFeatures32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UnwrapFeatures32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Unwrap one or more features and (optionally) convert them to a 5 axis polyline
        '''.
        '''</summary>
        Friend ReadOnly Property UnwrapFeaturesHelpString() As String
            Get
                Return ResourceManager.GetString("UnwrapFeaturesHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You must pick at least one feature before running this command.
        '''</summary>
        Friend ReadOnly Property UnwrapFeaturesSelectFeaturesBeforeRunning() As String
            Get
                Return ResourceManager.GetString("UnwrapFeaturesSelectFeaturesBeforeRunning", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unwrap
        '''Unwrap one or more features and (optionally) convert them to a 5 axis polyline.
        '''</summary>
        Friend ReadOnly Property UnwrapFeaturesToolTip() As String
            Get
                Return ResourceManager.GetString("UnwrapFeaturesToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to UNWRAPPEDFEATURES.
        '''</summary>
        Friend ReadOnly Property UnwrappedFeatureName() As String
            Get
                Return ResourceManager.GetString("UnwrappedFeatureName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Up16x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Up16x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to User Interface Properties.
        '''</summary>
        Friend ReadOnly Property UserInterfaceProperties() As String
            Get
                Return ResourceManager.GetString("UserInterfaceProperties", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to User Name.
        '''</summary>
        Friend ReadOnly Property UserName() As String
            Get
                Return ResourceManager.GetString("UserName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to User Name.
        '''</summary>
        Friend ReadOnly Property UserNameDisplay() As String
            Get
                Return ResourceManager.GetString("UserNameDisplay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Value cannot be zero.
        '''</summary>
        Friend ReadOnly Property ValueCannotBeZero() As String
            Get
                Return ResourceManager.GetString("ValueCannotBeZero", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Value must be greater than zero.
        '''</summary>
        Friend ReadOnly Property ValueMustBeGreaterThanZero() As String
            Get
                Return ResourceManager.GetString("ValueMustBeGreaterThanZero", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Value must be greater than zero and less than {0}.
        '''</summary>
        Friend ReadOnly Property ValueMustBeGreaterThanZeroAndLessThanUpperLimit() As String
            Get
                Return ResourceManager.GetString("ValueMustBeGreaterThanZeroAndLessThanUpperLimit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to All Module Types.
        '''</summary>
        Friend ReadOnly Property VbaAllModuleTypes() As String
            Get
                Return ResourceManager.GetString("VbaAllModuleTypes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Class Modules.
        '''</summary>
        Friend ReadOnly Property VbaClassModules() As String
            Get
                Return ResourceManager.GetString("VbaClassModules", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Designers.
        '''</summary>
        Friend ReadOnly Property VbaDesigners() As String
            Get
                Return ResourceManager.GetString("VbaDesigners", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to VBA Error.
        '''</summary>
        Friend ReadOnly Property VbaDocumentNullError() As String
            Get
                Return ResourceManager.GetString("VbaDocumentNullError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to VBA Error.
        '''</summary>
        Friend ReadOnly Property VbaDocumentNullErrorEspritEdge() As String
            Get
                Return ResourceManager.GetString("VbaDocumentNullErrorEspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Show All Items.
        '''</summary>
        Friend ReadOnly Property VbaFilterAllItems() As String
            Get
                Return ResourceManager.GetString("VbaFilterAllItems", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Show Common, Not Identical.
        '''</summary>
        Friend ReadOnly Property VbaFilterCommonNotIdentical() As String
            Get
                Return ResourceManager.GetString("VbaFilterCommonNotIdentical", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Show Identical Only.
        '''</summary>
        Friend ReadOnly Property VbaFilterIdenticalOnly() As String
            Get
                Return ResourceManager.GetString("VbaFilterIdenticalOnly", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Show Unique To Each Project.
        '''</summary>
        Friend ReadOnly Property VbaFilterUniqueToEachProject() As String
            Get
                Return ResourceManager.GetString("VbaFilterUniqueToEachProject", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Forms.
        '''</summary>
        Friend ReadOnly Property VbaForms() As String
            Get
                Return ResourceManager.GetString("VbaForms", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The global project {0} does not exist. A local project will be used instead..
        '''</summary>
        Friend ReadOnly Property VbaGlobalProjectDoesNotExistError() As String
            Get
                Return ResourceManager.GetString("VbaGlobalProjectDoesNotExistError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The global project {0} is read-only. A local project will be used instead..
        '''</summary>
        Friend ReadOnly Property VbaGlobalProjectIsReadOnlyWarning() As String
            Get
                Return ResourceManager.GetString("VbaGlobalProjectIsReadOnlyWarning", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories does not support the ability to start multiple instances of Esprit..
        '''</summary>
        Friend ReadOnly Property VbaMultipleInstancesNotSupported() As String
            Get
                Return ResourceManager.GetString("VbaMultipleInstancesNotSupported", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Esprit Edge does not support the ability to start multiple instances of Esprit..
        '''</summary>
        Friend ReadOnly Property VbaMultipleInstancesNotSupportedEspritEdge() As String
            Get
                Return ResourceManager.GetString("VbaMultipleInstancesNotSupportedEspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Project &apos;{0}&apos; is password protected. Accessories cannot access the modules in this project..
        '''</summary>
        Friend ReadOnly Property VbaProjectIsPasswordProtected() As String
            Get
                Return ResourceManager.GetString("VbaProjectIsPasswordProtected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property VbaProjectManager() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("VbaProjectManager", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VbaProjectManager16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VbaProjectManager16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VbaProjectManager32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VbaProjectManager32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Delete Confirmation.
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerConfirmDeleteCaption() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerConfirmDeleteCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Are you sure you want to delete this component?.
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerConfirmDeleteMessage() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerConfirmDeleteMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to A critical error has occurred in Accessories. Accessories will attempt to close. If this doesn&apos;t work, you may have to close Esprit..
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerCriticalError() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerCriticalError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to VbaProject.
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerDefaultGlobalProjectName() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerDefaultGlobalProjectName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to VbaProject.
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerDefaultLocalProjectName() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerDefaultLocalProjectName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to VbaProject.
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerDefaultLocalProjectNameEspritEdge() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerDefaultLocalProjectNameEspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Runs the VBA Project Manager. The VBA Project Manager allows you to delete modules from ESPRIT the global VBA project..
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerHelpString() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Runs the VBA Project Manager. The VBA Project Manager allows you to delete modules from ESPRIT Edge the global VBA project..
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerHelpStringEspritEdge() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerHelpStringEspritEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to VBA Project Manager
        '''Manage VBA Project Modules.
        '''</summary>
        Friend ReadOnly Property VbaProjectManagerToolTip() As String
            Get
                Return ResourceManager.GetString("VbaProjectManagerToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to References Only.
        '''</summary>
        Friend ReadOnly Property VbaReferencesOnly() As String
            Get
                Return ResourceManager.GetString("VbaReferencesOnly", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select a location to export the module(s)..
        '''</summary>
        Friend ReadOnly Property VbaSelectFolderForExport() As String
            Get
                Return ResourceManager.GetString("VbaSelectFolderForExport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Standard Modules.
        '''</summary>
        Friend ReadOnly Property VbaStandardModules() As String
            Get
                Return ResourceManager.GetString("VbaStandardModules", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unable to access global VBA project {0}. Accessories cannot read/write protected files such as {1}. You need to either run Esprit as an administrator (to allow write permissions) or you can set write permissions on the file manually and rerun Esprit. A local project will be used instead..
        '''</summary>
        Friend ReadOnly Property VbaUnableToAccessGlobalProject() As String
            Get
                Return ResourceManager.GetString("VbaUnableToAccessGlobalProject", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unable to access local VBA project {0}. Accessories cannot read/write protected files such as {1}. You need to either run Esprit as an administrator (to allow write permissions) or you can set write permissions on the file manually and rerun Esprit..
        '''</summary>
        Friend ReadOnly Property VbaUnableToAccessLocalProject() As String
            Get
                Return ResourceManager.GetString("VbaUnableToAccessLocalProject", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Version Information.
        '''</summary>
        Friend ReadOnly Property VersionInformation() As String
            Get
                Return ResourceManager.GetString("VersionInformation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VersionInformation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VersionInformation16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VersionInformation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VersionInformation32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories Version {0}.
        '''</summary>
        Friend ReadOnly Property VersionInformationAccessoriesVersion() As String
            Get
                Return ResourceManager.GetString("VersionInformationAccessoriesVersion", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Show version information from ESPRIT..
        '''</summary>
        Friend ReadOnly Property VersionInformationHelpString() As String
            Get
                Return ResourceManager.GetString("VersionInformationHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &Toolbars.
        '''</summary>
        Friend ReadOnly Property ViewToolbarsMenuItemCaption() As String
            Get
                Return ResourceManager.GetString("ViewToolbarsMenuItemCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Visualizes rapid moves with a dotted line..
        '''</summary>
        Friend ReadOnly Property VisualizeRapidsHelpString() As String
            Get
                Return ResourceManager.GetString("VisualizeRapidsHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Visualize Rapids
        '''Visualize Rapids.
        '''</summary>
        Friend ReadOnly Property VisualizeRapidsToolTip() As String
            Get
                Return ResourceManager.GetString("VisualizeRapidsToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Warning() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Warning", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to X.
        '''</summary>
        Friend ReadOnly Property WrapAxisX() As String
            Get
                Return ResourceManager.GetString("WrapAxisX", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Y.
        '''</summary>
        Friend ReadOnly Property WrapAxisY() As String
            Get
                Return ResourceManager.GetString("WrapAxisY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Z.
        '''</summary>
        Friend ReadOnly Property WrapAxisZ() As String
            Get
                Return ResourceManager.GetString("WrapAxisZ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WrapFeature16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WrapFeature16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WrapFeature32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WrapFeature32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Wrap a selected feature using the PTC formula..
        '''</summary>
        Friend ReadOnly Property WrapFeatureHelpString() As String
            Get
                Return ResourceManager.GetString("WrapFeatureHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You must pick at least one feature before running this command..
        '''</summary>
        Friend ReadOnly Property WrapFeaturesSelectFeaturesBeforeRunning() As String
            Get
                Return ResourceManager.GetString("WrapFeaturesSelectFeaturesBeforeRunning", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Wrap
        '''Wrap one or more features.
        '''</summary>
        Friend ReadOnly Property WrapFeatureToolTip() As String
            Get
                Return ResourceManager.GetString("WrapFeatureToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to WRAPPELFEATURES.
        '''</summary>
        Friend ReadOnly Property WrappedFeatureName() As String
            Get
                Return ResourceManager.GetString("WrappedFeatureName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Diameter cannot be zero..
        '''</summary>
        Friend ReadOnly Property WrapUnwrapDiameterCannotBeZero() As String
            Get
                Return ResourceManager.GetString("WrapUnwrapDiameterCannotBeZero", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Maximum QHull Segment Length cannot be zero..
        '''</summary>
        Friend ReadOnly Property WrapUnwrapMaxStepCannotBeZero() As String
            Get
                Return ResourceManager.GetString("WrapUnwrapMaxStepCannotBeZero", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Circular Tolerance cannot be zero..
        '''</summary>
        Friend ReadOnly Property WrapUnwrapToleranceCannotBeZero() As String
            Get
                Return ResourceManager.GetString("WrapUnwrapToleranceCannotBeZero", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property XYSymmetry16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XYSymmetry16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property XYSymmetry32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XYSymmetry32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Make a feature or set of features symmetric about yourtop plane..
        '''</summary>
        Friend ReadOnly Property XYSymmetryHelpString() As String
            Get
                Return ResourceManager.GetString("XYSymmetryHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to X-Y Symmetry
        '''Make a feature or set of features symmetric about your top plane..
        '''</summary>
        Friend ReadOnly Property XYSymmetryToolTip() As String
            Get
                Return ResourceManager.GetString("XYSymmetryToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Yes.
        '''</summary>
        Friend ReadOnly Property Yes() As String
            Get
                Return ResourceManager.GetString("Yes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZebraDisplayRandomized16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZebraDisplayRandomized16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZebraDisplayRandomized32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZebraDisplayRandomized32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Accessories - Display randomized zebra lines based upon the active light source..
        '''</summary>
        Friend ReadOnly Property ZebraDisplayRandomizedHelpString() As String
            Get
                Return ResourceManager.GetString("ZebraDisplayRandomizedHelpString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Zebra Display Randomized
        '''Randomized zebra lines.
        '''</summary>
        Friend ReadOnly Property ZebraDisplayRandomizedToolTip() As String
            Get
                Return ResourceManager.GetString("ZebraDisplayRandomizedToolTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Failed to unpack all files from archive..
        '''</summary>
        Friend ReadOnly Property ZipUnpackFailed() As String
            Get
                Return ResourceManager.GetString("ZipUnpackFailed", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
