Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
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
        
        Friend ReadOnly Property Author() As String
            Get
                Return ResourceManager.GetString("Author", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BuildCreated() As String
            Get
                Return ResourceManager.GetString("BuildCreated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BuildLastSaved() As String
            Get
                Return ResourceManager.GetString("BuildLastSaved", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Company() As String
            Get
                Return ResourceManager.GetString("Company", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmAbort() As String
            Get
                Return ResourceManager.GetString("ConfirmAbort", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmAbort1() As String
            Get
                Return ResourceManager.GetString("ConfirmAbort1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DateCreated() As String
            Get
                Return ResourceManager.GetString("DateCreated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DateLastSaved() As String
            Get
                Return ResourceManager.GetString("DateLastSaved", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DetailsDialogTitle() As String
            Get
                Return ResourceManager.GetString("DetailsDialogTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DetailsDialogTitleEspritEdge() As String
            Get
                Return ResourceManager.GetString("DetailsDialogTitleEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EspritFileManager() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("EspritFileManager", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property FileCountOne() As String
            Get
                Return ResourceManager.GetString("FileCountOne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileCountOneButCancelled() As String
            Get
                Return ResourceManager.GetString("FileCountOneButCancelled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileCountTwoOrMore() As String
            Get
                Return ResourceManager.GetString("FileCountTwoOrMore", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileCountTwoOrMoreButCancelled() As String
            Get
                Return ResourceManager.GetString("FileCountTwoOrMoreButCancelled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileCountZero() As String
            Get
                Return ResourceManager.GetString("FileCountZero", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileCountZeroButCancelled() As String
            Get
                Return ResourceManager.GetString("FileCountZeroButCancelled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileName() As String
            Get
                Return ResourceManager.GetString("FileName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileProgress() As String
            Get
                Return ResourceManager.GetString("FileProgress", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FolderPath() As String
            Get
                Return ResourceManager.GetString("FolderPath", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FolderPathDoesNotExist() As String
            Get
                Return ResourceManager.GetString("FolderPathDoesNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property License() As String
            Get
                Return ResourceManager.GetString("License", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Notes() As String
            Get
                Return ResourceManager.GetString("Notes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NotesLine1() As String
            Get
                Return ResourceManager.GetString("NotesLine1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Open() As String
            Get
                Return ResourceManager.GetString("Open", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SearchingForFiles() As String
            Get
                Return ResourceManager.GetString("SearchingForFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectEspritFilesFolder() As String
            Get
                Return ResourceManager.GetString("SelectEspritFilesFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelectEspritFilesFolderEspritEdge() As String
            Get
                Return ResourceManager.GetString("SelectEspritFilesFolderEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Title() As String
            Get
                Return ResourceManager.GetString("Title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WaitingForWindowsToCancel() As String
            Get
                Return ResourceManager.GetString("WaitingForWindowsToCancel", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
