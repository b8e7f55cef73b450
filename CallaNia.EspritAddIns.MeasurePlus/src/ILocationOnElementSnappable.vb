''' <summary>
''' A location on the element it was picked on that can also snap to the element's points.
''' </summary>
Public Interface ILocationOnElementSnappable
    Inherits ILocationOnElement, ILocationSnappable

End Interface
