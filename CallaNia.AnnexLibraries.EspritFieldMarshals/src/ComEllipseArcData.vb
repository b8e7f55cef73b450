' Mirrors an Esprit COM elliptical arc as a plain data object that can be serialized by data
' contract and shown as an expandable property. AssignFrom reads the arc's values, wrapping its
' center in ComPointData and its U and V axes in ComVectorData. It then calls Refresh with the
' default display options to fill the rounded copies that the property grid shows in place of the
' hidden raw values. CopyTo and CopyToNew go the other way, writing the stored values into an
' existing COM arc or a newly created one. Refresh reaches into CenterPoint, U and V, so it can
' only run once they are assigned.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComEllipseArcData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComEllipseArc, ComEllipseArcData)
    Implements IComGeometryData(Of EspritGeometry.ComEllipseArc)
    Implements IExpandableProperty

    ''' <summary>
    ''' Text shown for the collapsed property. The parameterless constructor sets it to the arc
    ''' label, and nothing else in this class changes it.
    ''' </summary>
    Private _CollapsedValue As String
    Private _CenterPoint As ComPointData
    ''' <summary>
    ''' Each raw value here has a Rounded twin. The raw value is what is serialized and written
    ''' back. The twin is not a data member, and in this class only Refresh sets it.
    ''' </summary>
    Private _DeltaZ, _DeltaZRounded As Double
    ''' <summary>
    ''' Direction and Length have no setters, so the fields themselves carry the data members.
    ''' IsRequired False lets data without them load, leaving 0. CopyTo never writes either one
    ''' back, so they only reflect the last COM arc that was read.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Direction")> Private _Direction As Integer
    <DataMember(IsRequired:=False, Name:="Length")> Private _Length As Double
    Private _LengthRounded As Double
    Private _MajorRadius As Double
    Private _MinorRadius As Double
    Private _MajorRadiusRounded As Double
    Private _MinorRadiusRounded As Double
    Private _StartParameter As Double
    Private _EndParameter As Double
    Private _StartParameterRounded As Double
    Private _EndParameterRounded As Double
    Private _U As ComVectorData
    Private _V As ComVectorData

    <Browsable(False)> Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            ' Falls back to the label when the field is Nothing. That happens when an instance is
            ' built without its constructor running, as data-contract deserialization does.
            Return If(_CollapsedValue, My.Resources.EllipticalArcLabel)
        End Get
    End Property

    Public Sub New()
        _CollapsedValue = My.Resources.EllipticalArcLabel
    End Sub

    Public Sub New(comEllipseArc As EspritGeometryBase.IComEllipseArc)
        Me.New()
        ' Chains to the parameterless constructor first, so the label is set before any values are
        ' read.
        AssignFrom(comEllipseArc)
    End Sub

    Public Overrides Sub AssignFrom(comEllipseArc As EspritGeometryBase.IComEllipseArc)
        With comEllipseArc
            ' The center point's wrapper reads its COM point and rounds its own display values as
            ' it is built.
            Me.CenterPoint = New ComPointData(.CenterPoint)
            Me.DeltaZ = .DeltaZ
            Me._Direction = .Direction
            Me.EndParameter = .EndParameter
            Me._Length = .Length
            Me.MajorRadius = .MajorRadius
            Me.MinorRadius = .MinorRadius
            Me.StartParameter = .StartParameter
            Me.U = New ComVectorData(.U)
            Me.V = New ComVectorData(.V)
        End With
        ' Rounds with the default options. A caller that wants another precision must call Refresh
        ' again afterward. For example, with NumberOfDecimalPlaces 3, a MajorRadius of 12.34567 is
        ' shown as 12.346, while CopyTo still writes 12.34567.
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub

    ''' <summary>
    ''' Writes the stored geometry into the given COM arc. The center and axes are passed as newly
    ''' created COM objects from CopyToNew. Direction and Length are not assigned here.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comEllipseArc As EspritGeometryBase.IComEllipseArc)
        With comEllipseArc
            .CenterPoint = CType(Me.CenterPoint.CopyToNew(), EspritGeometryBase.IComPoint)
            .DeltaZ = Me.DeltaZ
            .EndParameter = Me.EndParameter
            .MajorRadius = Me.MajorRadius
            .MinorRadius = Me.MinorRadius
            .StartParameter = Me.StartParameter
            .U = CType(Me.U.CopyToNew(), EspritGeometryBase.IComVector)
            .V = CType(Me.V.CopyToNew(), EspritGeometryBase.IComVector)
        End With
    End Sub

    ''' <summary>
    ''' Typed entry point for IComGeometryData. The cast routes the call to the interface-typed
    ''' override above.
    ''' </summary>
    Public Overloads Sub CopyTo(ByRef comEllipseArc As EspritGeometry.ComEllipseArc) Implements IComGeometryData(Of EspritGeometry.ComEllipseArc).CopyTo
        CopyTo(CType(comEllipseArc, EspritGeometryBase.IComEllipseArc))
    End Sub

    ''' <summary>
    ''' Serves the non-generic IComGeometryData, which returns the common base type. The Boolean is
    ''' ignored; it only keeps this signature apart from the parameterless CopyToNew.
    ''' </summary>
    Protected Friend Overloads Function CopyToNew(bogus As Boolean) As EspritGeometryBase.ComGeoBase Implements IComGeometryData.CopyToNew
        Return CopyToNew()
    End Function

    Public Overloads Function CopyToNew() As EspritGeometry.ComEllipseArc Implements IComGeometryData(Of EspritGeometry.ComEllipseArc).CopyToNew
        ' Each call creates a new COM arc and fills it through CopyTo.
        Dim ellipseArc As EspritGeometry.ComEllipseArc = New EspritGeometry.ComEllipseArcClass()
        CopyTo(ellipseArc)
        Return ellipseArc
    End Function

    ''' <summary>
    ''' Rounds lengths and radii with NumberOfDecimalPlaces. The start and end parameters go through
    ''' R2D and are then rounded with NumberOfDecimalPlacesForAngle. The center and axes are
    ''' refreshed with the same options. Math.Round rounds midpoints to even, so 2.5 at zero places
    ''' gives 2. A decimal count outside 0 to 15 makes Math.Round throw.
    ''' </summary>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        Me.CenterPoint.Refresh(displayOptions)
        With displayOptions
            Me._DeltaZRounded = Math.Round(Me._DeltaZ, .NumberOfDecimalPlaces)
            Me._LengthRounded = Math.Round(Me._Length, .NumberOfDecimalPlaces)
            Me._MajorRadiusRounded = Math.Round(Me._MajorRadius, .NumberOfDecimalPlaces)
            Me._MinorRadiusRounded = Math.Round(Me._MinorRadius, .NumberOfDecimalPlaces)
            ' Only the displayed twins pass through R2D. StartParameter and EndParameter keep the
            ' unconverted values that CopyTo writes back.
            Me._StartParameterRounded = Math.Round(R2D(Me._StartParameter), .NumberOfDecimalPlacesForAngle)
            Me._EndParameterRounded = Math.Round(R2D(Me._EndParameter), .NumberOfDecimalPlacesForAngle)
        End With
        Me.U.Refresh(displayOptions)
        Me.V.Refresh(displayOptions)
    End Sub

    <DataMember()> <DisplayNameResource("CenterPoint", False)> <[ReadOnly](True)>
    Public Property CenterPoint As ComPointData
        Get
            Return Me._CenterPoint
        End Get
        Set(value As ComPointData)
            Me._CenterPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Raw values are hidden from the property grid by Browsable(False) but are still serialized.
    ''' The grid shows the Rounded twin under the same display name instead.
    ''' </summary>
    <Browsable(False)> <DataMember()>
    Public Property DeltaZ As Double
        Get
            Return Me._DeltaZ
        End Get
        Set(value As Double)
            Me._DeltaZ = value
        End Set
    End Property

    <DisplayNameResource("DeltaZ", False)>
    Public ReadOnly Property DeltaZRounded As Double
        Get
            Return Me._DeltaZRounded
        End Get
    End Property

    <DisplayNameResource("Direction", False)>
    Public ReadOnly Property Direction As Integer
        Get
            Return Me._Direction
        End Get
    End Property

    ''' <summary>
    ''' Length has no data member of its own; the _Length field carries it.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Length As Double
        Get
            Return Me._Length
        End Get
    End Property

    <DisplayNameResource("Length", False)>
    Public ReadOnly Property LengthRounded As Double
        Get
            Return Me._LengthRounded
        End Get
    End Property

    <Browsable(False)> <DataMember()>
    Public Property MajorRadius As Double
        Get
            Return Me._MajorRadius
        End Get
        Set(value As Double)
            Me._MajorRadius = value
        End Set
    End Property

    <Browsable(False)> <DataMember()>
    Public Property MinorRadius As Double
        Get
            Return Me._MinorRadius
        End Get
        Set(value As Double)
            Me._MinorRadius = value
        End Set
    End Property

    <DisplayNameResource("MajorRadius", False)>
    Public ReadOnly Property MajorRadiusRounded As Double
        Get
            Return Me._MajorRadiusRounded
        End Get
    End Property

    <DisplayNameResource("MinorRadius", False)>
    Public ReadOnly Property MinorRadiusRounded As Double
        Get
            Return Me._MinorRadiusRounded
        End Get
    End Property

    <Browsable(False)> <DataMember()>
    Public Property StartParameter As Double
        Get
            Return Me._StartParameter
        End Get
        Set(value As Double)
            Me._StartParameter = value
        End Set
    End Property
    <Browsable(False)> <DataMember()>
    Public Property EndParameter As Double
        Get
            Return Me._EndParameter
        End Get
        Set(value As Double)
            Me._EndParameter = value
        End Set
    End Property
    <DisplayNameResource("StartParameter", False)>
    Public ReadOnly Property StartParameterRounded As Double
        Get
            Return Me._StartParameterRounded
        End Get
    End Property

    <DisplayNameResource("EndParameter", False)>
    Public ReadOnly Property EndParameterRounded As Double
        Get
            Return Me._EndParameterRounded
        End Get
    End Property

    <DataMember()> <DisplayNameResource("U", False)> <[ReadOnly](True)>
    Public Property U As ComVectorData
        Get
            Return Me._U
        End Get
        Set(value As ComVectorData)
            Me._U = value
        End Set
    End Property

    <DataMember()> <DisplayNameResource("V", False)> <[ReadOnly](True)>
    Public Property V As ComVectorData
        Get
            Return Me._V
        End Get
        Set(value As ComVectorData)
            Me._V = value
        End Set
    End Property

End Class
