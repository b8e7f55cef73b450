Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.7.0.0"),  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property ManagerDialogLocation() As Global.System.Drawing.Point
            Get
                Dim _value As Object = Me("ManagerDialogLocation")
                If _value Is Nothing Then
                    Return Nothing
                End If
                Return CType(_value,Global.System.Drawing.Point)
            End Get
            Set
                Me("ManagerDialogLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200, 400")>  _
        Public Property ManagerDialogSize() As Global.System.Drawing.Size
            Get
                Dim _value As Object = Me("ManagerDialogSize")
                If _value Is Nothing Then
                    Return Nothing
                End If
                Return CType(_value,Global.System.Drawing.Size)
            End Get
            Set
                Me("ManagerDialogSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property DetailsDialogLocation() As Global.System.Drawing.Point
            Get
                Dim _value As Object = Me("DetailsDialogLocation")
                If _value Is Nothing Then
                    Return Nothing
                End If
                Return CType(_value,Global.System.Drawing.Point)
            End Get
            Set
                Me("DetailsDialogLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("725, 350")>  _
        Public Property DetailsDialogSize() As Global.System.Drawing.Size
            Get
                Dim _value As Object = Me("DetailsDialogSize")
                If _value Is Nothing Then
                    Return Nothing
                End If
                Return CType(_value,Global.System.Drawing.Size)
            End Get
            Set
                Me("DetailsDialogSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property eMergeToolbarVisible() As Boolean
            Get
                Return CType(Me("eMergeToolbarVisible"),Boolean)
            End Get
            Set
                Me("eMergeToolbarVisible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DefaultFileName() As String
            Get
                Return CType(Me("DefaultFileName"),String)
            End Get
            Set
                Me("DefaultFileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property ColumnChooserLocation() As Global.System.Drawing.Point
            Get
                Dim _value As Object = Me("ColumnChooserLocation")
                If _value Is Nothing Then
                    Return Nothing
                End If
                Return CType(_value,Global.System.Drawing.Point)
            End Get
            Set
                Me("ColumnChooserLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("220, 275")>  _
        Public Property ColumnChooserSize() As Global.System.Drawing.Size
            Get
                Dim _value As Object = Me("ColumnChooserSize")
                If _value Is Nothing Then
                    Return Nothing
                End If
                Return CType(_value,Global.System.Drawing.Size)
            End Get
            Set
                Me("ColumnChooserSize") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("120")>  _
        Public Property SummaryGridSplitterDistance() As Integer
            Get
                Return CType(Me("SummaryGridSplitterDistance"),Integer)
            End Get
            Set
                Me("SummaryGridSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("120")>  _
        Public Property ItemDetailsGridSplitterDistance() As Integer
            Get
                Return CType(Me("ItemDetailsGridSplitterDistance"),Integer)
            End Get
            Set
                Me("ItemDetailsGridSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RebuildOperations() As Boolean
            Get
                Return CType(Me("RebuildOperations"),Boolean)
            End Get
            Set
                Me("RebuildOperations") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("550")>  _
        Public Property DetailsDialogSplitterDistance() As Integer
            Get
                Return CType(Me("DetailsDialogSplitterDistance"),Integer)
            End Get
            Set
                Me("DetailsDialogSplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("eMerge")>  _
        Public Property eMergeToolbarName() As String
            Get
                Return CType(Me("eMergeToolbarName"),String)
            End Get
            Set
                Me("eMergeToolbarName") = value
            End Set
        End Property
    End Class
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CallaNia.EspritAddIns.eMerge.My.MySettings
            Get
                Return Global.CallaNia.EspritAddIns.eMerge.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
