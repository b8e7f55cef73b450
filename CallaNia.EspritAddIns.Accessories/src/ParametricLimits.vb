' Holds a parameter interval whose midpoint and span are computed at construction, plus lazily
' built sample positions. No ordering check is made, so a minimum above the maximum gives a
' negative Range and descending ThirdPosts.
Imports System.ComponentModel

Public Class ParametricLimits

#Region " Fields "

    Private _Average As Double
    Private _Maximum As Double
    Private _Minimum As Double
    Private _Range As Double
    Private _Extremities() As Double
    Private _ThirdPosts() As Double

#End Region

    Public Sub New(minimum As Double, maximum As Double)
        _Maximum = maximum
        _Minimum = minimum
        _Average = (maximum + minimum) / 2R
        _Range = maximum - minimum
    End Sub

    Public ReadOnly Property Average() As Double
        Get
            Return _Average
        End Get
    End Property

    Public ReadOnly Property Maximum() As Double
        Get
            Return _Maximum
        End Get
    End Property

    Public ReadOnly Property Minimum() As Double
        Get
            Return _Minimum
        End Get
    End Property

    Public ReadOnly Property Range() As Double
        Get
            Return _Range
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Extremities() As Double()
        Get
            ' Cached, so every read returns the same array instance, and changes made to it show
            ' in later reads.
            If _Extremities Is Nothing Then
                _Extremities = {_Minimum, _Maximum}
            End If

            Return _Extremities
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ThirdPosts() As Double()
        Get
            If _ThirdPosts Is Nothing Then
                ' For minimum 0 and maximum 9, third is 3, giving {3, 4.5, 6}: the points at one
                ' third, half and two thirds of the way. The array is cached like Extremities.
                Dim third As Double = Range / 3R

                _ThirdPosts = {_Minimum + third, _Average, _Maximum - third}
            End If

            Return _ThirdPosts
        End Get
    End Property

End Class
