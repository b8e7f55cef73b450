' Wraps each element of a feature chain or point feature in a read-only object whose values are
' captured once at construction. FeatureElementBase holds the 1-based position and the element's
' type name and graphic type. FeatureChainElement adds length and, for arcs only, radius, while
' FeaturePtopElement adds point coordinates relative to the feature's plane. The two collection
' classes walk their feature from 1 to Count and add one such object per element to a BindingList
' for data binding.
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritConstants

Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex

Public Class FeatureElementBase
  Implements IFeatureElement

  ''' <summary>
  ''' The values are copied here, so later edits to the geometry are not reflected until the object
  ''' is rebuilt.
  ''' </summary>
  Public Sub New(index As Integer, element As Esprit.IGraphicObject)
    _Index = index
    _ElementType = element.GuiTypeName
    _GraphicObjectType = element.GraphicObjectType
  End Sub

  Private _GraphicObjectType As espGraphicObjectType
  ''' <summary>
  ''' Hidden from property grids but still readable in code.
  ''' </summary>
  <Browsable(False)>
  Public ReadOnly Property GraphicObjectType() As espGraphicObjectType Implements IFeatureElement.GraphicObjectType
    Get
      Return _GraphicObjectType
    End Get
  End Property

  Private _Index As Integer
  <DisplayNameResource("FeatureElementIndex", False)>
  Public ReadOnly Property Index() As Integer Implements IFeatureElement.Index
    Get
      Return _Index
    End Get
  End Property

  Private _ElementType As String
  <DisplayNameResource("FeatureElementType", False)>
  Public ReadOnly Property ElementType() As String Implements IFeatureElement.ElementType
    Get
      Return _ElementType
    End Get
  End Property

End Class

Public Class FeatureChainElement
  Inherits FeatureElementBase

  Public Sub New(index As Integer, element As Esprit.IGraphicObject)
    MyBase.New(index, element)
    ' The element must be bounded geometry; this cast throws for any other object.
    Dim bounded As ComGeoBounded = CType(element, ComGeoBounded)
    _Length = bounded.Length
    Dim element_arc As ComArc = TryCast(bounded, ComArc)
    ' The typed Nothing keeps the If result as Double?, because a plain Nothing would become 0.0
    ' and make every line show a radius of zero.
    _Radius = If(element_arc Is Nothing, CType(Nothing, Double?), element_arc.Radius)
  End Sub

  Private _Length As Double
  <DisplayNameResource("FeatureElementLength", False)>
  Public ReadOnly Property Length() As Double
    Get
      Return _Length
    End Get
  End Property

  Private _Radius As Double?
  <DisplayNameResource("FeatureElementRadius", False)>
  Public ReadOnly Property Radius() As Double?
    Get
      Return _Radius
    End Get
  End Property
End Class

Public MustInherit Class FeatureElements(Of T As IFeatureElement)
  Implements IFeatureElements(Of T)

  Public MustOverride ReadOnly Property Elements As System.ComponentModel.BindingList(Of T) Implements IFeatureElements(Of T).Elements

End Class

Public Class FeatureChainElements
  Inherits FeatureElements(Of FeatureChainElement)

  Public Sub New(ByVal featureChain As Esprit.FeatureChain)
    ' Feature items are indexed from 1 to Count inclusive, so the first element gets Index 1.
    For ind = 1 To featureChain.Count
      ' The field initializer for _Elements runs before this constructor body, so Elements is not
      ' Nothing here.
      Elements.Add(New FeatureChainElement(ind, CType(featureChain, Esprit.IFeatureChain)(ind)))
    Next
  End Sub

  Private _Elements As New BindingList(Of FeatureChainElement)
  Public Overrides ReadOnly Property Elements As BindingList(Of FeatureChainElement)
    Get
      Return _Elements
    End Get
  End Property

End Class

Public Class FeaturePtopElement
  Inherits FeatureElementBase

  Public Sub New(index As Integer, element As Esprit.IGraphicObject, featurePlane As Esprit.Plane)
    MyBase.New(index, element)
    ' Each element must be a Point; the call fills _X, _Y and _Z by reference with coordinates in
    ' the feature plane's local frame.
    PlaneUtilities.GetXYZLocal(CType(element, Esprit.Point), featurePlane, _X, _Y, _Z)
  End Sub

  Private _X As Double
  <DisplayNameResource("FeatureElementX", False)>
  Public ReadOnly Property X() As Double
    Get
      Return _X
    End Get
  End Property

  Private _Y As Double
  <DisplayNameResource("FeatureElementY", False)>
  Public ReadOnly Property Y() As Double
    Get
      Return _Y
    End Get
  End Property

  Private _Z As Double
  <DisplayNameResource("FeatureElementZ", False)>
  Public ReadOnly Property Z() As Double
    Get
      Return _Z
    End Get
  End Property
End Class

Public Class FeaturePtopElements
  Inherits FeatureElements(Of FeaturePtopElement)

  Public Sub New(ByVal featurePtop As Esprit.FeaturePtop)
    For ind = 1 To featurePtop.Count
      Elements.Add(New FeaturePtopElement(ind, CType(featurePtop, Esprit.IFeaturePtop)(ind), featurePtop.Plane))
    Next
  End Sub

  Private _Elements As New BindingList(Of FeaturePtopElement)
  Public Overrides ReadOnly Property Elements As BindingList(Of FeaturePtopElement)
    Get
      Return _Elements
    End Get
  End Property

End Class
