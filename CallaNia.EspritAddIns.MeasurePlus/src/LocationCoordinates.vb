' Holds one measured point, plus an optional radius and diameter, and presents it in a property
' grid in three frames: absolute, relative to the active plane, and relative to the active work
' coordinate. The constructor reads the absolute XYZ once, and Refresh converts it into the two
' local frames through PlaneUtilities, using the shared ActivePlane and ActiveWorkCoordinate.
' Those two frames are shared by every instance, so after either changes, each instance keeps its
' old local values until its own Refresh runs again. Getters round on every read to the decimal
' places in the default measure options, so the stored values stay unrounded.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Public NotInheritable Class LocationCoordinates

    Public Sub New(ByVal location As EspritGeometryBase.IComPoint, Optional ByVal radius As Double? = Nothing, Optional ByVal diameter As Double? = Nothing)
        ' GetXyz fills the three absolute fields directly through its ByRef arguments, unrounded;
        ' Refresh uses them as the source for both local frames.
        location.GetXyz(_XAbsolute, _YAbsolute, _ZAbsolute)

        _Diameter = diameter
        _Radius = radius

        ' Refresh must follow the absolute read because the local fields are derived from it, so
        ' the shared ActivePlane and ActiveWorkCoordinate are read at construction time.
        Me.Refresh()
    End Sub

    Public Sub Refresh()
        PlaneUtilities.GetXYZLocal(ActivePlane, _XAbsolute, _YAbsolute, _ZAbsolute, _XFromActivePlane, _YFromActivePlane, _ZFromActivePlane)

        ' The Z output is passed as the property, not its field; Visual Basic then copies the
        ' result back through the setter, which stores it unrounded like the other outputs.
        PlaneUtilities.GetXYZLocal(ActiveWorkCoordinate, _XAbsolute, _YAbsolute, _ZAbsolute, _XFromActiveWorkCoordinate, _YFromActiveWorkCoordinate, ZFromActiveWorkCoordinate)
    End Sub

    ''' <summary>
    ''' Hidden from the property grid, and RefreshProperties.All makes the grid re-read every
    ''' property when it changes; setting it recomputes no instance, so call Refresh on each one
    ''' shown.
    ''' </summary>
    <Browsable(False)> _
    <RefreshProperties(RefreshProperties.All)> _
    Public Shared Property ActivePlane() As Esprit.Plane
        Get
            Return LocationCoordinates._ActivePlane
        End Get
        Set(ByVal value As Esprit.Plane)
            LocationCoordinates._ActivePlane = value

        End Set
    End Property

    <Browsable(False)> _
    <RefreshProperties(RefreshProperties.All)> _
    Public Shared Property ActiveWorkCoordinate() As Esprit.WorkCoordinate
        Get
            Return LocationCoordinates._ActiveWorkCoordinate
        End Get
        Set(ByVal value As Esprit.WorkCoordinate)
            LocationCoordinates._ActiveWorkCoordinate = value
        End Set
    End Property

#Region " Absolute "


    <CategoryResource("GlobalCategory", True) _
    ,
     DisplayNameResource("Diameter", False) _
    > _
    Public ReadOnly Property Diameter() As Double?
        Get
            ' When no diameter was given, the getter falls through and returns Nothing, so the
            ' grid shows an empty value; with 2 places, 12.3456 reads as 12.35.
            If _Diameter.HasValue Then _
                Return Math.Round(_Diameter.Value, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("GlobalCategory", True) _
    ,
     DisplayNameResource("Radius", False) _
    > _
    Public ReadOnly Property Radius() As Double?
        Get
            If _Radius.HasValue Then _
                Return Math.Round(_Radius.Value, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("GlobalCategory", True) _
    ,
     DisplayNameResource("X", False) _
    > _
     Public ReadOnly Property XAbsolute() As Double
        Get
            ' The place count is read on each call, so a change to the option shows at the next
            ' read without Refresh; with 3 places, 10.12345 reads as 10.123.
            Return Math.Round(_XAbsolute, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("GlobalCategory", True) _
    ,
     DisplayNameResource("Y", False) _
    > _
     Public ReadOnly Property YAbsolute() As Double
        Get
            Return Math.Round(_YAbsolute, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("GlobalCategory", True) _
    ,
     DisplayNameResource("Z", False) _
    > _
    Public ReadOnly Property ZAbsolute() As Double
        Get
            Return Math.Round(_ZAbsolute, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property

#End Region

#Region " ActivePlane "

    <CategoryResource("ActivePlane", False) _
    ,
     DisplayNameResource("X", False) _
    > _
    Public ReadOnly Property XFromActivePlane() As Double
        Get
            Return Math.Round(_XFromActivePlane, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property


    <CategoryResource("ActivePlane", False) _
    ,
     DisplayNameResource("Y", False) _
    > _
     Public ReadOnly Property YFromActivePlane() As Double
        Get
            Return Math.Round(_YFromActivePlane, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property
    <CategoryResource("ActivePlane", False) _
    ,
     DisplayNameResource("Z", False) _
    > _
      Public ReadOnly Property ZFromActivePlane() As Double
        Get
            Return Math.Round(_ZFromActivePlane, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property

#End Region

#Region " ActiveWorkCoordinate "


    <CategoryResource("ActiveWorkCoordinate", False) _
    ,
     DisplayNameResource("X", False) _
   > _
       Public ReadOnly Property XFromActiveWorkCoordinate() As Double
        Get
            Return Math.Round(_XFromActiveWorkCoordinate, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("ActiveWorkCoordinate", False) _
   ,
     DisplayNameResource("Y", False) _
   > _
        Public ReadOnly Property YFromActiveWorkCoordinate() As Double
        Get

            Return Math.Round(_YFromActiveWorkCoordinate, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
    End Property
    ''' <summary>
    ''' ReadOnly(True) keeps the grid from editing this value even though a setter exists; the
    ''' setter is what the write-back in Refresh goes through.
    ''' </summary>
    <CategoryResource("ActiveWorkCoordinate", False) _
    ,
     DisplayNameResource("Z", False) _
    ,
     RefreshProperties(RefreshProperties.All) _
    ,
     [ReadOnly](True) _
    > _
    Public Property ZFromActiveWorkCoordinate() As Double
        Get
            Return Math.Round(_ZFromActiveWorkCoordinate, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
        End Get
        Set(ByVal value As Double)
            _ZFromActiveWorkCoordinate = value
        End Set
    End Property

#End Region

#Region " Members "


    ''' <summary>
    ''' Shared across all instances, so assigning either frame affects every LocationCoordinates at
    ''' its next Refresh.
    ''' </summary>
    Private Shared _ActivePlane As Esprit.Plane
    Private Shared _ActiveWorkCoordinate As Esprit.WorkCoordinate

    ''' <summary>
    ''' Protected so derived classes can fill or change the raw values; the public properties expose
    ''' only rounded copies.
    ''' </summary>
    Protected _Diameter As Double?
    Protected _Radius As Double?
    Protected _XAbsolute As Double
    Protected _YAbsolute As Double
    Protected _ZAbsolute As Double
    Protected _XFromActivePlane As Double
    Protected _YFromActivePlane As Double
    Protected _ZFromActivePlane As Double
    Protected _XFromActiveWorkCoordinate As Double
    Protected _YFromActiveWorkCoordinate As Double
    Protected _ZFromActiveWorkCoordinate As Double

#End Region

End Class
