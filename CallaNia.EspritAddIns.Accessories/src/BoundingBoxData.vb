' Holds the six coordinate extremes of a box, read from two IComPoint corners when the object is
' built. Nothing changes them afterwards, so each instance is a fixed snapshot of the points at
' construction.
Imports System.ComponentModel
Imports EspritGeometryBase
Imports TechPageGUI

Public Class BoundingBoxData

    ''' <summary>
    ''' Coordinates are taken as given, without swapping, so each Minimum is below its Maximum only
    ''' when the caller passes the lower corner first.
    ''' </summary>
    Public Sub New(minPoint As IComPoint, maxPoint As IComPoint)
        _MinimumX = minPoint.X
        _MinimumY = minPoint.Y
        _MinimumZ = minPoint.Z
        _MaximumX = maxPoint.X
        _MaximumY = maxPoint.Y
        _MaximumZ = maxPoint.Z
    End Sub

    Private _MaximumX As Double
    Private _MaximumY As Double
    Private _MaximumZ As Double
    Private _MinimumX As Double
    Private _MinimumY As Double
    Private _MinimumZ As Double

    Public ReadOnly Property MaximumX As Double
        Get
            Return _MaximumX
        End Get
    End Property

    Public ReadOnly Property MaximumY As Double
        Get
            Return _MaximumY
        End Get
    End Property

    Public ReadOnly Property MaximumZ As Double
        Get
            Return _MaximumZ
        End Get
    End Property

    Public ReadOnly Property MinimumX As Double
        Get
            Return _MinimumX
        End Get
    End Property

    Public ReadOnly Property MinimumY As Double
        Get
            Return _MinimumY
        End Get
    End Property

    Public ReadOnly Property MinimumZ As Double
        Get
            Return _MinimumZ
        End Get
    End Property

End Class
