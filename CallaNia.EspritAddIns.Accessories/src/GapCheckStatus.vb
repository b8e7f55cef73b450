' Outcomes of a gap check: still open, closed by intersection or by modification, or failed to
' close.
Option Explicit On
Option Strict On

Public Enum GapCheckStatus
  Open = 0
  ClosedByIntersection = 1
  ClosedByModification = 2
  FailedToClose = 3
End Enum
