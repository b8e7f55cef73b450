' Mirrors an Esprit COM segment, meaning its start point, end point and length, as a plain data
' object for data-contract serialization and display as an expandable property. AssignFrom wraps
' both points in ComPointData and records the length, then Refresh rounds the length and the
' points with the default options. CopyTo and CopyToNew write only the two points into an existing
' COM segment or a new one. The stored length is used only for display and serialization.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.Serialization
Imports Esprit
Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComSegmentData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComSegment, ComSegmentData)
    Implements IComGeometryData(Of EspritGeometry.ComSegment)
    Implements IExpandableProperty

    Private _CollapsedValue As String
    ''' <summary>
    ''' Length has no setter, so this field carries the data member. IsRequired False lets data
    ''' without it load with a length of 0.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Length")> Private _Length As Double
    Private _LengthRounded As Double
    Private _StartPoint, _EndPoint As ComPointData

    <Browsable(False)> Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            ' Falls back to the segment label when the field is Nothing, as when deserialization
            ' skips the constructor.
            Return If(_CollapsedValue, My.Resources.SegmentLabel)
        End Get
    End Property

    Public Sub New()
        _CollapsedValue = My.Resources.SegmentLabel
    End Sub
    Public Sub New(comSegment As EspritGeometryBase.IComSegment)
        Me.New()
        AssignFrom(comSegment)
    End Sub
    Public Overrides Sub AssignFrom(comSegment As EspritGeometryBase.IComSegment)
        With comSegment
            ' The order of these assignments does not matter. Each point wrapper reads its own COM
            ' point and rounds its own display values as it is built.
            Me.EndPoint = New ComPointData(.EndPoint)
            Me._Length = .Length
            Me.StartPoint = New ComPointData(.StartPoint)
        End With
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub
    ''' <summary>
    ''' Only the endpoints are written, each as a fresh COM point from CopyToNew. The target's
    ''' length is not assigned here.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comSegment As EspritGeometryBase.IComSegment)
        With comSegment
            .EndPoint = CType(Me.EndPoint.CopyToNew(), EspritGeometryBase.IComPoint)
            .StartPoint = CType(Me.StartPoint.CopyToNew(), EspritGeometryBase.IComPoint)
        End With
    End Sub

    Public Overloads Sub CopyTo(ByRef comSegment As EspritGeometry.ComSegment) Implements IComGeometryData(Of EspritGeometry.ComSegment).CopyTo
        CopyTo(CType(comSegment, EspritGeometryBase.IComSegment))
    End Sub
    ''' <summary>
    ''' Ignores its argument. The Boolean only keeps this non-generic interface member apart from
    ''' the typed CopyToNew.
    ''' </summary>
    Protected Friend Overloads Function CopyToNew(bogus As Boolean) As EspritGeometryBase.ComGeoBase Implements IComGeometryData.CopyToNew
        Return CopyToNew()
    End Function
    Public Overloads Function CopyToNew() As EspritGeometry.ComSegment Implements IComGeometryData(Of EspritGeometry.ComSegment).CopyToNew
        Dim segment As EspritGeometry.ComSegment = New EspritGeometry.ComSegmentClass()
        CopyTo(segment)
        Return segment
    End Function

    ''' <summary>
    ''' For example, with NumberOfDecimalPlaces 2, a length of 7.0712 is shown as 7.07. Both points
    ''' must be set, or refreshing them fails.
    ''' </summary>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        Me._LengthRounded = Math.Round(Me._Length, displayOptions.NumberOfDecimalPlaces)
        Me.StartPoint.Refresh(displayOptions)
        Me.EndPoint.Refresh(displayOptions)
    End Sub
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
    <DataMember()> <DisplayNameResource("StartPoint", False)> <[ReadOnly](True)>
    Public Property StartPoint As ComPointData
        Get
            Return Me._StartPoint
        End Get
        Set(value As ComPointData)
            Me._StartPoint = value
        End Set
    End Property
    <DataMember()> <DisplayNameResource("EndPoint", False)> <[ReadOnly](True)>
    Public Property EndPoint As ComPointData
        Get
            Return Me._EndPoint
        End Get
        Set(value As ComPointData)
            Me._EndPoint = value
        End Set
    End Property
End Class
