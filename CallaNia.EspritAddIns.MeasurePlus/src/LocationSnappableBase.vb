' Adds an integer snap location with its own change event on top of LocationBase's point handling,
' and a Clone typed for ILocationSnappable.
#Region " Imports "

Imports EspritGeometryBase

#End Region

Public Class LocationSnappableBase
    Inherits LocationBase
    Implements ILocationSnappable

#Region " Events "

    Public Event SnapLocationChanged(ByVal value As Integer) Implements ILocationSnappable.SnapLocationChanged

#End Region

#Region " Fields "

    Protected _SnapLocation As Integer
#End Region

#Region " Constructors "
    Public Sub New(ByVal location As Esprit.IPoint)

        MyBase.New(location)
    End Sub

    Public Sub New(ByVal location As IComPoint)

        MyBase.New(location)
    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' Shadows hides the base Clone rather than overriding it, so a call made through LocationBase
    ''' or ILocation runs LocationBase.Clone instead; MemberwiseClone there still returns a
    ''' LocationSnappableBase.
    ''' </summary>
    Public Overridable Shadows Function Clone() As ILocationSnappable Implements ILocationSnappable.Clone

        Dim clonedLocation As LocationSnappableBase = MemberwiseClone()
        clonedLocation._Location = Location.Clone
        Return clonedLocation
    End Function
#End Region

#Region " Properties "

    Public Property SnapLocation As Integer Implements ILocationSnappable.SnapLocation
        Get
            Return _SnapLocation
        End Get

        Set(ByVal value As Integer)

            ' Setting the current value raises nothing, for example 2 when it is already 2;
            ' setting 3 instead raises SnapLocationChanged with 3.
            If _SnapLocation = value Then Exit Property
            RaiseEvent SnapLocationChanged(value)
        End Set
    End Property
#End Region

End Class
