' Holds zigzag sort settings given by a positive step-over and two angles that the setters keep
' apart, with Type reporting the ZigZagAngles kind.
Imports EspritConstants
Imports System.ComponentModel

Namespace Sort
  Public Class SortZigZagAnglesData
    Implements ISortData

    Public Sub New(ByVal stepOver As Double, ByVal primaryAngle As Double, ByVal secondaryAngle As Double)
      Me.StepOver = stepOver
      Me.PrimaryAngle = primaryAngle
      Me.SecondaryAngle = secondaryAngle
    End Sub

    Private _StepOver As Double
    <DisplayNameResource("StepOver")>
    Public Property StepOver As Double
      Get
        Return _StepOver
      End Get
      Set(value As Double)
        If value > 0 Then
          _StepOver = value
        End If
      End Set
    End Property

    Private _PrimaryAngle As Double
    <DisplayNameResource("PrimaryAngle")>
    Public Property PrimaryAngle As Double
      Get
        Return _PrimaryAngle
      End Get
      Set(value As Double)
        _PrimaryAngle = value
        ' Bumps the secondary angle by 90 when it would equal the new primary. In the constructor
        ' both angles start at 0, so New(1, 0, 0) ends with 0 and 90. New(1, 30, 30) keeps the
        ' secondary at 0, because the setter below rejects 30.
        If _SecondaryAngle = _PrimaryAngle Then
          SecondaryAngle = value + 90
        End If
      End Set
    End Property

    Private _SecondaryAngle As Double
    <DisplayNameResource("SecondaryAngle")>
    Public Property SecondaryAngle As Double
      Get
        Return _SecondaryAngle
      End Get
      Set(value As Double)
        If value <> _PrimaryAngle Then
          _SecondaryAngle = value
        End If
      End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property Type As SortDataType Implements ISortData.Type
      Get
        Return SortDataType.ZigZagAngles
      End Get
    End Property

  End Class
End Namespace
