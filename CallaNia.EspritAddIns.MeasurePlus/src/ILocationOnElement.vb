''' <summary>
''' Extends a location with the geometry element it lies on and an operation to refresh it.
''' </summary>
Public Interface ILocationOnElement
    Inherits ILocation

    ReadOnly Property Element() As EspritGeometryBase.ComGeoBase
    Sub Refresh()

End Interface
