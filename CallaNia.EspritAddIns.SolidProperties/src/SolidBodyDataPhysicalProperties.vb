' Holds a solid body's area, mass, volume, gravity point and moment of inertia for the property
' grid, computed only on demand. Until Expand runs, CollapsedValue shows a prompt string and the
' numbers stay at zero. Expand clears that text, reads each value from the Esprit solid and calls
' Refresh, which stores the rounded copies that the public properties return. Update re-reads only
' the gravity point and the moment of inertia. The raw values are kept separately, so later
' Refresh calls can re-round them with other display options without asking the solid again.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritFieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals


Namespace CallaNia.EspritAddIns.SolidProperties

    <TypeConverter(GetType(EspritFieldMarshals.TypeConverters.ExpandableProperty))>
    Public Class SolidBodyDataPhysicalProperties
        Implements EspritFieldMarshals.TypeConverters.IExpandableProperty

        <Browsable(False)>
        Public ReadOnly Property CollapsedValue As String = My.Resources.PhysicalPropertiesClickToCalculate Implements EspritFieldMarshals.TypeConverters.IExpandableProperty.CollapsedValue

        Private ReadOnly _Parent As SolidBodyData
        <Browsable(False)>
        Public ReadOnly Property Expanded As Boolean

        ''' <summary>
        ''' Each raw value is paired with a rounded copy. The getters return only the rounded copy,
        ''' which Refresh recomputes from the raw one.
        ''' </summary>
        Private _Area As Double
        Private _AreaRounded As Double
        Private _Mass As Double
        Private _MassRounded As Double
        Private _Volume As Double
        Private _VolumeRounded As Double
        Private _GravityPoint As ComPointData
        Private _MomentOfInertia As ComPointData


        Public Sub New(parent As SolidBodyData)
            _Parent = parent
            ' Empty points are created here so that Refresh can call their Refresh before Expand
            ' has read any values.
            _GravityPoint = New ComPointData()
            _MomentOfInertia = New ComPointData()
        End Sub


        Public Sub Expand()
            _CollapsedValue = Nothing
            _Expanded = True

            Dim solidBody As EspritSolids.SolidBody = _Parent.TryGetEntity
            If solidBody IsNot Nothing Then
                Dim solid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)

                ' Each property is read in its own Try, so a failing read leaves only that value
                ' at its previous state (zero or an empty point at first) while the others are
                ' still read.
                Try
                    _Area = solid.Area
                Catch ex As Exception

                End Try
                Try
                    _GravityPoint = New ComPointData(solid.GravityPoint)
                Catch ex As Exception

                End Try
                Try
                    _Mass = solid.Mass
                Catch ex As Exception

                End Try
                Try
                    _MomentOfInertia = New ComPointData(solid.MomentOfInertia)
                Catch ex As Exception

                End Try
                Try
                    _Volume = solid.Volume
                Catch ex As Exception

                End Try
                solid = Nothing

                ' Rounding runs with the default options, not with the options passed to an
                ' earlier Refresh, so the precision shown comes from DefaultSolidPropertyOptions
                ' until Refresh is called again.
                Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
            End If
        End Sub

        ''' <summary>
        ''' Area, mass and volume are not re-read here, so they keep the values from the last Expand
        ''' and are only re-rounded.
        ''' </summary>
        Public Sub Update()
            Dim solidBody As EspritSolids.SolidBody = _Parent.TryGetEntity
            If solidBody IsNot Nothing Then
                Dim solid As Esprit.Solid = AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidBody)

                Try
                    _GravityPoint = New ComPointData(solid.GravityPoint)
                Catch ex As Exception

                End Try
                Try
                    _MomentOfInertia = New ComPointData(solid.MomentOfInertia)
                Catch ex As Exception

                End Try
                solid = Nothing

                Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
            End If
        End Sub


        <DisplayNameResource("PhysicalPropertiesArea")> _
        Public ReadOnly Property Area() As Double
            Get
                Return Me._AreaRounded
            End Get
        End Property


        <DisplayNameResource("PhysicalPropertiesMass")> _
        Public ReadOnly Property Mass() As Double
            Get
                Return Me._MassRounded
            End Get
        End Property

        <DisplayNameResource("PhysicalPropertiesVolume")> _
        Public ReadOnly Property Volume() As Double
            Get
                Return Me._VolumeRounded
            End Get
        End Property

        <DisplayNameResource("PhysicalPropertiesGravityPoint")> _
        Public ReadOnly Property GravityPoint() As ComPointData
            Get
                Return Me._GravityPoint
            End Get
        End Property

        <DisplayNameResource("PhysicalPropertiesMomentOfInertia")> _
        Public ReadOnly Property MomentOfInertia() As ComPointData
            Get
                Return Me._MomentOfInertia
            End Get
        End Property


        Public Sub Refresh()
            Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
        End Sub

        Public Sub Refresh(displayOptions As DisplayOptions) Implements EspritFieldMarshals.TypeConverters.IExpandableProperty.Refresh
            ' Math.Round accepts 0 to 15 decimal places and throws ArgumentOutOfRangeException
            ' outside that range. For example, an area of 12.3456 with 2 places is shown as 12.35.
            Dim decimalPlaces As Integer = displayOptions.NumberOfDecimalPlaces
            Me._AreaRounded = Math.Round(Me._Area, decimalPlaces)
            Me._MassRounded = Math.Round(Me._Mass, decimalPlaces)
            Me._VolumeRounded = Math.Round(Me._Volume, decimalPlaces)

            Me._GravityPoint.Refresh(displayOptions)
            Me._MomentOfInertia.Refresh(displayOptions)
        End Sub

    End Class

End Namespace
