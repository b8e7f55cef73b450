Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.8.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AddBarcodeParametersToAllTools() As Boolean
            Get
                Return CType(Me("AddBarcodeParametersToAllTools"),Boolean)
            End Get
            Set
                Me("AddBarcodeParametersToAllTools") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property AnalysisCurvatureInputBaseMultiplier() As Double
            Get
                Return CType(Me("AnalysisCurvatureInputBaseMultiplier"),Double)
            End Get
            Set
                Me("AnalysisCurvatureInputBaseMultiplier") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property AnalysisCurvatureInputMaximumRadiusInch() As Double
            Get
                Return CType(Me("AnalysisCurvatureInputMaximumRadiusInch"),Double)
            End Get
            Set
                Me("AnalysisCurvatureInputMaximumRadiusInch") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("250")>  _
        Public Property AnalysisCurvatureInputMaximumRadiusMetric() As Double
            Get
                Return CType(Me("AnalysisCurvatureInputMaximumRadiusMetric"),Double)
            End Get
            Set
                Me("AnalysisCurvatureInputMaximumRadiusMetric") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.1")>  _
        Public Property AnalysisCurvatureInputMinimumRadiusInch() As Double
            Get
                Return CType(Me("AnalysisCurvatureInputMinimumRadiusInch"),Double)
            End Get
            Set
                Me("AnalysisCurvatureInputMinimumRadiusInch") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2.5")>  _
        Public Property AnalysisCurvatureInputMinimumRadiusMetric() As Double
            Get
                Return CType(Me("AnalysisCurvatureInputMinimumRadiusMetric"),Double)
            End Get
            Set
                Me("AnalysisCurvatureInputMinimumRadiusMetric") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property AnalysisCurvatureInputNumberOfSteps() As Integer
            Get
                Return CType(Me("AnalysisCurvatureInputNumberOfSteps"),Integer)
            End Get
            Set
                Me("AnalysisCurvatureInputNumberOfSteps") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AnalysisImportOptionsCurvatureParameters() As Boolean
            Get
                Return CType(Me("AnalysisImportOptionsCurvatureParameters"),Boolean)
            End Get
            Set
                Me("AnalysisImportOptionsCurvatureParameters") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AnalysisImportOptionsDoNotShowDialog() As Boolean
            Get
                Return CType(Me("AnalysisImportOptionsDoNotShowDialog"),Boolean)
            End Get
            Set
                Me("AnalysisImportOptionsDoNotShowDialog") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AnalysisImportOptionsNormalsParameters() As Boolean
            Get
                Return CType(Me("AnalysisImportOptionsNormalsParameters"),Boolean)
            End Get
            Set
                Me("AnalysisImportOptionsNormalsParameters") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AnalysisImportOptionsZebraParameters() As Boolean
            Get
                Return CType(Me("AnalysisImportOptionsZebraParameters"),Boolean)
            End Get
            Set
                Me("AnalysisImportOptionsZebraParameters") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Accessories\AnalysisParameters.xml")>  _
        Public Property AnalysisParametersLastOpenSaveFileName() As String
            Get
                Return CType(Me("AnalysisParametersLastOpenSaveFileName"),String)
            End Get
            Set
                Me("AnalysisParametersLastOpenSaveFileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoGroupOperationCopies() As Boolean
            Get
                Return CType(Me("AutoGroupOperationCopies"),Boolean)
            End Get
            Set
                Me("AutoGroupOperationCopies") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoSavePriorToOldAutoChain() As Boolean
            Get
                Return CType(Me("AutoSavePriorToOldAutoChain"),Boolean)
            End Get
            Set
                Me("AutoSavePriorToOldAutoChain") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BetaTester() As Boolean
            Get
                Return CType(Me("BetaTester"),Boolean)
            End Get
            Set
                Me("BetaTester") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CenterLineDimensionShowPicture() As Boolean
            Get
                Return CType(Me("CenterLineDimensionShowPicture"),Boolean)
            End Get
            Set
                Me("CenterLineDimensionShowPicture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CustomIsometricViewsAnimation() As Boolean
            Get
                Return CType(Me("CustomIsometricViewsAnimation"),Boolean)
            End Get
            Set
                Me("CustomIsometricViewsAnimation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CustomIsometricViewsCompactDialog() As Boolean
            Get
                Return CType(Me("CustomIsometricViewsCompactDialog"),Boolean)
            End Get
            Set
                Me("CustomIsometricViewsCompactDialog") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CustomToolPlotterCustomToolType() As Integer
            Get
                Return CType(Me("CustomToolPlotterCustomToolType"),Integer)
            End Get
            Set
                Me("CustomToolPlotterCustomToolType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CustomToolPlotterPlotHolderShank() As Boolean
            Get
                Return CType(Me("CustomToolPlotterPlotHolderShank"),Boolean)
            End Get
            Set
                Me("CustomToolPlotterPlotHolderShank") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CustomToolPlotterPlotToSeparateLayers() As Boolean
            Get
                Return CType(Me("CustomToolPlotterPlotToSeparateLayers"),Boolean)
            End Get
            Set
                Me("CustomToolPlotterPlotToSeparateLayers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CustomToolPlotterShowPreview() As Boolean
            Get
                Return CType(Me("CustomToolPlotterShowPreview"),Boolean)
            End Get
            Set
                Me("CustomToolPlotterShowPreview") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DDHoleDialogShowPicture() As Boolean
            Get
                Return CType(Me("DDHoleDialogShowPicture"),Boolean)
            End Get
            Set
                Me("DDHoleDialogShowPicture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("espCounterClockwise")>  _
        Public Property DefaultClosedChainDirection() As Global.EspritConstants.espClockDirection
            Get
                Return CType(Me("DefaultClosedChainDirection"),Global.EspritConstants.espClockDirection)
            End Get
            Set
                Me("DefaultClosedChainDirection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DefaultFilenameToFirstCadFileImported() As Boolean
            Get
                Return CType(Me("DefaultFilenameToFirstCadFileImported"),Boolean)
            End Get
            Set
                Me("DefaultFilenameToFirstCadFileImported") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DefaultFilenameToSameFolderAsCadFile() As Boolean
            Get
                Return CType(Me("DefaultFilenameToSameFolderAsCadFile"),Boolean)
            End Get
            Set
                Me("DefaultFilenameToSameFolderAsCadFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DHoleDialogShowPicture() As Boolean
            Get
                Return CType(Me("DHoleDialogShowPicture"),Boolean)
            End Get
            Set
                Me("DHoleDialogShowPicture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Accessories\DimensioningParameters.xml")>  _
        Public Property DimensioningParametersLastOpenSaveFileName() As String
            Get
                Return CType(Me("DimensioningParametersLastOpenSaveFileName"),String)
            End Get
            Set
                Me("DimensioningParametersLastOpenSaveFileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableFreeFormFeatureCopier() As Boolean
            Get
                Return CType(Me("EnableFreeFormFeatureCopier"),Boolean)
            End Get
            Set
                Me("EnableFreeFormFeatureCopier") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property EnablePlungeMilling() As Boolean
            Get
                Return CType(Me("EnablePlungeMilling"),Boolean)
            End Get
            Set
                Me("EnablePlungeMilling") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableTurningInsertPullouts() As Boolean
            Get
                Return CType(Me("EnableTurningInsertPullouts"),Boolean)
            End Get
            Set
                Me("EnableTurningInsertPullouts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ExpressionEditorDetailsGridSplitterDistance() As Integer
            Get
                Return CType(Me("ExpressionEditorDetailsGridSplitterDistance"),Integer)
            End Get
            Set
                Me("ExpressionEditorDetailsGridSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ExpressionEditorDisplayModeSelectedIndex() As Integer
            Get
                Return CType(Me("ExpressionEditorDisplayModeSelectedIndex"),Integer)
            End Get
            Set
                Me("ExpressionEditorDisplayModeSelectedIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ExpressionEditorShowDetails() As Boolean
            Get
                Return CType(Me("ExpressionEditorShowDetails"),Boolean)
            End Get
            Set
                Me("ExpressionEditorShowDetails") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("929, 394")>  _
        Public Property ExpressionEditorSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("ExpressionEditorSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("ExpressionEditorSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("567")>  _
        Public Property ExpressionEditorSplitterDistance() As Integer
            Get
                Return CType(Me("ExpressionEditorSplitterDistance"),Integer)
            End Get
            Set
                Me("ExpressionEditorSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.001")>  _
        Public Property GapCheckDisplayIgnoreGapsUnder() As Double
            Get
                Return CType(Me("GapCheckDisplayIgnoreGapsUnder"),Double)
            End Get
            Set
                Me("GapCheckDisplayIgnoreGapsUnder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property InsertTechManagerPropertiesGridSplitterDistance() As Integer
            Get
                Return CType(Me("InsertTechManagerPropertiesGridSplitterDistance"),Integer)
            End Get
            Set
                Me("InsertTechManagerPropertiesGridSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property InsertTechManagerSplitContainerSplitterDistance() As Integer
            Get
                Return CType(Me("InsertTechManagerSplitContainerSplitterDistance"),Integer)
            End Get
            Set
                Me("InsertTechManagerSplitContainerSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property lastVersionAddIn() As String
            Get
                Return CType(Me("lastVersionAddIn"),String)
            End Get
            Set
                Me("lastVersionAddIn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property lastVersionESPRIT() As String
            Get
                Return CType(Me("lastVersionESPRIT"),String)
            End Get
            Set
                Me("lastVersionESPRIT") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastActivatedPaneKeys() As String
            Get
                Return CType(Me("LastActivatedPaneKeys"),String)
            End Get
            Set
                Me("LastActivatedPaneKeys") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LockOpenEspritFile() As Boolean
            Get
                Return CType(Me("LockOpenEspritFile"),Boolean)
            End Get
            Set
                Me("LockOpenEspritFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ModifyTextAllowNonNumericInput() As Boolean
            Get
                Return CType(Me("ModifyTextAllowNonNumericInput"),Boolean)
            End Get
            Set
                Me("ModifyTextAllowNonNumericInput") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ModifyTextDimensionGridSplitterDistance() As Integer
            Get
                Return CType(Me("ModifyTextDimensionGridSplitterDistance"),Integer)
            End Get
            Set
                Me("ModifyTextDimensionGridSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NeedUpgrade() As Boolean
            Get
                Return CType(Me("NeedUpgrade"),Boolean)
            End Get
            Set
                Me("NeedUpgrade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NotesEditorCopyTextToDocumentProperties() As Boolean
            Get
                Return CType(Me("NotesEditorCopyTextToDocumentProperties"),Boolean)
            End Get
            Set
                Me("NotesEditorCopyTextToDocumentProperties") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property OptionSaveAndRestoreGraphicsWindows() As Boolean
            Get
                Return CType(Me("OptionSaveAndRestoreGraphicsWindows"),Boolean)
            End Get
            Set
                Me("OptionSaveAndRestoreGraphicsWindows") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property OptionsDialogSelectedTab() As Integer
            Get
                Return CType(Me("OptionsDialogSelectedTab"),Integer)
            End Get
            Set
                Me("OptionsDialogSelectedTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Off")>  _
        Public ReadOnly Property OutputWindowTraceLevel() As Global.System.Diagnostics.TraceLevel
            Get
                Return CType(Me("OutputWindowTraceLevel"),Global.System.Diagnostics.TraceLevel)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PlungeMillCutUphillOnly() As Boolean
            Get
                Return CType(Me("PlungeMillCutUphillOnly"),Boolean)
            End Get
            Set
                Me("PlungeMillCutUphillOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PlungeMillPlungeEntryHoles() As Boolean
            Get
                Return CType(Me("PlungeMillPlungeEntryHoles"),Boolean)
            End Get
            Set
                Me("PlungeMillPlungeEntryHoles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PlungeMillPreDrillEntryHoles() As Boolean
            Get
                Return CType(Me("PlungeMillPreDrillEntryHoles"),Boolean)
            End Get
            Set
                Me("PlungeMillPreDrillEntryHoles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("45")>  _
        Public Property PlungeMillRetractAngle() As Double
            Get
                Return CType(Me("PlungeMillRetractAngle"),Double)
            End Get
            Set
                Me("PlungeMillRetractAngle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.1")>  _
        Public Property PlungeMillRetractDistance() As Double
            Get
                Return CType(Me("PlungeMillRetractDistance"),Double)
            End Get
            Set
                Me("PlungeMillRetractDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PlungeMillRetractRadius() As Double
            Get
                Return CType(Me("PlungeMillRetractRadius"),Double)
            End Get
            Set
                Me("PlungeMillRetractRadius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PlungeMillReturnPlane() As Integer
            Get
                Return CType(Me("PlungeMillReturnPlane"),Integer)
            End Get
            Set
                Me("PlungeMillReturnPlane") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property PlungeMillStepPercentOfDiameter() As Integer
            Get
                Return CType(Me("PlungeMillStepPercentOfDiameter"),Integer)
            End Get
            Set
                Me("PlungeMillStepPercentOfDiameter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PlungeMillStockAllowanceFloors() As Double
            Get
                Return CType(Me("PlungeMillStockAllowanceFloors"),Double)
            End Get
            Set
                Me("PlungeMillStockAllowanceFloors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PlungeMillTopZLimit() As Double
            Get
                Return CType(Me("PlungeMillTopZLimit"),Double)
            End Get
            Set
                Me("PlungeMillTopZLimit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PolygonDialogShowPicture() As Boolean
            Get
                Return CType(Me("PolygonDialogShowPicture"),Boolean)
            End Get
            Set
                Me("PolygonDialogShowPicture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PreviousLanguage() As String
            Get
                Return CType(Me("PreviousLanguage"),String)
            End Get
            Set
                Me("PreviousLanguage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property ProfileThreadingRoughMaximumStepPercent() As Double
            Get
                Return CType(Me("ProfileThreadingRoughMaximumStepPercent"),Double)
            End Get
            Set
                Me("ProfileThreadingRoughMaximumStepPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property ProfileThreadingTotalThreadLeads() As Integer
            Get
                Return CType(Me("ProfileThreadingTotalThreadLeads"),Integer)
            End Get
            Set
                Me("ProfileThreadingTotalThreadLeads") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ProjectManagerShowMeasurePlusTab() As Boolean
            Get
                Return CType(Me("ProjectManagerShowMeasurePlusTab"),Boolean)
            End Get
            Set
                Me("ProjectManagerShowMeasurePlusTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ProjectManagerShowNotesEditorTab() As Boolean
            Get
                Return CType(Me("ProjectManagerShowNotesEditorTab"),Boolean)
            End Get
            Set
                Me("ProjectManagerShowNotesEditorTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ProjectManagerShowSolidPropertiesTab() As Boolean
            Get
                Return CType(Me("ProjectManagerShowSolidPropertiesTab"),Boolean)
            End Get
            Set
                Me("ProjectManagerShowSolidPropertiesTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PromptForInitialLockOpenEspritFile() As Boolean
            Get
                Return CType(Me("PromptForInitialLockOpenEspritFile"),Boolean)
            End Get
            Set
                Me("PromptForInitialLockOpenEspritFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PromptForOldAutoChainConfirmation() As Boolean
            Get
                Return CType(Me("PromptForOldAutoChainConfirmation"),Boolean)
            End Get
            Set
                Me("PromptForOldAutoChainConfirmation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property RectangleDialogShowPicture() As Boolean
            Get
                Return CType(Me("RectangleDialogShowPicture"),Boolean)
            End Get
            Set
                Me("RectangleDialogShowPicture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property ScaleDimensioningParametersScaleFactor() As Double
            Get
                Return CType(Me("ScaleDimensioningParametersScaleFactor"),Double)
            End Get
            Set
                Me("ScaleDimensioningParametersScaleFactor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property SelectionAssistantSearchLevel() As Integer
            Get
                Return CType(Me("SelectionAssistantSearchLevel"),Integer)
            End Get
            Set
                Me("SelectionAssistantSearchLevel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SelectionManagerMoreChecked() As Boolean
            Get
                Return CType(Me("SelectionManagerMoreChecked"),Boolean)
            End Get
            Set
                Me("SelectionManagerMoreChecked") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property SelectionManagerSortOrder() As Integer
            Get
                Return CType(Me("SelectionManagerSortOrder"),Integer)
            End Get
            Set
                Me("SelectionManagerSortOrder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property SelectionPropertiesLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("SelectionPropertiesLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("SelectionPropertiesLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("440, 263")>  _
        Public Property SelectionPropertiesSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("SelectionPropertiesSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("SelectionPropertiesSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowAdvancedOperationProperties() As Boolean
            Get
                Return CType(Me("ShowAdvancedOperationProperties"),Boolean)
            End Get
            Set
                Me("ShowAdvancedOperationProperties") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowFeedUnit() As Boolean
            Get
                Return CType(Me("ShowFeedUnit"),Boolean)
            End Get
            Set
                Me("ShowFeedUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowTextTab() As Boolean
            Get
                Return CType(Me("ShowTextTab"),Boolean)
            End Get
            Set
                Me("ShowTextTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SlotDialogShowPicture() As Boolean
            Get
                Return CType(Me("SlotDialogShowPicture"),Boolean)
            End Get
            Set
                Me("SlotDialogShowPicture") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SplitFaceAutomationTNG() As Boolean
            Get
                Return CType(Me("SplitFaceAutomationTNG"),Boolean)
            End Get
            Set
                Me("SplitFaceAutomationTNG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StandardViewsFromActiveWorkPlane() As Boolean
            Get
                Return CType(Me("StandardViewsFromActiveWorkPlane"),Boolean)
            End Get
            Set
                Me("StandardViewsFromActiveWorkPlane") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SubFeatureDialogAutoFitSelection() As Boolean
            Get
                Return CType(Me("SubFeatureDialogAutoFitSelection"),Boolean)
            End Get
            Set
                Me("SubFeatureDialogAutoFitSelection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SubFeatureDialogHolePtopOrderAsSelected() As Boolean
            Get
                Return CType(Me("SubFeatureDialogHolePtopOrderAsSelected"),Boolean)
            End Get
            Set
                Me("SubFeatureDialogHolePtopOrderAsSelected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("418")>  _
        Public Property ToolUsageDialogSplitterDistance() As Integer
            Get
                Return CType(Me("ToolUsageDialogSplitterDistance"),Integer)
            End Get
            Set
                Me("ToolUsageDialogSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutApproachType() As Integer
            Get
                Return CType(Me("TurningPulloutApproachType"),Integer)
            End Get
            Set
                Me("TurningPulloutApproachType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutCriterion() As Integer
            Get
                Return CType(Me("TurningPulloutCriterion"),Integer)
            End Get
            Set
                Me("TurningPulloutCriterion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutDeburrOverlap() As Double
            Get
                Return CType(Me("TurningPulloutDeburrOverlap"),Double)
            End Get
            Set
                Me("TurningPulloutDeburrOverlap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutDwellTime() As Double
            Get
                Return CType(Me("TurningPulloutDwellTime"),Double)
            End Get
            Set
                Me("TurningPulloutDwellTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("45")>  _
        Public Property TurningPulloutInitialRetractAngle() As Double
            Get
                Return CType(Me("TurningPulloutInitialRetractAngle"),Double)
            End Get
            Set
                Me("TurningPulloutInitialRetractAngle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.1")>  _
        Public Property TurningPulloutInitialRetractDistance() As Double
            Get
                Return CType(Me("TurningPulloutInitialRetractDistance"),Double)
            End Get
            Set
                Me("TurningPulloutInitialRetractDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutInitialRetractMovement() As Integer
            Get
                Return CType(Me("TurningPulloutInitialRetractMovement"),Integer)
            End Get
            Set
                Me("TurningPulloutInitialRetractMovement") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutInsertPulloutType() As Integer
            Get
                Return CType(Me("TurningPulloutInsertPulloutType"),Integer)
            End Get
            Set
                Me("TurningPulloutInsertPulloutType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property TurningPulloutMaximumCutLength() As Double
            Get
                Return CType(Me("TurningPulloutMaximumCutLength"),Double)
            End Get
            Set
                Me("TurningPulloutMaximumCutLength") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutMaximumCutTime() As Double
            Get
                Return CType(Me("TurningPulloutMaximumCutTime"),Double)
            End Get
            Set
                Me("TurningPulloutMaximumCutTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property TurningPulloutNumberOfPasses() As Integer
            Get
                Return CType(Me("TurningPulloutNumberOfPasses"),Integer)
            End Get
            Set
                Me("TurningPulloutNumberOfPasses") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutParkAxisModeX() As Integer
            Get
                Return CType(Me("TurningPulloutParkAxisModeX"),Integer)
            End Get
            Set
                Me("TurningPulloutParkAxisModeX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutParkAxisModeZ() As Integer
            Get
                Return CType(Me("TurningPulloutParkAxisModeZ"),Integer)
            End Get
            Set
                Me("TurningPulloutParkAxisModeZ") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutParkPositionX() As Double
            Get
                Return CType(Me("TurningPulloutParkPositionX"),Double)
            End Get
            Set
                Me("TurningPulloutParkPositionX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutParkPositionZ() As Double
            Get
                Return CType(Me("TurningPulloutParkPositionZ"),Double)
            End Get
            Set
                Me("TurningPulloutParkPositionZ") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutRetractType() As Integer
            Get
                Return CType(Me("TurningPulloutRetractType"),Integer)
            End Get
            Set
                Me("TurningPulloutRetractType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutReturnMode() As Integer
            Get
                Return CType(Me("TurningPulloutReturnMode"),Integer)
            End Get
            Set
                Me("TurningPulloutReturnMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutStopCode() As Integer
            Get
                Return CType(Me("TurningPulloutStopCode"),Integer)
            End Get
            Set
                Me("TurningPulloutStopCode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TurningPulloutStopComment() As String
            Get
                Return CType(Me("TurningPulloutStopComment"),String)
            End Get
            Set
                Me("TurningPulloutStopComment") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TurningPulloutStrategy() As Integer
            Get
                Return CType(Me("TurningPulloutStrategy"),Integer)
            End Get
            Set
                Me("TurningPulloutStrategy") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TurningXCoordinatesDiametral() As Boolean
            Get
                Return CType(Me("TurningXCoordinatesDiametral"),Boolean)
            End Get
            Set
                Me("TurningXCoordinatesDiametral") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property UnlockRetries() As Integer
            Get
                Return CType(Me("UnlockRetries"),Integer)
            End Get
            Set
                Me("UnlockRetries") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VBAProjectManagerComponentFilter() As Integer
            Get
                Return CType(Me("VBAProjectManagerComponentFilter"),Integer)
            End Get
            Set
                Me("VBAProjectManagerComponentFilter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VBAProjectManagerComponentType() As Integer
            Get
                Return CType(Me("VBAProjectManagerComponentType"),Integer)
            End Get
            Set
                Me("VBAProjectManagerComponentType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VBAProjectManagerExportFolder() As String
            Get
                Return CType(Me("VBAProjectManagerExportFolder"),String)
            End Get
            Set
                Me("VBAProjectManagerExportFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property VersionInfoDialogLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("VersionInfoDialogLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("VersionInfoDialogLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("450, 300")>  _
        Public Property VersionInfoDialogSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("VersionInfoDialogSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("VersionInfoDialogSize") = value
            End Set
        End Property
    End Class
End Namespace
