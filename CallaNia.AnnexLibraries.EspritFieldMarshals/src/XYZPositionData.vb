Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports System.Runtime.Serialization

''' <summary>
''' Objects of type XYZPositionData hold (in member variables) three coordinate values. 
''' The coordinates are labeled X, Y and Z. They allow for a new instance of the data structure to be 
''' initialized to a Point or to a (x, y, z) triple of double values. There are a lot of cases when one 
''' needs to have three values of X, Y and Z but not a point. 
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class XYZPositionData
    ''' <summary>
    ''' The label is looked up under resource id "X". If the resource is missing, the display
    ''' name falls back to "X" itself; the same holds for Y and Z.
    ''' </summary>
    <DataMember(), DisplayNameResource("X")> Public Property X As Double
    <DataMember(), DisplayNameResource("Y")> Public Property Y As Double
    <DataMember(), DisplayNameResource("Z")> Public Property Z As Double

    ''' <summary>
    ''' A Nothing position leaves X, Y and Z at 0.
    ''' </summary>
    Public Sub New(Optional ByVal position As EspritGeometryBase.IComPoint = Nothing)
        If position IsNot Nothing Then AssignFrom(position)
    End Sub

    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        SetXYZ(x, y, z)
    End Sub

    Public Sub AssignFrom(ByVal position As EspritGeometryBase.IComPoint)
        ' The backing fields are passed ByRef so GetXyz writes the three values directly.
        ' position must not be Nothing.
        position.GetXyz(_X, _Y, _Z)
    End Sub

    Public Sub SetXYZ(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.X = x
        Me.Y = y
        Me.Z = z
    End Sub

    Public Function ToPoint() As EspritGeometry.ComPoint
        Dim point As New EspritGeometry.ComPoint
        ' A new point is built on every call, so changing the returned point does not change
        ' this object.
        point.SetXyz(_X, _Y, _Z)
        Return point
    End Function
End Class
