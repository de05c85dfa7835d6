' Shared bounds for efficiency (a warning range of 0 to 1 and an allowed range of 0 to 2) and for
' iteration counts (1000 to 10000, with 6000 as the time-warning threshold).
Option Strict On
Option Explicit On 
Module Constants


  Public Const MIN_EFFICIENCY_WARNING As Long = 0
  Public Const MAX_EFFICIENCY_WARNING As Long = 1

  Public Const MIN_EFFICIENCY_ALLOWED As Long = 0
  Public Const MAX_EFFICIENCY_ALLOWED As Long = 2

  Public Const MIN_ITERATIONS As Long = 1000
  Public Const MAX_ITERATIONS As Long = 10000
  Public Const ITERATIONS_TIME_WARNING As Long = 6000

End Module
