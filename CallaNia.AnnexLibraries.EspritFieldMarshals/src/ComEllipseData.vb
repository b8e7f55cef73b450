' Wraps an IComEllipse as a serializable object that a property grid can expand. AssignFrom copies
' the center point, both radii and the U and V vectors, wrapping the point and vectors in their
' own data objects. It then calls Refresh to fill the rounded radius and diameter properties from
' the default display options. CopyTo and CopyToNew push the same five values into an existing or
' new ellipse, so every serialized value travels both ways.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritGeometry
Imports EspritGeometryBase
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.My.Resources
Imports System.ComponentModel
Imports System.Runtime.Serialization


<DataContract(Namespace:="http://www.callania.com/xmlns"),
 TypeConverter(GetType(ExpandableProperty))>
Public Class ComEllipseData :
    Inherits SerializableDataWrapper(Of IComEllipse, ComEllipseData) :
    Implements IComGeometryData(Of ComEllipse),
               IExpandableProperty


#Region "Fields/Properties"

#Region "Collapsed Value"

    ''' <summary>
    ''' Falls back to the label when the DataContractSerializer has created the object without
    ''' running field initializers.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get

            Return If(_CollapsedValue, My.Resources.EllipseLabel)

        End Get
    End Property

    Private _CollapsedValue As String = My.Resources.EllipseLabel

#End Region

#Region "Center Point"

    <DataMember,
     DisplayNameResource(NameOf(CenterPoint), False),
     [ReadOnly](True)>
    Public Property CenterPoint As ComPointData

#End Region

#Region "Major Radius"

    ''' <summary>
    ''' The raw radius is serialized and used by CopyTo, while the grid sees only its rounded radius
    ''' and diameter.
    ''' </summary>
    <DataMember,
     Browsable(False)>
    Public Property MajorRadius As Double


    ''' <summary>
    ''' Computed in Refresh from the raw radius rather than from MajorRadiusRounded; no diameter is
    ''' stored or serialized.
    ''' </summary>
    <DisplayNameResource("MajorDiameter", False)>
    Public ReadOnly Property MajorDiameterRounded As Double

    <DisplayNameResource(NameOf(MajorRadius), False)>
    Public ReadOnly Property MajorRadiusRounded As Double

#End Region

#Region "Minor Radius"

    <DataMember,
     Browsable(False)>
    Public Property MinorRadius As Double


    <DisplayNameResource("MinorDiameter", False)>
    Public ReadOnly Property MinorDiameterRounded As Double

    <DisplayNameResource(NameOf(MinorRadius), False)>
    Public ReadOnly Property MinorRadiusRounded As Double

#End Region

#Region "U"

    <DataMember,
     DisplayNameResource(NameOf(U), False),
     [ReadOnly](True)>
    Public Property U As ComVectorData

#End Region

#Region "V"

    <DataMember,
     DisplayNameResource(NameOf(V), False),
     [ReadOnly](True)>
    Public Property V As ComVectorData

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Constructs a new <see cref="ComEllipseData"/> object.
    ''' </summary>
    ''' <remarks>
    ''' Required for re-serialization by the <see cref="DataContractSerializer"/>.
    ''' </remarks>
    Public Sub New()

    End Sub


    Public Sub New(comEllipse As IComEllipse)

        AssignFrom(comEllipse)

    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' The child wrappers must exist before Refresh, because Refresh refreshes them along with the
    ''' radii.
    ''' </summary>
    Public Overrides Sub AssignFrom(comEllipse As IComEllipse)

        With comEllipse

            CenterPoint = New ComPointData(.CenterPoint, Nothing)
            MajorRadius = .MajorRadius
            MinorRadius = .MinorRadius
            U = New ComVectorData(.U)
            V = New ComVectorData(.V)

        End With

        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)

    End Sub


    Public Overrides Sub CopyTo(ByRef comEllipse As IComEllipse)

        With comEllipse

            .CenterPoint = CenterPoint.CopyToNew
            .MajorRadius = MajorRadius
            .MinorRadius = MinorRadius
            .U = U.CopyToNew
            .V = V.CopyToNew

        End With

    End Sub


    Public Overloads Sub CopyTo(ByRef comEllipse As ComEllipse) Implements IComGeometryData(Of ComEllipse).CopyTo

        CopyTo(CType(comEllipse, IComEllipse))

    End Sub


    ''' <summary>
    ''' The unused Boolean only separates this signature from the typed CopyToNew, because Visual
    ''' Basic cannot overload on return type alone. It serves the non-generic interface that expects
    ''' a ComGeoBase.
    ''' </summary>
    Protected Friend Function CopyToNew(bogus As Boolean) As ComGeoBase Implements IComGeometryData.CopyToNew

        Return CopyToNew()

    End Function


    Public Function CopyToNew() As ComEllipse Implements IComGeometryData(Of ComEllipse).CopyToNew

        ' Builds an empty ellipse and fills it through CopyTo, so both paths write the same
        ' fields.
        Dim comEllipse As ComEllipse = New ComEllipseClass

        CopyTo(comEllipse)

        Return comEllipse

    End Function


    ''' <summary>
    ''' CenterPoint, U and V must be set. For example, with NumberOfDecimalPlaces 0 and a
    ''' MajorRadius of 2.5, MajorRadiusRounded is 2, because Math.Round rounds halves to even.
    ''' MajorDiameterRounded is 5, because the radius is doubled before rounding, not after.
    ''' </summary>
    Public Overridable Overloads Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        CenterPoint.Refresh(displayOptions)

        With displayOptions

            _MajorDiameterRounded = Math.Round(2 * _MajorRadius, .NumberOfDecimalPlaces)
            _MajorRadiusRounded = Math.Round(_MajorRadius, .NumberOfDecimalPlaces)
            _MinorDiameterRounded = Math.Round(2 * _MinorRadius, .NumberOfDecimalPlaces)
            _MinorRadiusRounded = Math.Round(_MinorRadius, .NumberOfDecimalPlaces)

        End With

        U.Refresh(displayOptions)
        V.Refresh(displayOptions)

    End Sub

#End Region

End Class
