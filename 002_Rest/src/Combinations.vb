''' <summary>
''' Decimal counting helpers: Factorial multiplies 1 through Size (giving 1 when Size is 0 or
''' negative), and Permutations and Choose divide factorials, e.g. Choose(5, 2) = 120 / (2 * 6) =
''' 10.
''' </summary>
Public Class Combinations

  Public Shared Function Factorial(ByVal Size As Integer) As Decimal
    Dim i As Integer
    Dim Result As Decimal = 1
    For i = 1 To Size
      Result *= i
    Next
    Return Result
  End Function

  Public Shared Function Permutations(ByVal Size As Integer, ByVal ChooseLength As Integer) As Decimal
    Return Factorial(Size) / Factorial(Size - ChooseLength)
  End Function

  Public Shared Function Choose(ByVal Size As Integer, ByVal ChooseLength As Integer) As Decimal
    Return Factorial(Size) / (Factorial(ChooseLength) * Factorial(Size - ChooseLength))
  End Function

End Class
