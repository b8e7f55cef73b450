' Captures a snapshot of an IComCurve for display: its length, its curvature extremes and the
' radii derived from them, each paired with a rounded twin that Refresh produces. AssignFrom reads
' the curve and calls Refresh with the default display options, while CopyTo writes nothing back.
' Only the length is a data member, so the curvature and radius values are lost in serialization.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritGeometry
Imports EspritGeometryBase
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.My.Resources
Imports System.ComponentModel
Imports System.Runtime.Serialization


<DataContract(Namespace:="http://www.callania.com/xmlns"),
 TypeConverter(GetType(ExpandableProperty))>
Public Class ComCurveData :
    Inherits SerializableDataWrapper(Of IComCurve, ComCurveData) :
    Implements IExpandableProperty


#Region "Fields/Properties"

#Region "Collapsed Value"

    ''' <summary>
    ''' The fallback covers instances built by the DataContractSerializer, where the field
    ''' initializer below does not run.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get

            Return If(_CollapsedValue, My.Resources.CurveLabel)

        End Get
    End Property

    Private _CollapsedValue As String = My.Resources.CurveLabel

#End Region

#Region "Length"

    <DataMember(IsRequired:=False, Name:="Length")>
    Private _Length As Double


    <Browsable(False)>
    Public ReadOnly Property Length As Double
        Get

            Return _Length

        End Get
    End Property


    <DisplayNameResource(NameOf(Length), False)>
    Public ReadOnly Property LengthRounded As Double

#End Region

#Region "MaximumCurvature"

    ''' <summary>
    ''' Not a data member, so it is zero on a deserialized instance, as are the other curvature and
    ''' radius fields.
    ''' </summary>
    Private _MaximumCurvature As Double


    <DisplayNameResource("MaximumCurvature", False)>
    Public ReadOnly Property MaximumCurvatureRounded As Double

#End Region

#Region "MinimumCurvature"

    Private _MinimumCurvature As Double


    <DisplayNameResource("MinimumCurvature", False)>
    Public ReadOnly Property MinimumCurvatureRounded As Double

#End Region

#Region "MaximumRadius"

    ''' <summary>
    ''' Nullable because a curve whose minimum curvature is not positive has no finite maximum
    ''' radius.
    ''' </summary>
    Private _MaximumRadius As Double?


    ''' <summary>
    ''' A String rather than a Double so that an undefined radius can be Nothing instead of a
    ''' number.
    ''' </summary>
    <DisplayNameResource("MaximumRadius", False)>
    Public ReadOnly Property MaximumRadiusRounded As String

#End Region

#Region "MinimumRadius"

    Private _MinimumRadius As Double?


    <DisplayNameResource("MinimumRadius", False)>
    Public ReadOnly Property MinimumRadiusRounded As String

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Constructs a new <see cref="ComCurveData"/> object.
    ''' </summary>
    ''' <remarks>
    ''' Required for re-serialization by the <see cref="DataContractSerializer"/>.
    ''' </remarks>
    Public Sub New()

    End Sub


    Public Sub New(comCurve As IComCurve)

        AssignFrom(comCurve)

    End Sub

#End Region

#Region "Overrides"

    Public Overrides Sub AssignFrom(comCurve As IComCurve)

        With comCurve

            _Length = .Length
            _MaximumCurvature = .MaximumCurvature
            _MinimumCurvature = .MinimumCurvature
            ' Radius is the reciprocal of curvature, so the smallest curvature gives the largest
            ' radius; for example, a minimum curvature of 0.25 gives a maximum radius of 4. A
            ' curvature of zero or below leaves the radius Nothing instead of dividing by zero.
            If _MinimumCurvature > 0 Then _MaximumRadius = 1 / _MinimumCurvature Else _MaximumRadius = Nothing
            If _MaximumCurvature > 0 Then _MinimumRadius = 1 / _MaximumCurvature Else _MinimumRadius = Nothing

        End With

        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)

    End Sub


    ''' <summary>
    ''' Empty body: no values are written to the curve, so both CopyTo overloads leave it unchanged.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comCurve As IComCurve)

        ' N/A

    End Sub


    Public Overloads Sub CopyTo(ByRef comCurve As ComCurve)

        CopyTo(CType(comCurve, IComCurve))

    End Sub


    Public Overridable Overloads Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        _LengthRounded = Math.Round(_Length, displayOptions.NumberOfDecimalPlaces)
        _MaximumCurvatureRounded = Math.Round(_MaximumCurvature, displayOptions.NumberOfDecimalPlaces)
        _MinimumCurvatureRounded = Math.Round(_MinimumCurvature, displayOptions.NumberOfDecimalPlaces)
        ' A radius that is Nothing stays Nothing; otherwise it is rounded and turned into text
        ' with CStr, which follows the current culture's number format.
        _MaximumRadiusRounded = If(_MaximumRadius.HasValue,
            CStr(Math.Round(_MaximumRadius.Value, displayOptions.NumberOfDecimalPlaces)), Nothing)
        _MinimumRadiusRounded = If(_MinimumRadius.HasValue,
            CStr(Math.Round(_MinimumRadius.Value, displayOptions.NumberOfDecimalPlaces)), Nothing)

    End Sub

#End Region

End Class
