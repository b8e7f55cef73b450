' Description attribute whose text comes from this library's resources, looked up once when the
' attribute is built. A missing resource falls back to the id itself, optionally tab-prefixed.
Imports System
Imports System.ComponentModel
Imports System.Resources
Public Class DescriptionResourceAttribute
    Inherits DescriptionAttribute
    Implements IResourceManagerProvided

    Private _Description As String
    Private _ResourceId As String

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    ''' <param name="descriptionResourceId">The symbol for the description resource.</param>
    Public Sub New(ByVal descriptionResourceId As String, Optional ByVal prefixWithTab As Boolean = False)
        ' The base keeps the raw id, but Description is overridden, so readers always get the
        ' looked-up text instead.
        MyBase.New(descriptionResourceId)
        _ResourceId = descriptionResourceId
        ' The text is fixed at construction, so a later culture change does not alter this
        ' instance. ResourceManager is Overridable and is called here, so an override runs before
        ' any derived constructor body.
        _Description = ResourcesUtilities.TryGetString(ResourceManager, descriptionResourceId, prefixWithTab)
    End Sub

    ''' <summary>
    ''' The description text.
    ''' </summary>
    Public Overrides ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property

    Public ReadOnly Property ResourceId() As String Implements IResourceManagerProvided.ResourceId
        Get
            Return _ResourceId
        End Get
    End Property

    Public Overridable ReadOnly Property ResourceManager() As ResourceManager Implements IResourceManagerProvided.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property
End Class
