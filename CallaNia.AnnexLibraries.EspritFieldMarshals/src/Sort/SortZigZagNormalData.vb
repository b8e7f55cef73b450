' Holds zigzag sort settings for a positive step-over and a start corner, with Type reporting the
' ZigZagNormal kind.
Imports EspritConstants
Imports System.ComponentModel

Namespace Sort
  Public Class SortZigZagNormalData
    Implements ISortData

    Public Sub New(ByVal stepOver As Double, ByVal startCorner As EspritSort.espZigZagSortStartCorner)
      Me.StepOver = stepOver
      Me.ZigZagSortStartCorner = startCorner
    End Sub

    Private _StepOver As Double
    <DisplayNameResource("StepOver")>
    Public Property StepOver As Double
      Get
        Return _StepOver
      End Get
      Set(value As Double)
        ' Non-positive values are ignored and the previous step-over is kept, which is 0 if the
        ' constructor received one.
        If value > 0 Then
          _StepOver = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Stored as ZigZagSortStartCorner for editing; StartCorner converts it back to the sort
    ''' library's corner type that the constructor received.
    ''' </summary>
    Private _ZigZagSortStartCorner As ZigZagSortStartCorner
    <DisplayNameResource("StartCorner")>
    Public Property ZigZagSortStartCorner As ZigZagSortStartCorner
      Get
        Return _ZigZagSortStartCorner
      End Get
      Set(value As ZigZagSortStartCorner)
        _ZigZagSortStartCorner = value
      End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property StartCorner As EspritSort.espZigZagSortStartCorner
      Get
        Return ZigZagSortStartCorner
      End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Type As SortDataType Implements ISortData.Type
      Get
        Return SortDataType.ZigZagNormal
      End Get
    End Property

  End Class
End Namespace
