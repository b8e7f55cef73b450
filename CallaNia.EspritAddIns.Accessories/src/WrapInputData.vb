' Holds input for a wrap around a chosen axis: the axis, a diameter, and a chordal tolerance tied
' to the largest step along the circumference. Diameter, Tolerance and MaximumStep are linked, so
' setting one recomputes the dependent values from the current diameter. Each setter raises
' PropertyChanged for its own name only. The constructor seeds the tolerance from the system
' default before setting the diameter, so the first step is computed from that tolerance.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex

Public Enum WrapAxis
    Custom
    X
    Y
    Z
End Enum


Public Class WrapInputData
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional name As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

    ''' <summary>
    ''' Built on first access and then reused. WrapAxis.Custom has no entry, so the dictionary
    ''' indexer throws for it.
    ''' </summary>
    Public Shared ReadOnly Property WrapAxisDescriptions() As Dictionary(Of WrapAxis, String)
        Get
            If _WrapAxisDescriptions Is Nothing Then
                _WrapAxisDescriptions = New Dictionary(Of WrapAxis, String) From {
          {WrapAxis.X, My.Resources.WrapAxisX},
          {WrapAxis.Y, My.Resources.WrapAxisY},
          {WrapAxis.Z, My.Resources.WrapAxisZ}}
            End If
            Return _WrapAxisDescriptions
        End Get
    End Property

    Public Sub New()
        _Tolerance = SystemToleranceProvider.DefaultSystemTolerance.Value
        ' Millimeter documents get a diameter of 50; inch documents and the no-document case get
        ' 2.
        If EspritAddIn.Document IsNot Nothing AndAlso EspritAddIn.Document.SystemUnit = EspritConstants.espUnitType.espUnitTypeMillimeter Then
            Me.Diameter = 50.0R
        Else
            Me.Diameter = 2.0R
        End If
    End Sub

    Private Shared _WrapAxisDescriptions As Dictionary(Of WrapAxis, String)
    Private _Axis As WrapAxis = WrapAxis.X

    Private _Diameter As Double

    Private _MaximumStep As Double

    Private _Radius As Double

    Private _Tolerance As Double

    Public Property Axis() As WrapAxis
        Get
            Return _Axis
        End Get
        Set(value As WrapAxis)
            _Axis = value
        End Set
    End Property

    <DataMember()>
    Public Property Diameter() As Double
        Get
            Return _Diameter
        End Get
        Set(value As Double)
            ' The sign is dropped and zero is ignored, which keeps the previous diameter, yet the
            ' change notification is still raised.
            Dim diameterValue As Double = Math.Abs(value)
            If diameterValue <> 0 Then
                _Diameter = diameterValue
                ' MaximumStep is the arc length whose chord sags from the circle by at most
                ' Tolerance, D·acos(1 − 2t/D). For D = 2 and t = 0.001, acos(0.999) ≈ 0.04472, so
                ' the step is about 0.0894. Acos needs Tolerance no larger than Diameter.
                _MaximumStep = _Diameter * Math.Acos(1.0R - (2.0R * _Tolerance) / _Diameter)
                _Radius = CDbl(_Diameter / 2.0)
            End If
            OnPropertyChanged("Diameter")
        End Set
    End Property

    <DataMember()>
    Public Property MaximumStep() As Double
        Get
            Return _MaximumStep
        End Get
        Set(value As Double)
            Dim stepValue As Double = Math.Abs(value)
            If stepValue <> 0 Then
                _MaximumStep = stepValue
                ' Inverse of the diameter formula, t = (1 − cos(s/D))·D/2, so a step of 0.0894 on
                ' D = 2 gives back about 0.001. Diameter must already be nonzero, which the
                ' constructor ensures.
                _Tolerance = (1 - Math.Cos(_MaximumStep / _Diameter)) * _Diameter / 2.0R
            End If
            OnPropertyChanged("MaximumStep")
        End Set
    End Property

    Public ReadOnly Property Radius() As Double
        Get
            Return _Radius
        End Get
    End Property

    <DataMember()>
    Public Property Tolerance() As Double
        Get
            Return _Tolerance
        End Get
        Set(value As Double)
            Dim toleranceValue As Double = Math.Abs(value)
            If toleranceValue <> 0 Then
                _Tolerance = toleranceValue
                ' Same formula as in the Diameter setter, applied with the new tolerance and the
                ' current diameter.
                _MaximumStep = _Diameter * Math.Acos(1.0R - (2.0R * _Tolerance) / _Diameter)
            End If
            OnPropertyChanged("Tolerance")
        End Set
    End Property

End Class
