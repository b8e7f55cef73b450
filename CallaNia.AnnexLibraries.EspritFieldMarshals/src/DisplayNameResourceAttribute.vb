Imports System
Imports System.ComponentModel
Imports System.Resources
Imports CallaNia.AnnexLibraries

''' <summary>
''' A display-name attribute whose text comes from My.Resources. An unknown id shows the raw id.
''' </summary>
Public Class DisplayNameResourceAttribute
    Inherits DisplayNameAttribute
    Implements IResourceManagerProvided

    Private _DisplayName As String
    Private _ResourceId As String

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    ''' <param name="displayNameResourceId">The symbol for the display name resource.</param>
    ''' <param name="prefixWithTab">The Boolean value is TRUE if a tab is to be prefixed to the display name.</param>
    Public Sub New(ByVal displayNameResourceId As String, Optional ByVal prefixWithTab As Boolean = False)
        MyBase.New(displayNameResourceId)
        _ResourceId = displayNameResourceId
        ' This is resolved once, here, under the UI culture current at construction. The text
        ' keeps that culture.
        _DisplayName = ResourcesUtilities.TryGetString(ResourceManager, displayNameResourceId, prefixWithTab)
    End Sub

    ''' <summary>
    ''' The display name.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' This returns the cached text rather than the base value, which holds the raw id.
            Return _DisplayName
        End Get
    End Property

    Public ReadOnly Property ResourceId() As String Implements IResourceManagerProvided.ResourceId
        Get
            Return _ResourceId
        End Get
    End Property

    ''' <summary>
    ''' This is also called from the constructor, so an override must not depend on
    ''' derived-class fields.
    ''' </summary>
    Public Overridable ReadOnly Property ResourceManager() As ResourceManager Implements IResourceManagerProvided.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property
End Class
