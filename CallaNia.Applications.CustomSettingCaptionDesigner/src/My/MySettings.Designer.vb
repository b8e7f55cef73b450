Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.6.0.0"),  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("600, 350")>  _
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
        Public Property TechnologyTypeGroupEditorLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("TechnologyTypeGroupEditorLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("TechnologyTypeGroupEditorLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600, 500")>  _
        Public Property TechnologyTypeGroupEditorSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("TechnologyTypeGroupEditorSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("TechnologyTypeGroupEditorSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property TechnologyTypeGroupEditorWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("TechnologyTypeGroupEditorWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("TechnologyTypeGroupEditorWindowState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("250")>  _
        Public Property VerticalSplitterDistance() As Integer
            Get
                Return CType(Me("VerticalSplitterDistance"),Integer)
            End Get
            Set
                Me("VerticalSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property TechnologyViewerLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("TechnologyViewerLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("TechnologyViewerLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("250, 400")>  _
        Public Property TechnologyViewerSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("TechnologyViewerSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("TechnologyViewerSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property TechnologyViewerWindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("TechnologyViewerWindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("TechnologyViewerWindowState") = value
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
        Friend ReadOnly Property Settings() As Global.CallaNia.Applications.CustomSettingCaptionDesigner.My.MySettings
            Get
                Return Global.CallaNia.Applications.CustomSettingCaptionDesigner.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
