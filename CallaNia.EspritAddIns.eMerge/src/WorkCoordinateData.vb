' Stores a work coordinate's numbers, offsets, planes, angle, clearance and rotate type for the
' package, and on import finds a matching work coordinate already in a document. HasEquivalent
' walks the document's work coordinates and tests each one with IsEquivalent. IsEquivalent
' compares the numbers and rotate type exactly, doubles within the system tolerance and planes
' with the plane structure comparer. Name and Comment are stored but never compared. The rotate
' type description is not a data member, so it is recomputed after deserialization.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports Esprit
Imports EspritConstants
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class WorkCoordinateData
    Inherits IGraphicObjectData(Of WorkCoordinate, WorkCoordinateData)

    Public Sub New()
    End Sub

    Public Sub New(workCoordinate As WorkCoordinate)
        MyClass.New()
        AssignFrom(workCoordinate)
    End Sub

    Public Overrides Sub AssignFrom(workCoordinate As WorkCoordinate)
        With workCoordinate
            Angle = .Angle
            Comment = .Comment
            Name = .Name
            NumberAdditional = .NumberAdditional
            NumberStandard = .NumberStandard
            Plane = .Plane
            RotaryClearance = .RotaryClearance
            RotateType = .RotateType
            ' Cached text for property display, since RotateType itself is hidden from browsing.
            _RotateTypeDescription = EnumDescriptions.GetWorkCoordinateRotateTypeDescription(.RotateType)
            WorkPlane = .WorkPlane
            XOffset = .XOffset
            YOffset = .YOffset
            ZOffset = .ZOffset
        End With

        MyBase.AssignFrom(workCoordinate)
    End Sub

    <OnDeserialized()>
    Protected Sub OnDeserialized(context As StreamingContext)
        MyBase.OnDeserialized(context)
        ' The description is not serialized, so it is rebuilt here from the deserialized
        ' RotateType.
        _RotateTypeDescription = EnumDescriptions.GetWorkCoordinateRotateTypeDescription(RotateType)
    End Sub

    ''' <summary>
    ''' The ByRef argument is also the loop variable. On True it holds the first matching work
    ''' coordinate in document order, and on False it is set to Nothing. With mapToEquivalent, the
    ''' match also becomes the graphic object held by this data through the base class's
    ''' _GraphicObject.
    ''' </summary>
    Public Function HasEquivalent(document As Document, ByRef returnWorkCoordinate As WorkCoordinate, Optional mapToEquivalent As Boolean = False) As Boolean
        For Each returnWorkCoordinate In CType(document.WorkCoordinates, IWorkCoordinates)
            If IsEquivalent(returnWorkCoordinate) Then
                If mapToEquivalent Then
                    _GraphicObject = returnWorkCoordinate
                End If
                Return True
            End If
        Next
        returnWorkCoordinate = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Returns False at the first differing field. For example, two coordinates with the same
    ''' numbers, rotate type and planes, whose XOffset values differ by less than the system
    ''' tolerance, count as equivalent even when their names differ.
    ''' </summary>
    Public Function IsEquivalent(workCoordiante As WorkCoordinate) As Boolean
        With workCoordiante
            If .NumberStandard <> NumberStandard Then
                Return False
            End If
            If .NumberAdditional <> NumberAdditional Then
                Return False
            End If
            ' Doubles go through EqualWithinTolerance rather than =, so values that differ only by
            ' rounding still match.
            If Not SystemToleranceProvider.EqualWithinTolerance(.RotaryClearance, RotaryClearance) Then
                Return False
            End If
            If .RotateType <> RotateType Then
                Return False
            End If
            If Not PlaneStructureComparerProvider.PlaneStructureComparer.Equals(.Plane, Plane) Then
                Return False
            End If
            If Not PlaneStructureComparerProvider.PlaneStructureComparer.Equals(.WorkPlane, WorkPlane) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.XOffset, XOffset) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.YOffset, YOffset) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.ZOffset, ZOffset) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.Angle, Angle) Then
                Return False
            End If
        End With
        Return True
    End Function

    <DataMember()>
    <DisplayNameResource("Angle", False)>
    Public Property Angle As Double

    <DataMember()>
    <DisplayNameResource("Comment", False)>
    Public Property Comment As String

    <DataMember()>
    <DisplayNameResource("Name", False)>
    Public Property Name As String

    <DataMember()>
    <DisplayNameResource("NumberAdditional", False)>
    Public Property NumberAdditional As Integer

    <DataMember()>
    <DisplayNameResource("NumberStandard", False)>
    Public Property NumberStandard As Integer

    <DataMember()>
    <DisplayNameResource("Plane", False)>
    Public Property Plane As ESPPLANE

    <DataMember()>
    <DisplayNameResource("RotaryClearance", False)>
    Public Property RotaryClearance As Double

    <Browsable(False)>
    <DataMember()>
    Public Property RotateType As espWorkCoordinateRotateType

    Private _RotateTypeDescription As String
    <DisplayNameResource("RotateType", False)>
    Public ReadOnly Property RotateTypeDescription As String
        Get
            Return _RotateTypeDescription
        End Get
    End Property

    <DataMember()>
    <DisplayNameResource("WorkPlane", False)>
    Public Property WorkPlane As ESPPLANE

    <DataMember()>
    <DisplayNameResource("XOffset", False)>
    Public Property XOffset As Double

    <DataMember()>
    <DisplayNameResource("YOffset", False)>
    Public Property YOffset As Double

    <DataMember()>
    <DisplayNameResource("ZOffset", False)>
    Public Property ZOffset As Double

End Class
