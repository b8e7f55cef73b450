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

        Friend ReadOnly Property Changes() As String
            Get
                Return ResourceManager.GetString("Changes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Company() As String
            Get
                Return ResourceManager.GetString("Company", resourceCulture)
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

        Friend ReadOnly Property File1Lines() As String
            Get
                Return ResourceManager.GetString("File1Lines", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File1SectionFirstLine() As String
            Get
                Return ResourceManager.GetString("File1SectionFirstLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File2Lines() As String
            Get
                Return ResourceManager.GetString("File2Lines", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File2SectionFirstLine() As String
            Get
                Return ResourceManager.GetString("File2SectionFirstLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileName() As String
            Get
                Return ResourceManager.GetString("FileName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FolderPath() As String
            Get
                Return ResourceManager.GetString("FolderPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property License() As String
            Get
                Return ResourceManager.GetString("License", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineCount() As String
            Get
                Return ResourceManager.GetString("LineCount", resourceCulture)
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
    End Module
End Namespace

#Region " Localization Classes "
Friend NotInheritable Class DisplayNameResourceAttribute
    Inherits EspritFieldMarshals.DisplayNameResourceAttribute
    Public Sub New(displayNameResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(displayNameResourceId, prefixWithTab)
    End Sub
#Region " ReadOnly Properties "
    Public Overrides ReadOnly Property ResourceManager As System.Resources.ResourceManager
        Get
            Return My.Resources.ResourceManager
        End Get
    End Property
#End Region
End Class
#End Region
