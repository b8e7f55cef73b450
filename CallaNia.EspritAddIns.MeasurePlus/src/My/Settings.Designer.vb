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
         Global.System.Configuration.DefaultSettingValueAttribute("DeepSkyBlue")>  _
        Public Property MostRecentElementColor() As Global.System.Drawing.Color
            Get
                Dim value As Object = Me("MostRecentElementColor")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Color()
                Return CType(value,Global.System.Drawing.Color)
            End Get
            Set
                Me("MostRecentElementColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Lime")>  _
        Public Property MostRecentLocationColor() As Global.System.Drawing.Color
            Get
                Dim value As Object = Me("MostRecentLocationColor")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Color()
                Return CType(value,Global.System.Drawing.Color)
            End Get
            Set
                Me("MostRecentLocationColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Yellow")>  _
        Public Property MeasuredDistanceColor() As Global.System.Drawing.Color
            Get
                Dim value As Object = Me("MeasuredDistanceColor")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Color()
                Return CType(value,Global.System.Drawing.Color)
            End Get
            Set
                Me("MeasuredDistanceColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DefaultSnap() As Integer
            Get
                Return CType(Me("DefaultSnap"),Integer)
            End Get
            Set
                Me("DefaultSnap") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DefaultSnapArcCircle() As Integer
            Get
                Return CType(Me("DefaultSnapArcCircle"),Integer)
            End Get
            Set
                Me("DefaultSnapArcCircle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MeasureTabWasActive() As Boolean
            Get
                Return CType(Me("MeasureTabWasActive"),Boolean)
            End Get
            Set
                Me("MeasureTabWasActive") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property DetailsSelectedTabIndex() As Integer
            Get
                Return CType(Me("DetailsSelectedTabIndex"),Integer)
            End Get
            Set
                Me("DetailsSelectedTabIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property OptionsDialogLocation() As Global.System.Drawing.Point
            Get
                Dim value As Object = Me("OptionsDialogLocation")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Point()
                Return CType(value,Global.System.Drawing.Point)
            End Get
            Set
                Me("OptionsDialogLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property OptionsDialogSize() As Global.System.Drawing.Size
            Get
                Dim value As Object = Me("OptionsDialogSize")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Size()
                Return CType(value,Global.System.Drawing.Size)
            End Get
            Set
                Me("OptionsDialogSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueueSelections() As Boolean
            Get
                Return CType(Me("QueueSelections"),Boolean)
            End Get
            Set
                Me("QueueSelections") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property NumberOfDecimalPlacesForAngle() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesForAngle"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesForAngle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property NumberOfDecimalPlacesInch() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesInch"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesInch") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property NumberOfDecimalPlacesMetric() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesMetric"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesMetric") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property NumberOfDecimalPlacesForPercent() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesForPercent"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesForPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LogTotalDistance() As Boolean
            Get
                Return CType(Me("LogTotalDistance"),Boolean)
            End Get
            Set
                Me("LogTotalDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("espLineWeightBold")>  _
        Public Property MostRecentElementWeight() As Global.EspritConstants.espLineWeight
            Get
                Return CType(Me("MostRecentElementWeight"),Global.EspritConstants.espLineWeight)
            End Get
            Set
                Me("MostRecentElementWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("espLineWeightThick")>  _
        Public Property MostRecentLocationWeight() As Global.EspritConstants.espLineWeight
            Get
                Return CType(Me("MostRecentLocationWeight"),Global.EspritConstants.espLineWeight)
            End Get
            Set
                Me("MostRecentLocationWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("espLineWeightBold")>  _
        Public Property MeasuredDistanceWeight() As Global.EspritConstants.espLineWeight
            Get
                Return CType(Me("MeasuredDistanceWeight"),Global.EspritConstants.espLineWeight)
            End Get
            Set
                Me("MeasuredDistanceWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property UIncrementPercent() As Decimal
            Get
                Return CType(Me("UIncrementPercent"),Decimal)
            End Get
            Set
                Me("UIncrementPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property VIncrementPercent() As Decimal
            Get
                Return CType(Me("VIncrementPercent"),Decimal)
            End Get
            Set
                Me("VIncrementPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property NumberOfDecimalPlacesParametricUV() As Integer
            Get
                Return CType(Me("NumberOfDecimalPlacesParametricUV"),Integer)
            End Get
            Set
                Me("NumberOfDecimalPlacesParametricUV") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property StatusDialogLocation() As Global.System.Drawing.Point
            Get
                Dim value As Object = Me("StatusDialogLocation")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Point()
                Return CType(value,Global.System.Drawing.Point)
            End Get
            Set
                Me("StatusDialogLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowDelta2Tab() As Boolean
            Get
                Return CType(Me("ShowDelta2Tab"),Boolean)
            End Get
            Set
                Me("ShowDelta2Tab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Orange")>  _
        Public Property DatumElementColor() As Global.System.Drawing.Color
            Get
                Dim value As Object = Me("DatumElementColor")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Color()
                Return CType(value,Global.System.Drawing.Color)
            End Get
            Set
                Me("DatumElementColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("espLineWeightBold")>  _
        Public Property DatumElementWeight() As Global.EspritConstants.espLineWeight
            Get
                Return CType(Me("DatumElementWeight"),Global.EspritConstants.espLineWeight)
            End Get
            Set
                Me("DatumElementWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Magenta")>  _
        Public Property DatumLocationColor() As Global.System.Drawing.Color
            Get
                Dim value As Object = Me("DatumLocationColor")
                'NOTES: An "app.config" setting may be a string value.
                If (value Is Nothing) Then Return New Global.System.Drawing.Color()
                Return CType(value,Global.System.Drawing.Color)
            End Get
            Set
                Me("DatumLocationColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("espLineWeightThick")>  _
        Public Property DatumLocationWeight() As Global.EspritConstants.espLineWeight
            Get
                Return CType(Me("DatumLocationWeight"),Global.EspritConstants.espLineWeight)
            End Get
            Set
                Me("DatumLocationWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("espDashed")>  _
        Public Property MeasuredDistanceLineType() As Global.EspritConstants.espLineType
            Get
                Return CType(Me("MeasuredDistanceLineType"),Global.EspritConstants.espLineType)
            End Get
            Set
                Me("MeasuredDistanceLineType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Delta2VisualizationBox() As Boolean
            Get
                Return CType(Me("Delta2VisualizationBox"),Boolean)
            End Get
            Set
                Me("Delta2VisualizationBox") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColorLabels() As Boolean
            Get
                Return CType(Me("ColorLabels"),Boolean)
            End Get
            Set
                Me("ColorLabels") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NeedUpgradeKluge() As Boolean
            Get
                Return CType(Me("NeedUpgradeKluge"),Boolean)
            End Get
            Set
                Me("NeedUpgradeKluge") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property MeasureTabVisible() As Boolean
            Get
                Return CType(Me("MeasureTabVisible"),Boolean)
            End Get
            Set
                Me("MeasureTabVisible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableDatumModes() As Boolean
            Get
                Return CType(Me("EnableDatumModes"),Boolean)
            End Get
            Set
                Me("EnableDatumModes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property EnablePropertyGridInteraction() As Boolean
            Get
                Return CType(Me("EnablePropertyGridInteraction"),Boolean)
            End Get
            Set
                Me("EnablePropertyGridInteraction") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CallaNia.EspritAddIns.MeasurePlus.My.MySettings
            Get
                Return Global.CallaNia.EspritAddIns.MeasurePlus.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
