' Wraps a point that marks a measurement location and raises LocationChanged whenever SetLocation
' installs a new one. The two decimal-place fields are Shared, so every instance and subclass
' reads the same values. They are taken from the default measure options when the class is first
' used, and read again only when Refresh runs. Clone yields a copy whose point comes from cloning
' the source's point and which starts with no subscribers.
#Region " Imports "

Imports System.ComponentModel

Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Imports EspritGeometryBase

#End Region

Public Class LocationBase
    Implements ILocation

#Region " Events "

    Public Event LocationChanged() Implements ILocation.LocationChanged

#End Region

#Region " Fields "

    Protected _Location As IComPoint

    ''' <summary>
    ''' Because these are Shared, a Refresh call on any one instance updates the precision seen by
    ''' all of them.
    ''' </summary>
    Protected Shared NumberOfDecimalPlaces As Integer = DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces
    Protected Shared NumberOfDecimalPlacesForPercent As Integer = DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent

#End Region

#Region " Constructors "

    Public Sub New(ByVal location As Esprit.IPoint)

        _Location = location
    End Sub

    Public Sub New(ByVal location As IComPoint)

        _Location = location
    End Sub

#End Region

#Region " Methods "

    Public Overridable Function Clone() As ILocation Implements ILocation.Clone

        ' MemberwiseClone is shallow, so the clone would hold the original's point reference.
        ' It would also keep the original's LocationChanged handlers, because the event's backing
        ' field is copied too, so that field is cleared on the clone.
        Dim clonedLocation As LocationBase = MemberwiseClone()
        clonedLocation.LocationChangedEvent = Nothing
        clonedLocation._Location = Location.Clone
        Return clonedLocation
    End Function

#End Region

#Region " Properties "

    <Browsable(False)>
    Public ReadOnly Property Location As IComPoint Implements ILocation.Location
        Get
            Return _Location
        End Get
    End Property

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Derived classes cannot raise an event declared here, so they call this to notify listeners.
    ''' </summary>
    Protected Sub OnLocationChanged()

        RaiseEvent LocationChanged()
    End Sub

    Protected Sub Refresh()

        NumberOfDecimalPlaces = DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces
        NumberOfDecimalPlacesForPercent = DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent
    End Sub

    Public Sub SetLocation(ByVal location As IComPoint) Implements ILocation.SetLocation

        ' A Nothing argument keeps the current point and raises no event.
        If location Is Nothing Then
            Exit Sub
        End If

        _Location = location

        ' Raised even when the argument is the same point already held.
        RaiseEvent LocationChanged()
    End Sub

#End Region

End Class
