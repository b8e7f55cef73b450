' Mirrors an Esprit COM line, held as a point and a vector, as a plain data object for
' data-contract serialization and display as an expandable property. AssignFrom wraps the COM
' line's point in ComPointData and its vector in ComVectorData, then refreshes their display
' values with the default options. CopyTo and CopyToNew write both parts back into an existing COM
' line or a new one. Refresh reaches into both parts, so Point and Vector must be set before it
' runs.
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
Public Class ComLineData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComLine, ComLineData)
    Implements IComGeometryData(Of EspritGeometry.ComLine)
    Implements IExpandableProperty

    Private _CollapsedValue As String
    Private _Point As ComPointData
    Private _Vector As ComVectorData

    <Browsable(False)> Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            ' Returns the line label when the field is Nothing, as after deserialization that
            ' skips constructors.
            Return If(_CollapsedValue, My.Resources.LineLabel)
        End Get
    End Property

    Public Sub New()
        _CollapsedValue = My.Resources.LineLabel
    End Sub

    Public Sub New(comLine As EspritGeometryBase.IComLine)
        Me.New()
        AssignFrom(comLine)
    End Sub

    Public Overrides Sub AssignFrom(comLine As EspritGeometryBase.IComLine)
        With comLine
            Me.Point = New ComPointData(.Point)
            Me.Vector = New ComVectorData(.Vector)
        End With
        ' Re-rounds Point and Vector with the default options. Call Refresh again afterward to
        ' show a different precision.
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub

    Public Overrides Sub CopyTo(ByRef comLine As EspritGeometryBase.IComLine)
        With comLine
            ' Each part is written as a newly created COM object from CopyToNew.
            .Point = CType(Me.Point.CopyToNew(), EspritGeometryBase.IComPoint)
            .Vector = CType(Me.Vector.CopyToNew(), EspritGeometryBase.IComVector)
        End With
    End Sub

    Public Overloads Sub CopyTo(ByRef comLine As EspritGeometry.ComLine) Implements IComGeometryData(Of EspritGeometry.ComLine).CopyTo
        ' The cast sends the typed interface call to the override that takes the base interface.
        CopyTo(CType(comLine, EspritGeometryBase.IComLine))
    End Sub

    ''' <summary>
    ''' Ignores its argument. The Boolean only separates this non-generic interface member from the
    ''' typed CopyToNew below.
    ''' </summary>
    Protected Friend Overloads Function CopyToNew(bogus As Boolean) As EspritGeometryBase.ComGeoBase Implements IComGeometryData.CopyToNew
        Return CopyToNew()
    End Function

    Public Overloads Function CopyToNew() As EspritGeometry.ComLine Implements IComGeometryData(Of EspritGeometry.ComLine).CopyToNew
        Dim line As EspritGeometry.ComLine = New EspritGeometry.ComLineClass()
        CopyTo(line)
        Return line
    End Function

    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        Me.Point.Refresh(displayOptions)
        Me.Vector.Refresh(displayOptions)
    End Sub

    <DataMember()> <DisplayNameResource("Point", False)> <[ReadOnly](True)>
    Public Property Point As ComPointData
        Get
            Return Me._Point
        End Get
        Set(value As ComPointData)
            Me._Point = value
        End Set
    End Property

    <DataMember()> <DisplayNameResource("Vector", False)> <[ReadOnly](True)>
    Public Property Vector As ComVectorData
        Get
            Return Me._Vector
        End Get
        Set(value As ComVectorData)
            Me._Vector = value
        End Set
    End Property

End Class
