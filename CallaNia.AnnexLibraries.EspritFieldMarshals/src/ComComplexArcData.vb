' Wraps an IComComplexArc as a data-contract object that serializes to XML and appears in a
' property grid as an expandable entry. AssignFrom reads the arc's values and wraps its center
' point and U and V vectors in their own data objects. It then calls Refresh so the rounded
' display properties match the raw ones. CopyTo and CopyToNew send the settable values back to an
' existing or new arc. Raw values are serialized and hidden from browsing, while their rounded
' twins are shown and change only when Refresh runs.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritGeometry
Imports EspritGeometryBase
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Windows.Forms.Design
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.My.Resources


<DataContract(Namespace:="http://www.callania.com/xmlns"),
 TypeConverter(GetType(ExpandableProperty))>
Public Class ComComplexArcData :
    Inherits SerializableDataWrapper(Of IComComplexArc, ComComplexArcData) :
    Implements IComGeometryData(Of ComComplexArc),
               IExpandableProperty


#Region "Fields/Properties"

#Region "Collapsed Value"

    ''' <summary>
    ''' Falls back to the resource label when the field is Nothing. This happens when the
    ''' DataContractSerializer creates the object, because it runs neither constructors nor field
    ''' initializers.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get

            Return If(_CollapsedValue, My.Resources.ComplexArcLabel)

        End Get
    End Property

    Private _CollapsedValue As String = My.Resources.ComplexArcLabel


#End Region

#Region "Center Point"

    <DataMember,
     DisplayNameResource(NameOf(CenterPoint), False),
     [ReadOnly](True)>
    Public Property CenterPoint As ComPointData

#End Region

#Region "DeltaZ"

    <Browsable(False),
     DataMember>
    Public Property DeltaZ As Double


    ''' <summary>
    ''' Set only by Refresh, so it reads zero until Refresh has run, for example right after
    ''' deserialization.
    ''' </summary>
    <DisplayNameResource(NameOf(DeltaZ), False)>
    Public ReadOnly Property DeltaZRounded As Double

#End Region

#Region "Direction"

    ''' <summary>
    ''' AssignFrom fills this and it is serialized, but CopyTo never writes it back to an arc.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Direction")>
    Private _Direction As Integer

    <DisplayNameResource(NameOf(Direction), False)>
    Public ReadOnly Property Direction As Integer
        Get

            Return _Direction

        End Get
    End Property

#End Region

