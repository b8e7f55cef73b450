Imports System
Imports System.ComponentModel
Imports System.Resources
''' <summary>
''' A category attribute whose text comes from My.Resources. An unknown id shows the raw id as
''' the category name.
''' </summary>
Public Class CategoryResourceAttribute
    Inherits CategoryAttribute
    Implements IResourceManagerProvided

    Private _ResourceId As String
    Private ReadOnly _LocalizedString As String

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="categoryResourceId">
    ''' The symbol for the resource.  Hence the value of <see cref="MyBase.Category"/>. The value of the resource 
    ''' represented by this id will be the name of a category of related properties or events.
    ''' </param>
    ''' <param name="prefixWithTab">
    ''' If true, a tab character is prepended to the category name.  The added 
    ''' tab serves as a visual cue that the text is member of a category of related properties/events (and
    ''' not the category name itself).
    ''' </param>
    Public Sub New(ByVal categoryResourceId As String, Optional ByVal prefixWithTab As Boolean = False)
        ' The base class keeps the raw id as its category value. The text shown comes from
        ' GetLocalizedString.
        MyBase.New(categoryResourceId)
        _ResourceId = categoryResourceId
        ' This calls the Overridable ResourceManager from inside the constructor. An override
        ' runs before a derived constructor body, so it must not depend on fields that body
        ' sets.
        _LocalizedString = ResourcesUtilities.TryGetString(ResourceManager, categoryResourceId, prefixWithTab)
    End Sub

    Public ReadOnly Property ResourceId() As String Implements IResourceManagerProvided.ResourceId
        Get
            Return _ResourceId
        End Get
    End Property

    ''' <summary>
    ''' The value argument is ignored. The text resolved in the constructor is always returned,
    ''' including its fallback to the id and the optional tab.
    ''' </summary>
    Protected Overrides Function GetLocalizedString(ByVal value As String) As String
        Return _LocalizedString
    End Function

    Public Overridable ReadOnly Property ResourceManager() As ResourceManager Implements IResourceManagerProvided.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property
End Class
