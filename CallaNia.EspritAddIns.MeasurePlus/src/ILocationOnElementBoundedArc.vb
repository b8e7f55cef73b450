' Adds the read-only geometry of an arc (direction, radius, start and end angles, sweep) to a
' bounded location, along with a settable nullable angle and its change handler.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Public Interface ILocationOnElementBoundedArc
    Inherits ILocationOnElementBounded

    ReadOnly Property Direction() As ArcDirection
    ReadOnly Property Radius() As Double
    ReadOnly Property StartAngle() As Double
    ReadOnly Property EndAngle() As Double
    ReadOnly Property Sweep() As Double
    Property Angle() As Nullable(Of Double)

    Sub OnAngleChanged(value As Double)
End Interface
