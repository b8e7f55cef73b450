Option Strict On
Option Explicit On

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
        '''  Looks up a localized string similar to Cannot copy the compiler error file to the UltraPostCompiler folder..
        '''</summary>
        Friend ReadOnly Property CannotCopyCompilerErrorFile() As String
            Get
                Return ResourceManager.GetString("CannotCopyCompilerErrorFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to COMPILATION FAILED.
        '''</summary>
        Friend ReadOnly Property CompilationFailed() As String
            Get
                Return ResourceManager.GetString("CompilationFailed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Compiler error file was copied to the UltraPostCompiler folder..
        '''</summary>
        Friend ReadOnly Property CompilerErrorFileCopied() As String
            Get
                Return ResourceManager.GetString("CompilerErrorFileCopied", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The post processor could not create the compiler output.  You may have not selected a compiler file.
        '''</summary>
        Friend ReadOnly Property CompilerOutputNotCreated() As String
            Get
                Return ResourceManager.GetString("CompilerOutputNotCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The compiled file was successfully created..
        '''</summary>
        Friend ReadOnly Property CopyCompiledFileCreated() As String
            Get
                Return ResourceManager.GetString("CopyCompiledFileCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A copy of the compiled file could not be created..
        '''</summary>
        Friend ReadOnly Property CopyCompiledFileError() As String
            Get
                Return ResourceManager.GetString("CopyCompiledFileError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to All Files.
        '''</summary>
        Friend ReadOnly Property DefaultAllFilesFilterDescription() As String
            Get
                Return ResourceManager.GetString("DefaultAllFilesFilterDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to *.{0}.
        '''</summary>
        Friend ReadOnly Property DefaultExtensionFilterDescription() As String
            Get
                Return ResourceManager.GetString("DefaultExtensionFilterDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select a folder..
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogPromptToSelectFolder() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogPromptToSelectFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select the files to be processed..
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogTitleMultipleFilesDifferentExtensionsAllowed() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogTitleMultipleFilesDifferentExtensionsAllowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select the {0} files to be processed..
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogTitleMultipleFilesSameExtension() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogTitleMultipleFilesSameExtension", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select the {0} file to be processed..
        '''</summary>
        Friend ReadOnly Property DefaultOpenFileDialogTitleSingleFile() As String
            Get
                Return ResourceManager.GetString("DefaultOpenFileDialogTitleSingleFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select a destination folder..
        '''</summary>
        Friend ReadOnly Property DefaultSaveFileDialogPromptToSelectFolder() As String
            Get
                Return ResourceManager.GetString("DefaultSaveFileDialogPromptToSelectFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the save file name..
        '''</summary>
        Friend ReadOnly Property DefaultSaveFileDialogTitle() As String
            Get
                Return ResourceManager.GetString("DefaultSaveFileDialogTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Disabled security keywords detected in the compile file..
        '''</summary>
        Friend ReadOnly Property DisabledSecurityKeywordsDetected() As String
            Get
                Return ResourceManager.GetString("DisabledSecurityKeywordsDetected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please enable the security and compile again..
        '''</summary>
        Friend ReadOnly Property EnableSecurityAndCompileAgain() As String
            Get
                Return ResourceManager.GetString("EnableSecurityAndCompileAgain", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please enter the security key to secure your post..
        '''</summary>
        Friend ReadOnly Property EnterSecurityKeyPrompt() As String
            Get
                Return ResourceManager.GetString("EnterSecurityKeyPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 1 {0} file has been selected..
        '''</summary>
        Friend ReadOnly Property ErrFileSelectedWarning0() As String
            Get
                Return ResourceManager.GetString("ErrFileSelectedWarning0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} {1} files have been selected..
        '''</summary>
        Friend ReadOnly Property ErrFileSelectedWarning1() As String
            Get
                Return ResourceManager.GetString("ErrFileSelectedWarning1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cannot process the .ESPPost file because it is not under source control..
        '''</summary>
        Friend ReadOnly Property EspritEdgePostFileNotVersioned() As String
            Get
                Return ResourceManager.GetString("EspritEdgePostFileNotVersioned", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The file will be skipped for processing..
        '''</summary>
        Friend ReadOnly Property FileWillBeSkipped() As String
            Get
                Return ResourceManager.GetString("FileWillBeSkipped", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid Security Key Format.
        '''</summary>
        Friend ReadOnly Property InvalidSecurityKeyFormatTitle() As String
            Get
                Return ResourceManager.GetString("InvalidSecurityKeyFormatTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Compilation error in your other editor program:
        '''.
        '''</summary>
        Friend ReadOnly Property OtherEditor1CompilationError() As String
            Get
                Return ResourceManager.GetString("OtherEditor1CompilationError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There {0} multiple compilation errors in your other editor program:
        '''.
        '''</summary>
        Friend ReadOnly Property OtherEditorMultipleCompilationErrors() As String
            Get
                Return ResourceManager.GetString("OtherEditorMultipleCompilationErrors", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to  option is not intended for .PST output format..
        '''</summary>
        Friend ReadOnly Property PstFileSelectedWarning() As String
            Get
                Return ResourceManager.GetString("PstFileSelectedWarning", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to search for caret.
        '''</summary>
        Friend ReadOnly Property SearchForCaret() As String
            Get
                Return ResourceManager.GetString("SearchForCaret", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Secure post processing detected..
        '''</summary>
        Friend ReadOnly Property SecurePostDetectedTitle() As String
            Get
                Return ResourceManager.GetString("SecurePostDetectedTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No security key was specified..
        '''</summary>
        Friend ReadOnly Property SecurityKeywordsNoSecurityKey() As String
            Get
                Return ResourceManager.GetString("SecurityKeywordsNoSecurityKey", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The file was successfully compiled..
        '''</summary>
        Friend ReadOnly Property SuccessfullyCompiled() As String
            Get
                Return ResourceManager.GetString("SuccessfullyCompiled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cannot process the .ITNG file, because it is not under source control..
        '''</summary>
        Friend ReadOnly Property TNGPostFileNotVersioned() As String
            Get
                Return ResourceManager.GetString("TNGPostFileNotVersioned", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Would you like to try again?.
        '''</summary>
        Friend ReadOnly Property TryAgainPrompt() As String
            Get
                Return ResourceManager.GetString("TryAgainPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There is a compilation error in UltraEdit: .
        ''''&apos;.
        '''</summary>
        Friend ReadOnly Property UltraEdit1CompilationError() As String
            Get
                Return ResourceManager.GetString("UltraEdit1CompilationError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There are {0} compilation errors in UltraEdit..
        '''</summary>
        Friend ReadOnly Property UltraEditMultipleCompilationErrors() As String
            Get
                Return ResourceManager.GetString("UltraEditMultipleCompilationErrors", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to An .err file doesn&apos;t exist for the selected destination file. {0}..
        '''</summary>
        Friend ReadOnly Property UnableToOpenErrFile() As String
            Get
                Return ResourceManager.GetString("UnableToOpenErrFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ultraposteditor.exe &quot;&lt;│&gt; file &lt;filename&gt;.&quot;.
        '''</summary>
        Friend ReadOnly Property Usage() As String
            Get
                Return ResourceManager.GetString("Usage", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
