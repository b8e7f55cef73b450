Public Enum ProfileThreadingPassesEndMode
  FullLength
  SameAsFirstPass
End Enum

''' <summary>
''' Below-centre kinds are negative and above-centre kinds positive; face kinds start at 3.
''' </summary>
Public Enum ProfileThreadingWorkType
    ODBelowCenter = -2
    IDBelowCenter = -1
    IDAboveCenter = 1
    ODAboveCenter = 2
    Face = 3
    BackFace = 4
    ' The names the feature recognition uses for the same work types.
    OutsideToothLine = ODAboveCenter
    InsideToothLine = IDAboveCenter
    OutsideToothLineReversed = ODBelowCenter
    InsideToothLineReversed = IDBelowCenter
End Enum
