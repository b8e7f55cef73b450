' Describes a snappable location on a bounded element, placed by element index or by a distance or
' percent measured from either end, with a handler to call when each of those measures changes.
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Public Interface ILocationOnElementBounded
    Inherits ILocationOnElementSnappable
    ''' <summary>
    ''' Nullable, so that an index can be left without a value.
    ''' </summary>
    Property ElementIndex() As Nullable(Of Integer)
    ReadOnly Property Length() As Double
    Property LocationOnElement() As String
    Property MaximumElementIndex() As Nullable(Of Integer)
    ReadOnly Property WasDigitized() As Boolean
    Property DistanceAlongFromStart() As Nullable(Of Double)
    Property DistanceAlongFromEnd() As Nullable(Of Double)
    Property PercentAlongFromStart() As Nullable(Of Double)
    Property PercentAlongFromEnd() As Nullable(Of Double)

    Sub OnDistanceAlongFromStartChanged(value As Double)
    Sub OnDistanceAlongFromEndChanged(value As Double)
    Sub OnPercentAlongFromStartChanged(value As Double)
    Sub OnPercentAlongFromEndChanged(value As Double)

End Interface
