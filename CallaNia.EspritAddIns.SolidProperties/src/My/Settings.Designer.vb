' My.Settings of the Solid Properties add-in: the settings its code reads and writes, with the
' defaults that OptionsDialog.ResetOptionsMenuItem_Click gives where it gives one.
Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>
        Public Property AnalysisGridColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("AnalysisGridColor"), Global.System.Drawing.Color)
            End Get
            Set
                Me("AnalysisGridColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Thick")>
        Public Property AnalysisGridWeight() As Global.CallaNia.AnnexLibraries.EspritFieldMarshals.VisualizationLineWeight
            Get
                Return CType(Me("AnalysisGridWeight"), Global.CallaNia.AnnexLibraries.EspritFieldMarshals.VisualizationLineWeight)
            End Get
            Set
                Me("AnalysisGridWeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0.5")>
        Public Property AnalysisSmashNormalLengthInch() As Double
            Get
                Return CType(Me("AnalysisSmashNormalLengthInch"), Double)
            End Get
            Set
                Me("AnalysisSmashNormalLengthInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property AnalysisSmashNormalLengthMetric() As Double
            Get
                Return CType(Me("AnalysisSmashNormalLengthMetric"), Double)
            End Get
            Set
                Me("AnalysisSmashNormalLengthMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property BoundingBoxCreateBoxCenter() As Boolean
            Get
                Return CType(Me("BoundingBoxCreateBoxCenter"), Boolean)
            End Get
            Set
                Me("BoundingBoxCreateBoxCenter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property BoundingBoxCreateSideCenters() As Boolean
            Get
                Return CType(Me("BoundingBoxCreateSideCenters"), Boolean)
            End Get
            Set
                Me("BoundingBoxCreateSideCenters") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property BoundingSolidAddSimulationStock() As Boolean
            Get
                Return CType(Me("BoundingSolidAddSimulationStock"), Boolean)
            End Get
            Set
                Me("BoundingSolidAddSimulationStock") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidFacingFeatures() As Integer
            Get
                Return CType(Me("BoundingSolidFacingFeatures"), Integer)
            End Get
            Set
                Me("BoundingSolidFacingFeatures") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidMarginsType() As Integer
            Get
                Return CType(Me("BoundingSolidMarginsType"), Integer)
            End Get
            Set
                Me("BoundingSolidMarginsType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("420, 560")>
        Public Property BoundingSolidDialogSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("BoundingSolidDialogSize"), Global.System.Drawing.Size)
            End Get
            Set
                Me("BoundingSolidDialogSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property BoundingSolidDialogLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("BoundingSolidDialogLocation"), Global.System.Drawing.Point)
            End Get
            Set
                Me("BoundingSolidDialogLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidLeftMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidLeftMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidLeftMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidLeftMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidLeftMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidLeftMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidRightMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidRightMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidRightMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidRightMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidRightMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidRightMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidFrontMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidFrontMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidFrontMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidFrontMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidFrontMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidFrontMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBackMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidBackMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidBackMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBackMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidBackMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidBackMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidTopMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidTopMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidTopMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidTopMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidTopMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidTopMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBottomMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidBottomMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidBottomMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBottomMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidBottomMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidBottomMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBackFrontMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidBackFrontMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidBackFrontMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBackFrontMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidBackFrontMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidBackFrontMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBottomTopMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidBottomTopMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidBottomTopMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidBottomTopMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidBottomTopMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidBottomTopMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidLeftRightMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidLeftRightMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidLeftRightMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidLeftRightMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidLeftRightMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidLeftRightMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidUniformMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidUniformMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidUniformMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidUniformMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidUniformMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidUniformMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidUniformXYMarginInch() As Double
            Get
                Return CType(Me("BoundingSolidUniformXYMarginInch"), Double)
            End Get
            Set
                Me("BoundingSolidUniformXYMarginInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property BoundingSolidUniformXYMarginMetric() As Double
            Get
                Return CType(Me("BoundingSolidUniformXYMarginMetric"), Double)
            End Get
            Set
                Me("BoundingSolidUniformXYMarginMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DisplayGrid() As Boolean
            Get
                Return CType(Me("DisplayGrid"), Boolean)
            End Get
            Set
                Me("DisplayGrid") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DisplayNormals() As Boolean
            Get
                Return CType(Me("DisplayNormals"), Boolean)
            End Get
            Set
                Me("DisplayNormals") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>
        Public Property EvaluationPointColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("EvaluationPointColor"), Global.System.Drawing.Color)
            End Get
            Set
                Me("EvaluationPointColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Thick")>
        Public Property EvaluationPointWeight() As Global.CallaNia.AnnexLibraries.EspritFieldMarshals.VisualizationLineWeight
            Get
                Return CType(Me("EvaluationPointWeight"), Global.CallaNia.AnnexLibraries.EspritFieldMarshals.VisualizationLineWeight)
            End Get
            Set
                Me("EvaluationPointWeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property FaceTypeSelectedIndex() As Integer
            Get
                Return CType(Me("FaceTypeSelectedIndex"), Integer)
            End Get
            Set
                Me("FaceTypeSelectedIndex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("400, 480")>
        Public Property ItemBrowserDialogSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("ItemBrowserDialogSize"), Global.System.Drawing.Size)
            End Get
            Set
                Me("ItemBrowserDialogSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property ItemBrowserDialogLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("ItemBrowserDialogLocation"), Global.System.Drawing.Point)
            End Get
            Set
                Me("ItemBrowserDialogLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LastActivatedPaneKeys() As String
            Get
                Return CType(Me("LastActivatedPaneKeys"), String)
            End Get
            Set
                Me("LastActivatedPaneKeys") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property NeedUpgrade() As Boolean
            Get
                Return CType(Me("NeedUpgrade"), Boolean)
            End Get
            Set
                Me("NeedUpgrade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("2")>
        Public Property NumberOfDecimalPlacesForAngle() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesForAngle"), Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesForAngle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property NumberOfDecimalPlacesForPercent() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesForPercent"), Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesForPercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("6")>
        Public Property NumberOfDecimalPlacesInch() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesInch"), Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesInch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("4")>
        Public Property NumberOfDecimalPlacesMetric() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesMetric"), Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesMetric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("6")>
        Public Property NumberOfDecimalPlacesParametricUV() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesParametricUV"), Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesParametricUV") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property OptionAllVisibleBodiesChecked() As Boolean
            Get
                Return CType(Me("OptionAllVisibleBodiesChecked"), Boolean)
            End Get
            Set
                Me("OptionAllVisibleBodiesChecked") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("360, 420")>
        Public Property OptionsDialogSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("OptionsDialogSize"), Global.System.Drawing.Size)
            End Get
            Set
                Me("OptionsDialogSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property OptionsDialogLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("OptionsDialogLocation"), Global.System.Drawing.Point)
            End Get
            Set
                Me("OptionsDialogLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Off")>
        Public Property OutputWindowTraceLevel() As Global.System.Diagnostics.TraceLevel
            Get
                Return CType(Me("OutputWindowTraceLevel"), Global.System.Diagnostics.TraceLevel)
            End Get
            Set
                Me("OutputWindowTraceLevel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property PreviousLanguage() As String
            Get
                Return CType(Me("PreviousLanguage"), String)
            End Get
            Set
                Me("PreviousLanguage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property SelectedTabIndex() As Integer
            Get
                Return CType(Me("SelectedTabIndex"), Integer)
            End Get
            Set
                Me("SelectedTabIndex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property SmashCurves() As Boolean
            Get
                Return CType(Me("SmashCurves"), Boolean)
            End Get
            Set
                Me("SmashCurves") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property SolidsTabVisible() As Boolean
            Get
                Return CType(Me("SolidsTabVisible"), Boolean)
            End Get
            Set
                Me("SolidsTabVisible") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("150")>
        Public Property SplitterDistance() As Integer
            Get
                Return CType(Me("SplitterDistance"), Integer)
            End Get
            Set
                Me("SplitterDistance") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Lime")>
        Public Property SubElementColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("SubElementColor"), Global.System.Drawing.Color)
            End Get
            Set
                Me("SubElementColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Thick")>
        Public Property SubElementWeight() As Global.CallaNia.AnnexLibraries.EspritFieldMarshals.VisualizationLineWeight
            Get
                Return CType(Me("SubElementWeight"), Global.CallaNia.AnnexLibraries.EspritFieldMarshals.VisualizationLineWeight)
            End Get
            Set
                Me("SubElementWeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("20")>
        Public Property UIncrementPercent() As Decimal
            Get
                Return CType(Me("UIncrementPercent"), Decimal)
            End Get
            Set
                Me("UIncrementPercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("20")>
        Public Property VIncrementPercent() As Decimal
            Get
                Return CType(Me("VIncrementPercent"), Decimal)
            End Get
            Set
                Me("VIncrementPercent") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property

    End Module

End Namespace
