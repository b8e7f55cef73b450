' Wraps an Esprit PartOperation so callers get typed access to it. Because the constructor is
' private, the shared factory is the only way to get a wrapper, and it returns one only when the
' object it is given casts to PartOperation. Most members forward to the wrapped operation on each
' call, so they reflect its current state. CustomProperties and Technology instead cast the
' operation's value once and keep it, and Color converts between .NET colours and the operation's
' unsigned colour number.
Imports System.Drawing

Public Class OperationWrapper

  Private _Operation As Esprit.PartOperation
  Private Sub New(ByVal operation As Esprit.PartOperation)
    _Operation = operation
  End Sub
  Public ReadOnly Property Operation() As Esprit.PartOperation
    Get
      Return _Operation
    End Get
  End Property

#Region "Public Shared Functions"

  ''' <summary>
  ''' TryCast gives Nothing both for a null argument and for any object that is not a PartOperation,
  ''' so callers must test the result for Nothing rather than expect an exception.
  ''' </summary>
  Public Shared Function GetOperationWrapper(ByVal operation As Object) As OperationWrapper
    Dim esprit_PartOperation = TryCast(operation, Esprit.PartOperation)
    If esprit_PartOperation Is Nothing Then
      Return Nothing
    End If

    Return New OperationWrapper(esprit_PartOperation)
  End Function

