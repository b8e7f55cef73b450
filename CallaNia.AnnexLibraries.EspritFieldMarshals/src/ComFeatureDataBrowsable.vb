' Builds editable row objects over a feature's elements for display in bound lists, and stores
' each row's editable values as named custom properties on the element itself. Each list class
' walks the feature's items from 1 to Count and makes one row per element, keeping the 1-based
' position as Index. A row's constructor looks up each named property and adds it with a default
' when it is absent, so merely building the list can add properties to the elements. Row setters
' then write straight into those custom property objects, and the shared DisplayIndices maps give
' the column order for each row type.
Imports EspritFeatures
Imports EspritProperties
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports EspritGeometryBase

''' <summary>
''' One row per element, exposing its type name and an open-edge flag kept in the element's custom
''' property named Feature_OpenEdge.
''' </summary>
Public Class ComFeatureElementDataBrowsable
  Private _ElementType As String
  Private _Index As Integer
  Private ReadOnly _OpenEdgeProperty As CustomProperty

  <DisplayNameResource("ElementType")>
  Public ReadOnly Property ElementType As String
    Get
      Return _ElementType
    End Get
  End Property

  Public ReadOnly Property Index As Integer
    Get
      Return _Index
    End Get
  End Property

  <DisplayNameResource("OpenEdge")>
  Public Property OpenEdge As Boolean
    Get
      ' Falls back to False when no custom property is held, and the setter then does nothing.
      If _OpenEdgeProperty IsNot Nothing Then
        Return _OpenEdgeProperty.Value
      Else
        Return False
      End If
    End Get
    Set(value As Boolean)
      If _OpenEdgeProperty IsNot Nothing Then
        _OpenEdgeProperty.Value = value
      End If
    End Set
  End Property

  Public Sub New(ByVal index As Integer, ByVal comFeatureElement As IComFeatureElement)
    _Index = index
    ' Drops the first four characters of the runtime type name, so a nine-character name such as
    ' ABCDPoint becomes Point. A name shorter than four characters makes Substring throw.
    _ElementType = TypeName(comFeatureElement.ElementObject).Substring(4)

    ' CType throws if the element's custom properties are not a CustomProperties collection.
    Dim custProps = CType(comFeatureElement.CustomProperties, CustomProperties)
    ' Reuses an existing flag through the ByRef argument. Otherwise it adds one defaulting to
    ' False, so building the row changes the element as a side effect.
    If Not CustomPropertyUtilities.HasCustomBoolean(custProps, "Feature_OpenEdge", _OpenEdgeProperty) Then
      _OpenEdgeProperty = CustomPropertyUtilities.AddCustomBoolean(custProps, "Feature_OpenEdge", False, False, True, Nothing, Nothing)
    End If
  End Sub
End Class


Public Class ComFeatureDataBrowsable

  Public ElementList As BindingList(Of ComFeatureElementDataBrowsable)

  ''' <summary>
  ''' Shared across all instances, this maps each row property name to its display position, with
  ''' Index first.
  ''' </summary>
  Public Shared DisplayIndices As Dictionary(Of String, Integer) = _
      New Dictionary(Of String, Integer) From {
    {"Index", 0},
    {"ElementType", 1},
    {"OpenEdge", 2}}

  Public Sub New(comFeature As IComFeature)
    ElementList = New BindingList(Of ComFeatureElementDataBrowsable)
    With comFeature
      ' Element items are addressed 1-based, so Index matches the item's position in the feature.
      For sectionIndex As Integer = 1 To .Count
        ElementList.Add(New ComFeatureElementDataBrowsable(sectionIndex, .Item(sectionIndex)))
      Next
    End With
  End Sub
End Class

