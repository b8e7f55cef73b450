Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.7.0.0"),  _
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
        Public Property StartupFormLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("StartupFormLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("StartupFormLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property StartupFormWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("StartupFormWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("StartupFormWindowState") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property EspritFileDetailsLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("EspritFileDetailsLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("EspritFileDetailsLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400, 500")>  _
        Public Property EspritFileDetailsSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("EspritFileDetailsSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("EspritFileDetailsSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property EspritFileDetailsWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("EspritFileDetailsWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("EspritFileDetailsWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property EspritFilesFolder() As String
            Get
                Return CType(Me("EspritFilesFolder"),String)
            End Get
            Set
                Me("EspritFilesFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColumnVisibleAuthor() As Boolean
            Get
                Return CType(Me("ColumnVisibleAuthor"),Boolean)
            End Get
            Set
                Me("ColumnVisibleAuthor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColumnVisibleBuildCreated() As Boolean
            Get
                Return CType(Me("ColumnVisibleBuildCreated"),Boolean)
            End Get
            Set
                Me("ColumnVisibleBuildCreated") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColumnVisibleBuildLastSaved() As Boolean
            Get
                Return CType(Me("ColumnVisibleBuildLastSaved"),Boolean)
            End Get
            Set
                Me("ColumnVisibleBuildLastSaved") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColumnVisibleCompany() As Boolean
            Get
                Return CType(Me("ColumnVisibleCompany"),Boolean)
            End Get
            Set
                Me("ColumnVisibleCompany") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColumnVisibleDateCreated() As Boolean
            Get
                Return CType(Me("ColumnVisibleDateCreated"),Boolean)
            End Get
            Set
                Me("ColumnVisibleDateCreated") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColumnVisibleDateLastSaved() As Boolean
            Get
                Return CType(Me("ColumnVisibleDateLastSaved"),Boolean)
            End Get
            Set
                Me("ColumnVisibleDateLastSaved") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColumnVisibleNotes() As Boolean
            Get
                Return CType(Me("ColumnVisibleNotes"),Boolean)
            End Get
            Set
                Me("ColumnVisibleNotes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColumnVisibleSize() As Boolean
            Get
                Return CType(Me("ColumnVisibleSize"),Boolean)
            End Get
            Set
                Me("ColumnVisibleSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColumnVisibleTitle() As Boolean
            Get
                Return CType(Me("ColumnVisibleTitle"),Boolean)
            End Get
            Set
                Me("ColumnVisibleTitle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColumnVisibleFolderName() As Boolean
            Get
                Return CType(Me("ColumnVisibleFolderName"),Boolean)
            End Get
            Set
                Me("ColumnVisibleFolderName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property ColumnChooserLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("ColumnChooserLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("ColumnChooserLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property ColumnChooserWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("ColumnChooserWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("ColumnChooserWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property ColumnIndexAuthor() As Integer
            Get
                Return CType(Me("ColumnIndexAuthor"),Integer)
            End Get
            Set
                Me("ColumnIndexAuthor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property ColumnIndexBuildCreated() As Integer
            Get
                Return CType(Me("ColumnIndexBuildCreated"),Integer)
            End Get
            Set
                Me("ColumnIndexBuildCreated") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property ColumnIndexBuildLastSaved() As Integer
            Get
                Return CType(Me("ColumnIndexBuildLastSaved"),Integer)
            End Get
            Set
                Me("ColumnIndexBuildLastSaved") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property ColumnIndexCompany() As Integer
            Get
                Return CType(Me("ColumnIndexCompany"),Integer)
            End Get
            Set
                Me("ColumnIndexCompany") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property ColumnIndexDateCreated() As Integer
            Get
                Return CType(Me("ColumnIndexDateCreated"),Integer)
            End Get
            Set
                Me("ColumnIndexDateCreated") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property ColumnIndexDateLastSaved() As Integer
            Get
                Return CType(Me("ColumnIndexDateLastSaved"),Integer)
            End Get
            Set
                Me("ColumnIndexDateLastSaved") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property ColumnIndexNotes() As Integer
            Get
                Return CType(Me("ColumnIndexNotes"),Integer)
            End Get
            Set
                Me("ColumnIndexNotes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9")>  _
        Public Property ColumnIndexSize() As Integer
            Get
                Return CType(Me("ColumnIndexSize"),Integer)
            End Get
            Set
                Me("ColumnIndexSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property ColumnIndexTitle() As Integer
            Get
                Return CType(Me("ColumnIndexTitle"),Integer)
            End Get
            Set
                Me("ColumnIndexTitle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("11")>  _
        Public Property ColumnIndexFolderName() As Integer
            Get
                Return CType(Me("ColumnIndexFolderName"),Integer)
            End Get
            Set
                Me("ColumnIndexFolderName") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property StartupFormSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("StartupFormSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("StartupFormSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeEspEspritFiles() As Boolean
            Get
                Return CType(Me("IncludeEspEspritFiles"),Boolean)
            End Get
            Set
                Me("IncludeEspEspritFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IncludeEstTemplateFiles() As Boolean
            Get
                Return CType(Me("IncludeEstTemplateFiles"),Boolean)
            End Get
            Set
                Me("IncludeEstTemplateFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property RecurseSubFolders() As Boolean
            Get
                Return CType(Me("RecurseSubFolders"),Boolean)
            End Get
            Set
                Me("RecurseSubFolders") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColumnVisibleFileLicense() As Boolean
            Get
                Return CType(Me("ColumnVisibleFileLicense"),Boolean)
            End Get
            Set
                Me("ColumnVisibleFileLicense") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property ColumnIndexFileLicense() As Integer
            Get
                Return CType(Me("ColumnIndexFileLicense"),Integer)
            End Get
            Set
                Me("ColumnIndexFileLicense") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IncludeBakBackupFiles() As Boolean
            Get
                Return CType(Me("IncludeBakBackupFiles"),Boolean)
            End Get
            Set
                Me("IncludeBakBackupFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("220, 275")>  _
        Public Property ColumnChooserSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("ColumnChooserSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("ColumnChooserSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property AlternatingRowBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("AlternatingRowBackColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("AlternatingRowBackColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FileNamePattern() As String
            Get
                Return CType(Me("FileNamePattern"),String)
            End Get
            Set
                Me("FileNamePattern") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IgnoreCase() As Boolean
            Get
                Return CType(Me("IgnoreCase"),Boolean)
            End Get
            Set
                Me("IgnoreCase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RegularExpressions() As Boolean
            Get
                Return CType(Me("RegularExpressions"),Boolean)
            End Get
            Set
                Me("RegularExpressions") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