#End Region
#Region "IPartOperation Properties"

  Public Property Color As Color
    Get
      ' The stored unsigned number is converted to Integer for FromOle. A colour saved through the
      ' setter is read back as a plain RGB colour, not as the named system colour that was passed
      ' in.
      Return Drawing.ColorTranslator.FromOle(CInt(_Operation.Color))
    End Get
    Set(value As Color)
      ' ToWin32 stores the resolved RGB value, so system colours such as SystemColors.Window are
      ' kept as their current RGB and the value is never negative.
      _Operation.Color = CUInt(Drawing.ColorTranslator.ToWin32(value))
    End Set
  End Property

  Public ReadOnly Property ComGraphicObject As Object
    Get
      Return _Operation.ComGraphicObject
    End Get
  End Property

  ''' <summary>
  ''' Holds the first successful cast, so the wrapper keeps returning that object even if the
  ''' operation later hands out another.
  ''' </summary>
  Private _CustomProperties As EspritProperties.CustomProperties
  Public ReadOnly Property CustomProperties As EspritProperties.CustomProperties
    Get
      ' While the cached value is Nothing, each read fetches and casts again. CType throws
      ' InvalidCastException if the operation's value is not a CustomProperties.
      If _CustomProperties Is Nothing Then
        _CustomProperties = CType(_Operation.CustomProperties, EspritProperties.CustomProperties)
      End If
      Return _CustomProperties
    End Get
  End Property

  Public ReadOnly Property Document As Esprit.Document
    Get
      Return _Operation.Document
    End Get
  End Property

  Public Function EditTechnology() As EspritConstants.espGuiReturnVal
    Return _Operation.EditTechnology()
  End Function

  Public ReadOnly Property Feature As Esprit.IFeature
    Get
      Return _Operation.Feature
    End Get
  End Property

  Public Sub FireProgrammableEvent()
    _Operation.FireProgrammableEvent()
  End Sub

  Public ReadOnly Property GraphicObjectType() As EspritConstants.espGraphicObjectType
    Get
      Return _Operation.GraphicObjectType
    End Get
  End Property

  Public ReadOnly Property GraphicsCollectionIndex() As Integer
    Get
      Return _Operation.GraphicsCollectionIndex
    End Get
  End Property

  Property Grouped() As Boolean
    Get
      Return _Operation.Grouped
    End Get
    Set(ByVal Value As Boolean)
      _Operation.Grouped = Value
    End Set
  End Property

  Public ReadOnly Property GuiTypeName As String
    Get
      Return _Operation.GuiTypeName
    End Get
  End Property

  Public Sub InsertTechnology(toolPathIndex As Integer, technology As EspritTechnology.ITechnology)
    _Operation.InsertTechnology(toolPathIndex, technology)
  End Sub

  Public ReadOnly Property InsertTechnologyCount As Integer
    Get
      Return _Operation.InsertTechnologyCount
    End Get
  End Property

  ''' <summary>
  ''' As the default property, this lets callers write wrapper(index). The index is passed through
  ''' unchanged, so it follows the operation's own indexing, and InsertTechnologyCount gives the
  ''' number of items.
  ''' </summary>
  Default Public ReadOnly Property InsertTechnologyItem(insertTechnologyIndex As Integer) As EspritTechnology.Technology
    Get
      Return _Operation.InsertTechnologyItem(insertTechnologyIndex)
    End Get
  End Property

  Public ReadOnly Property Key() As String
    Get
      Return _Operation.Key
    End Get
  End Property

  Property Layer() As Esprit.Layer
    Get
      Return _Operation.Layer
    End Get
    Set(ByVal Value As Esprit.Layer)
      _Operation.Layer = Value
    End Set
  End Property

  Public ReadOnly Property LengthOfFeed() As Double
    Get
      Return _Operation.LengthOfFeed
    End Get
  End Property

  Public ReadOnly Property LengthOfRapid() As Double
    Get
      Return _Operation.LengthOfRapid
    End Get
  End Property

  Property LineType() As EspritConstants.espLineType
    Get
      Return _Operation.LineType
    End Get
    Set(ByVal Value As EspritConstants.espLineType)
      _Operation.LineType = Value
    End Set
  End Property

  Property LineWeight() As EspritConstants.espLineWeight
    Get
      Return _Operation.LineWeight
    End Get
    Set(ByVal Value As EspritConstants.espLineWeight)
      _Operation.LineWeight = Value
    End Set
  End Property

  Public Sub MakeDirty()
    _Operation.MakeDirty()
  End Sub

  Property Name() As String
    Get
      Return _Operation.Name
    End Get
    Set(ByVal Value As String)
      _Operation.Name = Value
    End Set
  End Property

  Public Property NeedsPartialRebuild() As Boolean
    Get
      Return _Operation.NeedsPartialRebuild
    End Get
    Set(ByVal Value As Boolean)
      _Operation.NeedsPartialRebuild = Value
    End Set
  End Property

  Public Property NeedsRebuild() As Boolean
    Get
      Return _Operation.NeedsRebuild
    End Get
    Set(ByVal Value As Boolean)
      _Operation.NeedsRebuild = Value
    End Set
  End Property

  Public ReadOnly Property Parent() As Object
    Get
      Return _Operation.Parent
    End Get
  End Property

  Public Sub PartialRebuild()
    _Operation.PartialRebuild()
  End Sub

  ''' <summary>
  ''' showError defaults to False, so a bare Rebuild() call forwards False to the operation.
  ''' </summary>
  Public Sub Rebuild(Optional ByVal showError As Boolean = False)
    _Operation.Rebuild(showError)
  End Sub

  Public Property Rebuildable() As Boolean
    Get
      Return _Operation.Rebuildable
    End Get
    Set(ByVal Value As Boolean)
      _Operation.Rebuildable = Value
    End Set
  End Property

  Public Sub RemoveInsertTechnology(insertTechnologyIndex As Integer)
    _Operation.RemoveInsertTechnology(insertTechnologyIndex)
  End Sub

  Public Property Suppress() As Boolean
    Get
      Return _Operation.Suppress
    End Get
    Set(ByVal Value As Boolean)
      _Operation.Suppress = Value
    End Set
  End Property

  Public Property SuppressRebuildOnModify As Boolean
    Get
      Return _Operation.SuppressRebuildOnModify
    End Get
    Set(value As Boolean)
      _Operation.SuppressRebuildOnModify = value
    End Set
  End Property

  Private _Technology As EspritTechnology.Technology
  Public ReadOnly Property Technology As EspritTechnology.Technology
    Get
      ' Cached like CustomProperties: cast once and reused, fetched again only while the cached
      ' value is Nothing, and CType throws if the value is not a Technology.
      If _Technology Is Nothing Then
        _Technology = CType(_Operation.Technology, EspritTechnology.Technology)
      End If
      Return _Technology
    End Get
  End Property

  Public ReadOnly Property ToolPath() As Esprit.ToolPath
    Get
      Return _Operation.ToolPath
    End Get
  End Property

  Public ReadOnly Property TypeName() As String
    Get
      Return _Operation.TypeName
    End Get
  End Property

  Public ReadOnly Property WorkPlaneMatrix As EspritGeometryBase.IComMatrix
    Get
      ' Reads through the Operation property, which returns the same wrapped object as the field.
      Return Operation.WorkPlaneMatrix
    End Get
  End Property

#End Region

End Class
