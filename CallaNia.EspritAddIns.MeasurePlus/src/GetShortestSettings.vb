' Holds one shared set of property-grid settings that lay out sample positions over two faces in U
' and V percentages from 0 to 100. It also counts the positions on each face and their product,
' Distances. Reset establishes the 0–100 ranges and the four increments, then computes both face
' counts; the counts are first computed there. Each property setter checks its new value against
' the current range, stores it, and recomputes the counts for its own face only. That
' recomputation also refreshes Distances from the stored counts of both faces. Getters round for
' display, while calculations use the unrounded fields.
Imports CallaNia.AnnexLibraries.EspritAnnex.CategoryOrdering
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports System.ComponentModel

Public Class GetShortestSettings
  Private _StartPercentU0 As Decimal
  ''' <summary>
  ''' The _PercentRange fields cache End minus Start for each axis. They are written only by
  ''' SetFirstFacePositions and SetSecondFacePositions, so they are current only after one of those
  ''' runs.
  ''' </summary>
  Private _PercentRangeU0 As Decimal
  Private _EndPercentU0 As Decimal
  Private _IncrementPercentU0 As Decimal
  Private _StartPercentV0 As Decimal
  Private _PercentRangeV0 As Decimal
  Private _EndPercentV0 As Decimal
  Private _IncrementPercentV0 As Decimal

  Private _StartPercentU1 As Decimal
  Private _PercentRangeU1 As Decimal
  Private _EndPercentU1 As Decimal
  Private _IncrementPercentU1 As Decimal
  Private _StartPercentV1 As Decimal
  Private _PercentRangeV1 As Decimal
  Private _EndPercentV1 As Decimal
  Private _IncrementPercentV1 As Decimal

  ''' <summary>
  ''' These counts are cached rather than computed in the getters, so they change only when a setter
  ''' or Reset calls the matching Set*Positions method.
  ''' </summary>
  Private _FirstFacePositions As Integer
  Private _SecondFacePositions As Integer
  Private _Distances As Integer

  ''' <summary>
  ''' The single shared instance, created when the type is first used. The private constructor stops
  ''' any other instance being made, so every caller of ad sees and changes the same values.
  ''' </summary>
  Private Shared _GetShortestSettings As New GetShortestSettings

  Private Sub New()
  End Sub

  Public Shared ReadOnly Property ad As GetShortestSettings
    Get
      Return GetShortestSettings._GetShortestSettings
    End Get
  End Property

  ''' <summary>
  ''' Puts both faces back to their full 0–100 range in U and V and takes new increments. It then
  ''' computes face 1 before face 2; Distances is only correct after the second call, because the
  ''' first call multiplies by the old face 2 count.
  ''' </summary>
  Public Sub Reset(incrementPercentU0 As Decimal, incrementPercentV0 As Decimal, incrementPercentU1 As Decimal,
                   incrementPercentV1 As Decimal)
    _StartPercentU0 = 0
    _EndPercentU0 = 100
    _IncrementPercentU0 = incrementPercentU0

    _StartPercentV0 = 0
    _EndPercentV0 = 100
    _IncrementPercentV0 = incrementPercentV0

    _StartPercentU1 = 0
    _EndPercentU1 = 100
    _IncrementPercentU1 = incrementPercentU1

    _StartPercentV1 = 0
    _EndPercentV1 = 100
    _IncrementPercentV1 = incrementPercentV1

    SetFirstFacePositions()
    SetSecondFacePositions()
  End Sub

  <CategoryResource("Face1", False)>
  <System.ComponentModel.DefaultValue(0.0F)>
  <DisplayNameResource("StartPercentU", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property StartPercentU0 As Decimal
    Get
      ' Rounded only for display. The setter below compares and stores the unrounded value, so a
      ' shown value can differ slightly from the one used in the counts.
      Return Math.Round(_StartPercentU0, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      ' A start outside [0, End) or equal to the current value is silently ignored.
      ' RefreshProperties.All makes the grid re-read every property, so a rejected entry reverts
      ' on screen.
      If (value <> _StartPercentU0) AndAlso (value >= 0) AndAlso (value < _EndPercentU0) Then
        _StartPercentU0 = value
        SetFirstFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face1", False)>
  <System.ComponentModel.DefaultValue(100.0F)>
  <DisplayNameResource("EndPercentU", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property EndPercentU0 As Decimal
    Get
      Return Math.Round(_EndPercentU0, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      ' The end must stay above the current start and at most 100. Together with the start rule
      ' this keeps every range strictly positive.
      If (value <> _EndPercentU0) AndAlso (value > _StartPercentU0) AndAlso (value <= 100) Then
        _EndPercentU0 = value
        SetFirstFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face1", False)>
  <System.ComponentModel.DefaultValue(20.0F)>
  <DisplayNameResource("IncrementPercentU", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property IncrementPercentU0 As Decimal
    Get
      Return Math.Round(_IncrementPercentU0, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      ' Zero or negative increments are rejected, which keeps the division in GetStepCount away
      ' from a zero divisor for values set here.
      If (value <> _IncrementPercentU0) AndAlso (value > 0) Then
        _IncrementPercentU0 = value
        SetFirstFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face1", False)>
  <System.ComponentModel.DefaultValue(0.0F)>
  <DisplayNameResource("StartPercentV", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property StartPercentV0 As Decimal
    Get
      Return Math.Round(_StartPercentV0, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      ' The V0 start follows the same [0, End) rule as U0 and also recomputes face 1, since one
      ' face's count depends on both its axes.
      If (value <> _StartPercentV0) AndAlso (value >= 0) AndAlso (value < _EndPercentV0) Then
        _StartPercentV0 = value
        SetFirstFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face1", False)>
  <System.ComponentModel.DefaultValue(100.0F)>
  <DisplayNameResource("EndPercentV", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property EndPercentV0 As Decimal
    Get
      Return Math.Round(_EndPercentV0, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      If (value <> _EndPercentV0) AndAlso (value > _StartPercentV0) AndAlso (value <= 100) Then
        _EndPercentV0 = value
        ' Changing any face 1 value recomputes only face 1, but Distances still picks up the
        ' stored face 2 count.
        SetFirstFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face1", False)>
  <System.ComponentModel.DefaultValue(20.0F)>
  <DisplayNameResource("IncrementPercentV", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property IncrementPercentV0 As Decimal
    Get
      Return Math.Round(_IncrementPercentV0, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      If (value <> _IncrementPercentV0) AndAlso (value > 0) Then
        _IncrementPercentV0 = value
        SetFirstFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face2", False)>
  <System.ComponentModel.DefaultValue(0.0F)>
  <DisplayNameResource("StartPercentU", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property StartPercentU1 As Decimal
    Get
      Return Math.Round(_StartPercentU1, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      ' The face 2 setters mirror the face 1 rules but call SetSecondFacePositions.
      If (value <> _StartPercentU1) AndAlso (value >= 0) AndAlso (value < _EndPercentU1) Then
        _StartPercentU1 = value
        SetSecondFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face2", False)>
  <System.ComponentModel.DefaultValue(100.0F)>
  <DisplayNameResource("EndPercentU", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property EndPercentU1 As Decimal
    Get
      Return Math.Round(_EndPercentU1, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      If (value <> _EndPercentU1) AndAlso (value > _StartPercentU1) AndAlso (value <= 100) Then
        _EndPercentU1 = value
        SetSecondFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face2", False)>
  <System.ComponentModel.DefaultValue(20.0F)>
  <DisplayNameResource("IncrementPercentU", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property IncrementPercentU1 As Decimal
    Get
      Return Math.Round(_IncrementPercentU1, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      If (value <> _IncrementPercentU1) AndAlso (value > 0) Then
        _IncrementPercentU1 = value
        SetSecondFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face2", False)>
  <System.ComponentModel.DefaultValue(0.0F)>
  <DisplayNameResource("StartPercentV", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property StartPercentV1 As Decimal
    Get
      Return Math.Round(_StartPercentV1, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      If (value <> _StartPercentV1) AndAlso (value >= 0) AndAlso (value < _EndPercentV1) Then
        _StartPercentV1 = value
        SetSecondFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face2", False)>
  <System.ComponentModel.DefaultValue(100.0F)>
  <DisplayNameResource("EndPercentV", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property EndPercentV1 As Decimal
    Get
      Return Math.Round(_EndPercentV1, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      If (value <> _EndPercentV1) AndAlso (value > _StartPercentV1) AndAlso (value <= 100) Then
        _EndPercentV1 = value
        SetSecondFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("Face2", False)>
  <System.ComponentModel.DefaultValue(20.0F)>
  <DisplayNameResource("IncrementPercentV", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public Property IncrementPercentV1 As Decimal
    Get
      Return Math.Round(_IncrementPercentV1, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesForPercent)
    End Get
    Set(value As Decimal)
      If (value <> _IncrementPercentV1) AndAlso (value > 0) Then
        _IncrementPercentV1 = value
        SetSecondFacePositions()
      End If
    End Set
  End Property

  <CategoryResource("TotalCalculations", False)>
  <DisplayNameResource("Face1Positions", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public ReadOnly Property FirstFacePositions As Integer
    Get
      Return Me._FirstFacePositions
    End Get
  End Property

  Private Function GetStepCount(percentRange As Decimal, incrementPercent As Decimal) As Integer

    ' Counts the sample positions from start to end inclusive, dropping any part-step at the end.
    ' For example, range 100 with increment 20 gives Floor(5)+1 = 6 (0, 20, ... 100), and range
    ' 100 with increment 30 gives Floor(3.33)+1 = 4 (0, 30, 60, 90).
    Dim stepCount As Integer = CInt(Math.Floor(percentRange / incrementPercent)) + 1

    'If a range is given with 2 positions they are the same i.e. 0-0 distance is 0 then always give 2 positions
    If stepCount = 1 Then
      stepCount = 2
    End If

    Return stepCount
  End Function

  Private Function GetFacePositionCount(percentRangeU As Decimal, incrementPercentU As Decimal,
                                        percentRangeV As Decimal, incrementPercentV As Decimal) As Integer
    ' The positions on a face form a U by V grid, so the counts multiply. For example, 6 U steps
    ' by 6 V steps gives 36 positions.
    Return GetStepCount(percentRangeU, incrementPercentU) * GetStepCount(percentRangeV, incrementPercentV)
  End Function

  <CategoryResource("TotalCalculations", False)>
  <DisplayNameResource("Face2Positions", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public ReadOnly Property SecondFacePositions As Integer
    Get
      Return Me._SecondFacePositions
    End Get
  End Property

  Private Sub SetFirstFacePositions()
    ' Ranges are recomputed from the current start and end here, so the range fields never need
    ' setting directly.
    Me._PercentRangeU0 = Me._EndPercentU0 - Me._StartPercentU0
    Me._PercentRangeV0 = Me._EndPercentV0 - Me._StartPercentV0
    Me._FirstFacePositions = GetFacePositionCount(Me._PercentRangeU0, Me._IncrementPercentU0, Me._PercentRangeV0,
                                                  Me._IncrementPercentV0)
    ' Distances pairs every position on face 1 with every position on face 2. For example, 36 by
    ' 36 gives 1296.
    Me._Distances = Me._FirstFacePositions*Me._SecondFacePositions
  End Sub

  Private Sub SetSecondFacePositions()
    Me._PercentRangeU1 = Me._EndPercentU1 - Me._StartPercentU1
    Me._PercentRangeV1 = Me._EndPercentV1 - Me._StartPercentV1
    Me._SecondFacePositions = GetFacePositionCount(Me._PercentRangeU1, Me._IncrementPercentU1, Me._PercentRangeV1,
                                                   Me._IncrementPercentV1)
    ' This is the same product as in SetFirstFacePositions, so Distances stays consistent
    ' whichever face changed last.
    Me._Distances = Me._FirstFacePositions*Me._SecondFacePositions
  End Sub

  <CategoryResource("TotalCalculations", False)>
  <DisplayNameResource("NumberOfDistances", False)>
  <RefreshProperties(System.ComponentModel.RefreshProperties.All)>
  Public ReadOnly Property Distances As Integer
    Get
      Return Me._Distances
    End Get
  End Property
End Class
