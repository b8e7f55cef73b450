''' <summary>
''' Coordinate dimension layouts: pair or triplet, each plain, lettered or stacked, plus Custom.
''' </summary>
Public Enum CoordinateDimensionFormat
  [Custom] = -1
  Pair = 0
  PairLettered = 1
  PairStacked = 2
  Triplet = 3
  TripletLettered = 4
  TripletStacked = 5
End Enum
