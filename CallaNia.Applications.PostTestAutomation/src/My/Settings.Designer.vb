Namespace My

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.3.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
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
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property StartUpFormLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("StartUpFormLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("StartUpFormLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300, 300")>  _
        Public Property StartUpFormSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("StartUpFormSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("StartUpFormSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property StartUpFormWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("StartUpFormWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("StartUpFormWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property RebuildOlderFileVersions() As Boolean
            Get
                Return CType(Me("RebuildOlderFileVersions"),Boolean)
            End Get
            Set
                Me("RebuildOlderFileVersions") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BackupBeforeOverwrite() As Boolean
            Get
                Return CType(Me("BackupBeforeOverwrite"),Boolean)
            End Get
            Set
                Me("BackupBeforeOverwrite") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PostTestAutomationParentFolder() As String
            Get
                Return CType(Me("PostTestAutomationParentFolder"),String)
            End Get
            Set
                Me("PostTestAutomationParentFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Baseline Output")>  _
        Public ReadOnly Property RelativeBaselineOutputFilesFolder() As String
            Get
                Return CType(Me("RelativeBaselineOutputFilesFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Part Files")>  _
        Public ReadOnly Property RelativeESPRITPartFilesFolder() As String
            Get
                Return CType(Me("RelativeESPRITPartFilesFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Post Processor")>  _
        Public ReadOnly Property RelativePostProcessorFilesFolder() As String
            Get
                Return CType(Me("RelativePostProcessorFilesFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Test Output")>  _
        Public ReadOnly Property RelativeTestOutputFilesFolder() As String
            Get
                Return CType(Me("RelativeTestOutputFilesFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ResaveRebuiltFiles() As Boolean
            Get
                Return CType(Me("ResaveRebuiltFiles"),Boolean)
            End Get
            Set
                Me("ResaveRebuiltFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CreateBaselines() As Boolean
            Get
                Return CType(Me("CreateBaselines"),Boolean)
            End Get
            Set
                Me("CreateBaselines") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DeletePreviousTests() As Boolean
            Get
                Return CType(Me("DeletePreviousTests"),Boolean)
            End Get
            Set
                Me("DeletePreviousTests") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property InsertDate() As String
            Get
                Return CType(Me("InsertDate"),String)
            End Get
            Set
                Me("InsertDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property EnableSecurity() As String
            Get
                Return CType(Me("EnableSecurity"),String)
            End Get
            Set
                Me("EnableSecurity") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property ConfigurationDetailsLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("ConfigurationDetailsLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("ConfigurationDetailsLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300, 300")>  _
        Public Property ConfigurationDetailsSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("ConfigurationDetailsSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("ConfigurationDetailsSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property ConfigurationDetailsWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("ConfigurationDetailsWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("ConfigurationDetailsWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property LogViewerLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("LogViewerLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("LogViewerLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600, 600")>  _
        Public Property LogViewerSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("LogViewerSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("LogViewerSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property LogViewerWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("LogViewerWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("LogViewerWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("85")>  _
        Public Property LogViewerSplitterDistance1() As Integer
            Get
                Return CType(Me("LogViewerSplitterDistance1"),Integer)
            End Get
            Set
                Me("LogViewerSplitterDistance1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("85")>  _
        Public Property LogViewerSplitterDistance2() As Integer
            Get
                Return CType(Me("LogViewerSplitterDistance2"),Integer)
            End Get
            Set
                Me("LogViewerSplitterDistance2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property OptionsDialogLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("OptionsDialogLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("OptionsDialogLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300, 300")>  _
        Public Property OptionsDialogSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("OptionsDialogSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("OptionsDialogSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property OptionsDialogWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("OptionsDialogWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("OptionsDialogWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SkipFilesWithRebuildErrors() As Boolean
            Get
                Return CType(Me("SkipFilesWithRebuildErrors"),Boolean)
            End Get
            Set
                Me("SkipFilesWithRebuildErrors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Lime")>  _
        Public Property LineAddedColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("LineAddedColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("LineAddedColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Red")>  _
        Public Property LineDeletedColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("LineDeletedColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("LineDeletedColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property LineCosmeticChangeColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("LineCosmeticChangeColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("LineCosmeticChangeColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Cyan")>  _
        Public Property FeedSpeedChangeColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("FeedSpeedChangeColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("FeedSpeedChangeColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Silver")>  _
        Public Property LinesSwappedColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("LinesSwappedColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("LinesSwappedColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DarkOrange")>  _
        Public Property SingleLineModifiedColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("SingleLineModifiedColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("SingleLineModifiedColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Orange")>  _
        Public Property SectionModifiedColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("SectionModifiedColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("SectionModifiedColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DisplayLineNumbers() As Boolean
            Get
                Return CType(Me("DisplayLineNumbers"),Boolean)
            End Get
            Set
                Me("DisplayLineNumbers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HighlightNNumbers() As Boolean
            Get
                Return CType(Me("HighlightNNumbers"),Boolean)
            End Get
            Set
                Me("HighlightNNumbers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Fuchsia")>  _
        Public Property HighlightColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("HighlightColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("HighlightColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AlignNNumbers() As Boolean
            Get
                Return CType(Me("AlignNNumbers"),Boolean)
            End Get
            Set
                Me("AlignNNumbers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Green")>  _
        Public Property HeaderColor1() As Global.System.Drawing.Color
            Get
                Return CType(Me("HeaderColor1"),Global.System.Drawing.Color)
            End Get
            Set
                Me("HeaderColor1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Gold")>  _
        Public Property HeaderColor2() As Global.System.Drawing.Color
            Get
                Return CType(Me("HeaderColor2"),Global.System.Drawing.Color)
            End Get
            Set
                Me("HeaderColor2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property WorkbooksManagerLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("WorkbooksManagerLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("WorkbooksManagerLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200, 300")>  _
        Public Property WorkbooksManagerSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("WorkbooksManagerSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("WorkbooksManagerSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property WorkbooksManagerWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("WorkbooksManagerWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("WorkbooksManagerWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Updated Verification Sheets")>  _
        Public ReadOnly Property RelativeUpdatedVerificationSheetsPath() As String
            Get
                Return CType(Me("RelativeUpdatedVerificationSheetsPath"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("CL File Listings")>  _
        Public ReadOnly Property RelativeCLFileListingsFolder() As String
            Get
                Return CType(Me("RelativeCLFileListingsFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Log Files")>  _
        Public ReadOnly Property RelativeLogFilesFolder() As String
            Get
                Return CType(Me("RelativeLogFilesFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LogMachineToolsSkipped() As Boolean
            Get
                Return CType(Me("LogMachineToolsSkipped"),Boolean)
            End Get
            Set
                Me("LogMachineToolsSkipped") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property LogPartFilesSkipped() As Boolean
            Get
                Return CType(Me("LogPartFilesSkipped"),Boolean)
            End Get
            Set
                Me("LogPartFilesSkipped") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property LogPostProcessorsSkipped() As Boolean
            Get
                Return CType(Me("LogPostProcessorsSkipped"),Boolean)
            End Get
            Set
                Me("LogPostProcessorsSkipped") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property OpenLogInExcel() As Boolean
            Get
                Return CType(Me("OpenLogInExcel"),Boolean)
            End Get
            Set
                Me("OpenLogInExcel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutomaticallyCloseLogViewer() As Boolean
            Get
                Return CType(Me("AutomaticallyCloseLogViewer"),Boolean)
            End Get
            Set
                Me("AutomaticallyCloseLogViewer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property WorksheetPerOutputFile() As Boolean
            Get
                Return CType(Me("WorksheetPerOutputFile"),Boolean)
            End Get
            Set
                Me("WorksheetPerOutputFile") = value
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
        Public Property RebuildAlways() As Boolean
            Get
                Return CType(Me("RebuildAlways"),Boolean)
            End Get
            Set
                Me("RebuildAlways") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SortByPartFile() As Boolean
            Get
                Return CType(Me("SortByPartFile"),Boolean)
            End Get
            Set
                Me("SortByPartFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("135")>  _
        Public Property ConfigurationDetailsSplitterDistance() As Integer
            Get
                Return CType(Me("ConfigurationDetailsSplitterDistance"),Integer)
            End Get
            Set
                Me("ConfigurationDetailsSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IgnoreBlankLines() As Boolean
            Get
                Return CType(Me("IgnoreBlankLines"),Boolean)
            End Get
            Set
                Me("IgnoreBlankLines") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Baseline Output Incremental")>  _
        Public ReadOnly Property RelativeBaselineOutputIncrementalFolder() As String
            Get
                Return CType(Me("RelativeBaselineOutputIncrementalFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public ReadOnly Property EnableZaldaNoGroupFunctions() As Boolean
            Get
                Return CType(Me("EnableZaldaNoGroupFunctions"),Boolean)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IncrementalBaseline() As Boolean
            Get
                Return CType(Me("IncrementalBaseline"),Boolean)
            End Get
            Set
                Me("IncrementalBaseline") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Technology")>  _
        Public ReadOnly Property RelativeTechnologyFolder() As String
            Get
                Return CType(Me("RelativeTechnologyFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Machine Setup")>  _
        Public ReadOnly Property RelativeMachineSetupFolder() As String
            Get
                Return CType(Me("RelativeMachineSetupFolder"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property DifferenceLogLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("DifferenceLogLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("DifferenceLogLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500, 200")>  _
        Public Property DifferenceLogSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("DifferenceLogSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("DifferenceLogSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property DifferenceLogWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("DifferenceLogWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("DifferenceLogWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property DifferenceLogSplitterDistance() As Integer
            Get
                Return CType(Me("DifferenceLogSplitterDistance"),Integer)
            End Get
            Set
                Me("DifferenceLogSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeColumnForComments() As Boolean
            Get
                Return CType(Me("IncludeColumnForComments"),Boolean)
            End Get
            Set
                Me("IncludeColumnForComments") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ForceCLFileUpdate() As Boolean
            Get
                Return CType(Me("ForceCLFileUpdate"),Boolean)
            End Get
            Set
                Me("ForceCLFileUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DebugMode() As Boolean
            Get
                Return CType(Me("DebugMode"),Boolean)
            End Get
            Set
                Me("DebugMode") = value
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
        Friend ReadOnly Property Settings() As Global.CallaNia.Applications.PostTestAutomation.My.MySettings
            Get
                Return Global.CallaNia.Applications.PostTestAutomation.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
