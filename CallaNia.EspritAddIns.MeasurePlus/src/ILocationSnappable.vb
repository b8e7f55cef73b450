Public Interface ILocationSnappable
    Inherits ILocation
    Event SnapLocationChanged(snapLocation As Integer)

    ''' <summary>The snap of the location: a SnapType or SnapTypeWithCenter value.</summary>
    Property SnapLocation As Integer

    ''' <summary>
    ''' Hides ILocation.Clone with the narrower snappable return type.
    ''' </summary>
    Function Clone() As ILocationSnappable

End Interface
