Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CallaNia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Renames or hides the custom settings of technologies by the caption scheme found beside the machine setup file.
        '''</summary>
        Friend ReadOnly Property AddInDescription() As String
            Get
                Return ResourceManager.GetString("AddInDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Custom Setting Caption Manager.
        '''</summary>
        Friend ReadOnly Property AddInFriendlyName() As String
            Get
                Return ResourceManager.GetString("AddInFriendlyName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Found Custom Setting Caption Scheme: {0}.
        '''</summary>
        Friend ReadOnly Property FoundCustomSettingCaptionScheme() As String
            Get
                Return ResourceManager.GetString("FoundCustomSettingCaptionScheme", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
