' Shared helpers return random integers from the Visual Basic Rnd generator, either plain or
' weighted over a few values.
Imports System

Public Class cMath

  ''' <summary>
  ''' Rnd stays below 1, so the result runs from iMin to iMax inclusive; 0 to 100 gives 101 values.
  ''' </summary>
  Public Shared Function RandomInt(ByVal iMin As Integer, ByVal iMax As Integer) As Integer
    Dim i As Integer = CInt(Int((Rnd(7) * (1 + iMax - iMin))))
    i += iMin
    If i > iMax Then i = iMax
    Return i
  End Function

  Public Shared Function RandomPercent() As Integer
    Return RandomInt(0, 100)
  End Function

  ''' <summary>
  ''' Subtracts weights from a 0 to 100 roll until it reaches zero or below, and the number of
  ''' weights used picks the value. With weights {30,70}, a roll of 45 leaves 15 and then -55,
  ''' giving iMin+1.
  ''' </summary>
  Public Shared Function RandomIntWeightedArray(ByVal iMin As Integer, ByVal iMax As Integer, ByVal iWeights() As Integer) As Integer
    Dim iRand As Integer = RandomPercent
    Dim i As Integer = 0
    Do
      iRand -= iWeights(i)
      i += 1
    Loop While iRand > 0

    ' A roll past the weights for the range gives iMax.
    Return Math.Min(iMin + i - 1, iMax)
  End Function


  Public Shared Function RandomIntWeighted(ByVal iMin As Integer, ByVal iMax As Integer, ByVal iWeight0 As Integer, ByVal iWeight1 As Integer, Optional ByVal iWeight2 As Integer = 100, Optional ByVal iWeight3 As Integer = 100, Optional ByVal iWeight4 As Integer = 100) As Integer
    Dim iWeights() As Integer = {iWeight0, iWeight1, iWeight2, iWeight3, iWeight4}
    Return RandomIntWeightedArray(iMin, iMax, iWeights)
  End Function


End Class