#Region "Length"

    <Browsable(False)>
    Public ReadOnly Property Length As Double
        Get

            Return _Length

        End Get
    End Property

    ''' <summary>
    ''' Like _Direction, this is read from the arc and serialized, but CopyTo leaves the arc's
    ''' length untouched.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Length")>
    Private _Length As Double


    <DisplayNameResource(NameOf(Length), False)>
    Public ReadOnly Property LengthRounded As Double

#End Region

#Region "Major Radius"

    <DataMember,
     Browsable(False)>
    Public Property MajorRadius As Double


    <DisplayNameResource(NameOf(MajorRadius), False)>
    Public ReadOnly Property MajorRadiusRounded As Double

#End Region

#Region "Minor Radius"

    <DataMember,
     Browsable(False)>
    Public Property MinorRadius As Double


    <DisplayNameResource(NameOf(MinorRadius), False)>
    Public ReadOnly Property MinorRadiusRounded As Double

#End Region

#Region "Start Parameter"

    ''' <summary>
    ''' Kept raw, and Refresh passes it through R2D with the angle precision to produce
    ''' StartParameterRounded.
    ''' </summary>
    <Browsable(False),
     DataMember>
    Public Property StartParameter As Double


    <DisplayNameResource(NameOf(StartParameter), False)>
    Public ReadOnly Property StartParameterRounded As Double

#End Region

#Region "End Parameter"

    <Browsable(False),
     DataMember>
    Public Property EndParameter As Double


    <DisplayNameResource(NameOf(EndParameter), False)>
    Public ReadOnly Property EndParameterRounded As Double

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
    ''' Constructs a new <see cref="ComComplexArcData"/> object.
    ''' </summary>
    ''' <remarks>
    ''' Required for re-serialization by the <see cref="DataContractSerializer"/>.
    ''' </remarks>
    Public Sub New()

    End Sub


    Public Sub New(comComplexArc As IComComplexArc)

        AssignFrom(comComplexArc)

    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Raw values and child wrappers must be set before Refresh, because Refresh reads them and
    ''' also refreshes CenterPoint, U and V with the default display options.
    ''' </summary>
    Public Overrides Sub AssignFrom(comComplexArc As IComComplexArc)

        With comComplexArc

            CenterPoint = New ComPointData(.CenterPoint, Nothing)
            DeltaZ = .DeltaZ
            _Direction = .Direction
            EndParameter = .EndParameter
            _Length = .Length
            MajorRadius = .MajorRadius
            MinorRadius = .MinorRadius
            StartParameter = .StartParameter
            U = New ComVectorData(.U)
            V = New ComVectorData(.V)

        End With

        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)

    End Sub


    ''' <summary>
    ''' Writes only the settable geometry, so Direction and Length are skipped, and the point and
    ''' vectors are passed through their own CopyToNew.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comComplexArc As IComComplexArc)

        With comComplexArc

            .CenterPoint = CenterPoint.CopyToNew
            .DeltaZ = DeltaZ
            .EndParameter = EndParameter
            .MajorRadius = MajorRadius
            .MinorRadius = MinorRadius
            .StartParameter = StartParameter
            .U = U.CopyToNew
            .V = V.CopyToNew

        End With

    End Sub


    ''' <summary>
    ''' Typed overload for IComGeometryData that casts to the interface so the single override does
    ''' the work.
    ''' </summary>
    Public Overloads Sub CopyTo(ByRef comComplexArc As ComComplexArc) Implements IComGeometryData(Of ComComplexArc).CopyTo

        CopyTo(CType(comComplexArc, IComComplexArc))

    End Sub


    ''' <summary>
    ''' The Boolean is ignored. It only makes this signature differ from the typed CopyToNew,
    ''' because Visual Basic cannot overload on return type alone, and it lets the non-generic
    ''' interface receive a ComGeoBase.
    ''' </summary>
    Protected Friend Function CopyToNew(bogus As Boolean) As ComGeoBase Implements IComGeometryData.CopyToNew

        Return CopyToNew()

    End Function


    Public Function CopyToNew() As ComComplexArc Implements IComGeometryData(Of ComComplexArc).CopyToNew

        Dim comComplexArc As ComComplexArc = New ComComplexArcClass

        CopyTo(comComplexArc)

        Return comComplexArc

    End Function


    ''' <summary>
    ''' CenterPoint, U and V must be set, or the first and last calls throw. For example, with
    ''' NumberOfDecimalPlaces 2, a MajorRadius of 0.125 shows as 0.12, because Math.Round rounds
    ''' halves to even by default.
    ''' </summary>
    Public Overridable Overloads Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        CenterPoint.Refresh(displayOptions)

        With displayOptions

            _DeltaZRounded = Math.Round(_DeltaZ, .NumberOfDecimalPlaces)
            _LengthRounded = Math.Round(_Length, .NumberOfDecimalPlaces)
            _MajorRadiusRounded = Math.Round(_MajorRadius, .NumberOfDecimalPlaces)
            _MinorRadiusRounded = Math.Round(_MinorRadius, .NumberOfDecimalPlaces)
            _StartParameterRounded = Math.Round(R2D(_StartParameter), .NumberOfDecimalPlacesForAngle)
            _EndParameterRounded = Math.Round(R2D(_EndParameter), .NumberOfDecimalPlacesForAngle)

        End With

        U.Refresh(displayOptions)
        V.Refresh(displayOptions)

    End Sub

#End Region

End Class