''' <summary>
''' Row for draft conic editing: four double values on every element, plus a radius style on arc
''' elements only, each kept in a custom property prefixed DraftConicFeature_.
''' </summary>
Public Class DraftConicFeatureElementDataBrowsable
  Private ReadOnly _ComFeatureElement As IComFeatureElement
  Private _ElementType As String
  Private _Index As Integer
  Private ReadOnly _LandOffsetStartProperty As CustomProperty
  Private ReadOnly _LandOffsetEndProperty As CustomProperty
  Private ReadOnly _TaperAngleStartProperty As CustomProperty
  Private ReadOnly _TaperAngleEndProperty As CustomProperty
  Private ReadOnly _RadiusStyleProperty As CustomProperty

  <Browsable(False)>
  Public ReadOnly Property ElementObject As Object
    Get
      Return _ComFeatureElement.ElementObject
    End Get
  End Property

  <DisplayNameResource("ElementType")>
  Public ReadOnly Property ElementType As String
    Get
      Return _ElementType
    End Get
  End Property

  <[ReadOnly](True)>
  Public ReadOnly Property Index As Integer
    Get
      Return _Index
    End Get
  End Property

  <DisplayNameResource("LandOffsetStart")>
  Public Property LandOffsetStart As Double
    Get
      ' A Double getter that returns Nothing yields 0, so a missing property reads as zero; the
      ' same holds for the other getters below.
      If _LandOffsetStartProperty IsNot Nothing Then
        Return _LandOffsetStartProperty.Value
      Else
        Return Nothing
      End If
    End Get
    Set(value As Double)
      If _LandOffsetStartProperty IsNot Nothing Then
        _LandOffsetStartProperty.Value = value
      End If
    End Set
  End Property

  <DisplayNameResource("LandOffsetEnd")>
  Public Property LandOffsetEnd As Double
    Get
      If _LandOffsetEndProperty IsNot Nothing Then
        Return _LandOffsetEndProperty.Value
      Else
        Return Nothing
      End If
    End Get
    Set(value As Double)
      If _LandOffsetEndProperty IsNot Nothing Then
        _LandOffsetEndProperty.Value = value
      End If
    End Set
  End Property

  <DisplayNameResource("TaperAngleStart")>
  Public Property TaperAngleStart As Double
    Get
      If _TaperAngleStartProperty IsNot Nothing Then
        Return _TaperAngleStartProperty.Value
      Else
        Return Nothing
      End If
    End Get
    Set(value As Double)
      If _TaperAngleStartProperty IsNot Nothing Then
        _TaperAngleStartProperty.Value = value
      End If
    End Set
  End Property

  <DisplayNameResource("TaperAngleEnd")>
  Public Property TaperAngleEnd As Double
    Get
      If _TaperAngleEndProperty IsNot Nothing Then
        Return _TaperAngleEndProperty.Value
      Else
        Return Nothing
      End If
    End Get
    Set(value As Double)
      If _TaperAngleEndProperty IsNot Nothing Then
        _TaperAngleEndProperty.Value = value
      End If
    End Set
  End Property

  <DisplayNameResource("RadiusStyle")>
  Public Property RadiusStyle As Integer
    Get
      ' The value is stored as a custom double but converted to Integer when read. Non-arc rows
      ' have no property, so they read 0 and writes to them are dropped.
      If _RadiusStyleProperty IsNot Nothing Then
        Return _RadiusStyleProperty.Value
      Else
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      If _RadiusStyleProperty IsNot Nothing Then
        _RadiusStyleProperty.Value = value
      End If
    End Set
  End Property

  Public Sub New(ByVal index As Integer, ByVal comFeatureElement As IComFeatureElement)
    _Index = index
    ' This must be assigned before the arc check below, which reads ElementObject through this
    ' field.
    _ComFeatureElement = comFeatureElement
    _ElementType = TypeName(comFeatureElement.ElementObject).Substring(4)

    Dim custProps = CType(comFeatureElement.CustomProperties, CustomProperties)
    If Not CustomPropertyUtilities.HasCustomDouble(custProps, "DraftConicFeature_LandOffsetStart", _LandOffsetStartProperty) Then
      _LandOffsetStartProperty = CustomPropertyUtilities.AddCustomDouble(custProps, "DraftConicFeature_LandOffsetStart", 0, False, True, Nothing, Nothing)
    End If
    If Not CustomPropertyUtilities.HasCustomDouble(custProps, "DraftConicFeature_LandOffsetEnd", _LandOffsetEndProperty) Then
      _LandOffsetEndProperty = CustomPropertyUtilities.AddCustomDouble(custProps, "DraftConicFeature_LandOffsetEnd", 0, False, True, Nothing, Nothing)
    End If
    If Not CustomPropertyUtilities.HasCustomDouble(custProps, "DraftConicFeature_TaperAngleStart", _TaperAngleStartProperty) Then
      _TaperAngleStartProperty = CustomPropertyUtilities.AddCustomDouble(custProps, "DraftConicFeature_TaperAngleStart", 0, False, True, Nothing, Nothing)
    End If
    If Not CustomPropertyUtilities.HasCustomDouble(custProps, "DraftConicFeature_TaperAngleEnd", _TaperAngleEndProperty) Then
      _TaperAngleEndProperty = CustomPropertyUtilities.AddCustomDouble(custProps, "DraftConicFeature_TaperAngleEnd", 0, False, True, Nothing, Nothing)
    End If
    ' Only arc elements get a radius style property; for other types the field stays Nothing.
    If TypeOf ElementObject Is IComArc Then
      If Not CustomPropertyUtilities.HasCustomDouble(custProps, "DraftConicFeature_RadiusStyle", _RadiusStyleProperty) Then
        _RadiusStyleProperty = CustomPropertyUtilities.AddCustomDouble(custProps, "DraftConicFeature_RadiusStyle", 0, False, True, Nothing, Nothing)
      End If
    End If
  End Sub
End Class

Public Class DraftConicComFeatureData

  Public ElementList As BindingList(Of DraftConicFeatureElementDataBrowsable)

  Public Shared DisplayIndices As Dictionary(Of String, Integer) = _
      New Dictionary(Of String, Integer) From {
      {"Index", 0},
      {"ElementType", 1},
      {"LandOffsetStart", 2},
      {"LandOffsetEnd", 3},
      {"TaperAngleStart", 4},
      {"TaperAngleEnd", 5},
      {"RadiusStyle", 6}
      }

  ''' <summary>
  ''' Same 1-based walk as ComFeatureDataBrowsable, producing one draft conic row per element.
  ''' </summary>
  Public Sub New(comFeature As IComFeature)
    ElementList = New BindingList(Of DraftConicFeatureElementDataBrowsable)
    With comFeature
      For sectionIndex As Integer = 1 To .Count
        ElementList.Add(New DraftConicFeatureElementDataBrowsable(sectionIndex, .Item(sectionIndex)))
      Next
    End With
  End Sub
End Class
