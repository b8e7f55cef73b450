' Holds a detached copy of a CAM plane's name, work flag, origin and U, V and W axis vectors,
' shown read-only in a property grid and able to be written back to a plane. AssignFrom reads a
' plane's values into new point and vector objects, and CopyTo writes the work flag and geometry
' back; both implement the data wrapper interface for planes.
Imports Serialization = CallaNia.AnnexLibraries.Serialization

Imports System.ComponentModel

Public Class PlaneData
    Implements Serialization.IDataWrapper(Of Esprit.IPlane)

#Region "Constructors"

    ''' <summary>
    ''' The plane is read once here. Later changes to it are not seen until AssignFrom is called
    ''' again.
    ''' </summary>
    Public Sub New(ByVal plane As Esprit.IPlane)
        AssignFrom(plane)
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Creates new point and vector objects on each call rather than updating the existing ones, so
    ''' references taken earlier from P, U, V or W keep the old values. IsView is not read from the
    ''' plane here.
    ''' </summary>
    Public Sub AssignFrom(ByVal plane As Esprit.IPlane) Implements Serialization.IDataWrapper(Of Esprit.IPlane).AssignFrom
        With plane
            _Name = .Name
            _IsWork = .IsWork
            _P = New ComPointData(.X, .Y, .Z)
            _U = New ComVectorData(.Ux, .Uy, .Uz)
            _V = New ComVectorData(.Vx, .Vy, .Vz)
            _W = New ComVectorData(.Wx, .Wy, .Wz)
        End With
    End Sub

    ''' <summary>
    ''' The plane's properties are passed as arguments, relying on VB writing a property passed to a
    ''' ByRef parameter back after the call. Name and IsView are not written to the plane.
    ''' </summary>
    Public Sub CopyTo(ByRef plane As Esprit.IPlane) Implements Serialization.IDataWrapper(Of Esprit.IPlane).CopyTo
        With plane
            .IsWork = IsWork
            P.GetXYZ(.X, .Y, .Z)
            U.GetXYZ(.Ux, .Uy, .Uz)
            V.GetXYZ(.Vx, .Vy, .Vz)
            W.GetXYZ(.Wx, .Wy, .Wz)
        End With
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' ReadOnly(True) makes the property grid show the value without letting the user edit it; code
    ''' can still set it through the setter.
    ''' </summary>
    <DisplayNameResource("PlaneName")>
    <[ReadOnly](True)>
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    <DisplayNameResource("PlaneIsView")>
    <[ReadOnly](True)>
    Public Property IsView As Boolean
        Get
            Return _IsView
        End Get
        Set(ByVal value As Boolean)
            _IsView = value
        End Set
    End Property

    <DisplayNameResource("PlaneIsWork")>
    <[ReadOnly](True)>
    Public Property IsWork As Boolean
        Get
            Return _IsWork
        End Get
        Set(ByVal value As Boolean)
            _IsWork = value
        End Set
    End Property

    <DisplayNameResource("P")>
    <[ReadOnly](True)>
    Public Property P As ComPointData
        Get
            Return _P
        End Get
        Set(ByVal value As ComPointData)
            _P = value
        End Set
    End Property

    <DisplayNameResource("U")>
    <[ReadOnly](True)>
    Public Property U As ComVectorData
        Get
            Return _U
        End Get
        Set(ByVal value As ComVectorData)
            _U = value
        End Set
    End Property

    <DisplayNameResource("V")>
    <[ReadOnly](True)>
    Public Property V As ComVectorData
        Get
            Return _V
        End Get
        Set(ByVal value As ComVectorData)
            _V = value
        End Set
    End Property

    <DisplayNameResource("W")>
    <[ReadOnly](True)>
    Public Property W As ComVectorData
        Get
            Return _W
        End Get
        Set(ByVal value As ComVectorData)
            _W = value
        End Set
    End Property

#End Region

#Region "Instance Variables"

    Private _Name As String
    Private _IsView As Boolean
    Private _IsWork As Boolean
    Private _P As ComPointData
    Private _U As ComVectorData
    Private _V As ComVectorData
    Private _W As ComVectorData

#End Region

End Class
