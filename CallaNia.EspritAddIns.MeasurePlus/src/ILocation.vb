''' <summary>
''' A point location that can be read, set and cloned, with an event for changes to it.
''' </summary>
Public Interface ILocation

    ReadOnly Property Location As EspritGeometryBase.IComPoint
    Sub SetLocation(location As EspritGeometryBase.IComPoint)

    Event LocationChanged()

    Function Clone() As ILocation

End Interface
