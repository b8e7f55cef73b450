' Mirrors an Esprit COM matrix, stored as a point P and the vectors U, V and W, as a plain data
' object for data-contract serialization and display as an expandable property. AssignFrom wraps
' each of the four COM parts in a new data object and refreshes their display values with the
' default options. CopyTo writes fresh COM copies of the parts into an existing matrix, and
' CopyToNew does the same for a new one. Unlike the geometry wrappers beside it, it implements
' only IExpandableProperty, so callers reach it through its own CopyTo and CopyToNew.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.Serialization
Imports Esprit
<DataContract([Namespace]:="http://www.callania.com/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComMatrixData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComMatrix, ComMatrixData)
    Implements IExpandableProperty

    Private _CollapsedValue As String
    Private _P As ComPointData
    Private _U As ComVectorData
    Private _V As ComVectorData
    Private _W As ComVectorData

    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            ' Falls back to the matrix label when the field is Nothing, as when deserialization
            ' builds the object without a constructor.
            Return If(_CollapsedValue, My.Resources.MatrixLabel)
        End Get
    End Property
    Public Sub New()
        MyBase.New()
        _CollapsedValue = My.Resources.MatrixLabel
    End Sub
    Public Sub New(comMatrix As EspritGeometryBase.IComMatrix)
        Me.New()
        AssignFrom(comMatrix)
    End Sub
    Public Overrides Sub AssignFrom(comMatrix As EspritGeometryBase.IComMatrix)
        With comMatrix
            Me.P = New ComPointData(.P)
            Me.U = New ComVectorData(.U)
            Me.V = New ComVectorData(.V)
            Me.W = New ComVectorData(.W)
        End With
        ' Refresh needs all four parts, which the lines above have just set. A default-constructed
        ' matrix holds them as Nothing until it is assigned or deserialized.
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub
    Public Overrides Sub CopyTo(ByRef comMatrix As EspritGeometryBase.IComMatrix)
        With comMatrix
            .P = CType(Me.P.CopyToNew(), EspritGeometryBase.IComPoint)
            .U = CType(Me.U.CopyToNew(), EspritGeometryBase.IComVector)
            .V = CType(Me.V.CopyToNew(), EspritGeometryBase.IComVector)
            ' W is passed the same way as U and V. Calling CopyToNew without parentheses is the
            ' same call in Visual Basic.
            .W = CType(Me.W.CopyToNew, EspritGeometryBase.IComVector)
        End With
    End Sub
    Public Overloads Sub CopyTo(ByRef comMatrix As EspritGeometry.ComMatrix)
        CopyTo(CType(comMatrix, EspritGeometryBase.IComMatrix))
    End Sub
    ''' <summary>
    ''' Each call creates a new COM matrix and fills it through the typed CopyTo overload.
    ''' </summary>
    Public Function CopyToNew() As EspritGeometry.ComMatrix
        Dim matrix As EspritGeometry.ComMatrix = New EspritGeometry.ComMatrixClass()
        CopyTo(matrix)
        Return matrix
    End Function

    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        Me.P.Refresh(displayOptions)
        Me.U.Refresh(displayOptions)
        Me.V.Refresh(displayOptions)
        Me.W.Refresh(displayOptions)
    End Sub
    <DataMember()> <DisplayNameResource("P", False)> <[ReadOnly](True)> Public Property P As ComPointData
        Get
            Return Me._P
        End Get
        Set(value As ComPointData)
            Me._P = value
        End Set
    End Property
    <DataMember()> <DisplayNameResource("U", False)> <[ReadOnly](True)> Public Property U As ComVectorData
        Get
            Return Me._U
        End Get
        Set(value As ComVectorData)
            Me._U = value
        End Set
    End Property
    <DataMember()> <DisplayNameResource("V", False)> <[ReadOnly](True)> Public Property V As ComVectorData
        Get
            Return Me._V
        End Get
        Set(value As ComVectorData)
            Me._V = value
        End Set
    End Property
    <DataMember()> <DisplayNameResource("W", False)> <[ReadOnly](True)> Public Property W As ComVectorData
        Get
            Return Me._W
        End Get
        Set(value As ComVectorData)
            Me._W = value
        End Set
    End Property
End Class
