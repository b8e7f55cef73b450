Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property _Error() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_Error", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property CABARC() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CABARC", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property CABINET() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CABINET", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Default All Files (*.*).
        '''</summary>
        Friend ReadOnly Property DefaultAllFilesFilterDescription() As String
            Get
                Return ResourceManager.GetString("DefaultAllFilesFilterDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Default Extension File.
        '''</summary>
        Friend ReadOnly Property DefaultExtensionFilterDescription() As String
            Get
                Return ResourceManager.GetString("DefaultExtensionFilterDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select a Folder:.
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogPromptToSelectFolder() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogPromptToSelectFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select the Extension File(s), in different extensions are allowed:.
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogTitleMultipleFilesDifferentExtensionsAllowed() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogTitleMultipleFilesDifferentExtensionsAllowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select Extension File(s):.
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogTitleMultipleFilesSameExtension() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogTitleMultipleFilesSameExtension", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select an Extension File:.
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogTitleSingleFile() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogTitleSingleFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select a Folder:.
        '''</summary>
        Friend ReadOnly Property DefaultSaveFileDialogPromptToSelectFolder() As String
            Get
                Return ResourceManager.GetString("DefaultSaveFileDialogPromptToSelectFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save an Extension File:.
        '''</summary>
        Friend ReadOnly Property DefaultSaveFileDialogTitle() As String
            Get
                Return ResourceManager.GetString("DefaultSaveFileDialogTitle", resourceCulture)
            End Get
        End Property
    End Module
End Namespace

Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.4.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CustomColors() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("CustomColors"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("CustomColors") = value
            End Set
        End Property
    End Class
End Namespace
