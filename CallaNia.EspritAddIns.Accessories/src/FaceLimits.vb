' Reads a solid face's parameter bounds once, at construction, and exposes the U and V ranges as
' ParametricLimits values; later changes to the face are not reflected.
Imports EspritSolids

Public Class FaceLimits

#Region " Fields "

    Private _U As ParametricLimits
    Private _V As ParametricLimits

#End Region

    Public Sub New(solidFace As SolidFace)
        Dim uMin As Double
        Dim uMax As Double
        Dim vMin As Double
        Dim vMax As Double

        ' The cast reaches the interface method that fills the four bounds by reference.
        CType(solidFace, ISolidFace).FaceLimits(uMin, uMax, vMin, vMax)

        _U = New ParametricLimits(uMin, uMax)
        _V = New ParametricLimits(vMin, vMax)
    End Sub

    Public ReadOnly Property U() As ParametricLimits
        Get
            Return _U
        End Get
    End Property

    Public ReadOnly Property V() As ParametricLimits
        Get
            Return _V
        End Get
    End Property
End Class
