' Declares contracts for editing dimension text and describing feature elements. IDimensionText
' covers the shared operations, including SetIndex on nullable indices. IDimensionTextStandard
' adds prefix and suffix text with their indices, and IDimensionTextXYZ adds per-axis coordinate
' text and indices. IFeatureElement exposes an element's graphic object type, index and type name.
Option Explicit On
Option Strict On

Imports System.ComponentModel

Public Interface IDimensionText

  Property AllowNonNumericInput() As Boolean

  ReadOnly Property OriginalText() As String()

  Function SetIndex(ByRef index As Integer?, ByVal value As Integer?) As Boolean

  Sub Undo()

  Sub UpdateDimension()

End Interface

Public Interface IDimensionTextStandard
  Inherits IDimensionText

  Property PrefixIndex() As Integer?

  Property SuffixIndex() As Integer?

  Property Prefix() As String

  Property Suffix() As String

End Interface

Public Interface IDimensionTextXYZ
  Inherits IDimensionText

  Property XIndex() As Integer?

  Property YIndex() As Integer?

  Property ZIndex() As Integer?

  Property XCoordinate() As String

  Property YCoordinate() As String

  Property ZCoordinate() As String

End Interface

Public Interface IFeatureElement

  ReadOnly Property GraphicObjectType As EspritConstants.espGraphicObjectType

  ReadOnly Property Index As Integer

  ReadOnly Property ElementType As String

End Interface
