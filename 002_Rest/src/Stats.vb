' Shared numeric helpers over Double arrays: totals, mean, sample standard deviation and standard
' error, minimum and maximum, a least-squares line fit, outlier replacement, slicing a 2-D array,
' two's-complement bytes and linear rescaling. Sum, SumSquares, Average, BasicStats and StdDev all
' take their totals from GenerateAggregates, one pass accumulating the sum and the sum of squares.
' Most routines treat arrays as zero-based and count them as UBound + 1. LineOfBestFit wraps
' LineOfBestFitEx, which throws InvalidLineOfBestFitException when the x values give no usable
' gradient.
Imports System

Public Class Stats

    ''' <summary>
    ''' Message returns the text passed to the constructor, so the reason given by LineOfBestFitEx
    ''' reaches callers.
    ''' </summary>
    Public Class InvalidLineOfBestFitException : Inherits Exception
        Private ReadOnly _Message As String
        Public Sub New(ByVal Message As String)
            _Message = Message
        End Sub
        Public Overrides ReadOnly Property Message() As String
            Get
                Return _Message
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Returns the mean and the sample standard deviation (n − 1 divisor). For 2, 4, 6: sum 12, sum
    ''' of squares 56, variance (3·56 − 144)/(3·2) = 4, so Mean 4 and StdDev 2. With one value
    ''' StdDev is 0; with an empty array the mean is 0/0, which is NaN.
    ''' </summary>
    Public Shared Sub BasicStats(ByVal Population() As Double, _
            ByRef Mean As Double, ByRef StdDev As Double)
        Dim numberOfPoints As Integer = UBound(Population) + 1
        Dim Sum As Double
        Dim sumSq As Double
        GenerateAggregates(Population, Sum, sumSq)
        Mean = Sum / numberOfPoints
        'if we have enough values then calculate the variance
        If numberOfPoints >= 2 Then
            Dim Variance As Double = ((numberOfPoints * sumSq - Sum * Sum) / (numberOfPoints * (numberOfPoints - 1)))
            'account for -ve rounding errors
            If Variance < 0 Then Variance = 0
            'if we have a valid variance return the standard deviation
            StdDev = Math.Sqrt(Variance)
        Else
            StdDev = 0
        End If
    End Sub

    ''' <summary>
    ''' The ByRef outputs are reset first, so earlier contents of the caller's variables don't leak
    ''' into the totals.
    ''' </summary>
    Private Shared Sub GenerateAggregates(ByVal Population() As Double, _
            ByRef Sum As Double, ByRef SumSq As Double)
        Sum = 0
        SumSq = 0
        Dim count As Integer
        For count = 0 To UBound(Population)
            Sum += Population(count)
            SumSq += Population(count) * Population(count)
        Next
    End Sub

    Public Shared Function Sum(ByRef Values() As Double) As Double
        Dim sumsq As Double
        Sum = 0
        ' Sum is the function's own return variable, passed ByRef so the total lands directly in
        ' the result.
        GenerateAggregates(Values, Sum, sumsq)
    End Function

    Public Shared Function SumSquares(ByRef Values() As Double) As Double
        Dim Sum As Double
        Dim sumsq As Double
        Sum = 0
        GenerateAggregates(Values, Sum, sumsq)
        SumSquares = sumsq
    End Function

    Public Shared Function Average(ByRef Values() As Double) As Double
        Dim Sum As Double
        Dim sumsq As Double
        Sum = 0
        GenerateAggregates(Values, Sum, sumsq)
        ' An empty array gives 0/0, which is NaN.
        Average = Sum / (UBound(Values) + 1)
    End Function

    Public Shared Function StdDev(ByRef Values() As Double) As Double
        Dim numberOfPoints As Integer = UBound(Values) + 1
        Dim Variance As Double
        Dim Sum As Double
        Dim sumSq As Double
        GenerateAggregates(Values, Sum, sumSq)
        ' With a single value this is 0/0; NaN fails the test below, so the result is 0, as in
        ' BasicStats.
        Variance = ((numberOfPoints * sumSq - Sum * Sum) / (numberOfPoints * (numberOfPoints - 1)))
        If Variance >= 0 Then
            StdDev = Math.Sqrt(Variance)
        Else
            StdDev = 0.0#
        End If
    End Function

    Public Shared Function Minimum(ByRef a() As Double) As Double
        Minimum = a(LBound(a))
        Dim i As Integer
        For i = LBound(a) To UBound(a)
            If Minimum > a(i) Then Minimum = a(i)
        Next
    End Function

    Public Shared Function Maximum(ByRef a() As Double) As Double
        Maximum = a(LBound(a))
        Dim i As Integer
        For i = LBound(a) To UBound(a)
            If Maximum < a(i) Then Maximum = a(i)
        Next
    End Function

    Public Shared Function LineOfBestFit(ByRef InKnownXs() As Double, _
            ByRef InKnownYs() As Double, ByRef M As Double, ByRef B As Double, _
            ByRef RValue As Double) As Boolean

        Dim SXX, SXY, MeanX, MeanY, SSE As Double
        Return LineOfBestFitEx(InKnownXs, InKnownYs, M, B, RValue, SXX, SXY, MeanX, MeanY, SSE)

    End Function

    ''' <summary>
    ''' Returns False without touching the outputs when the arrays differ in length or hold fewer
    ''' than two points; the outputs are set only after every check passes.
    ''' </summary>
    Public Shared Function LineOfBestFitEx(ByRef InKnownXs() As Double, _
            ByRef InKnownYs() As Double, ByRef M As Double, ByRef B As Double, _
            ByRef RValue As Double, ByRef SXX As Double, ByRef SXY As Double, _
            ByRef MeanX As Double, ByRef MeanY As Double, ByRef SSE As Double) As Boolean
        Dim dblX, dblY, dblSXX, dblSXY, dblSSE, dblXX, dblYY, DET As Double
        Dim intI, intN As Integer
        'see the renderman workbook

        'we must have two equal sized array
        If UBound(InKnownXs) <> UBound(InKnownYs) Then Return False
        'and we must have more than 0 points
        If UBound(InKnownXs) <= 0 Then Return False

        intN = UBound(InKnownXs) + 1

        Dim SumXY As Double = 0
        Dim SumX As Double = 0
        Dim SumY As Double = 0
        Dim SumXX As Double = 0
        Dim SumYY As Double = 0

        For intI = 0 To intN - 1
            SumXY += InKnownXs(intI) * InKnownYs(intI)
        Next

        For intI = 0 To intN - 1
            SumX += InKnownXs(intI)
        Next

        For intI = 0 To intN - 1
            SumY += InKnownYs(intI)
        Next

        For intI = 0 To intN - 1
            SumXX += InKnownXs(intI) * InKnownXs(intI)
        Next

        For intI = 0 To intN - 1
            SumYY += InKnownYs(intI) * InKnownYs(intI)
        Next

        dblX = SumX / intN
        dblY = SumY / intN

        dblSXY = 0
        For intI = 0 To intN - 1
            dblSXY += (InKnownXs(intI) - dblX) * (InKnownYs(intI) - dblY)
        Next

        dblSXX = 0
        For intI = 0 To intN - 1
            dblSXX += (InKnownXs(intI) - dblX) ^ 2
        Next

        ' DET is n·Σx² − (Σx)², zero when every x is the same, e.g. x = 1, 1 gives 2·2 − 4 = 0, so
        ' a vertical line throws rather than dividing by zero.
        DET = intN * SumXX - SumX ^ 2
        'Issue a warning if SXX is zero
        If Math.Round(DET, 5) = 0 Then Throw New InvalidLineOfBestFitException("Gradient")

        ' For (1,2), (2,4), (3,6): n 3, Σx 6, Σy 12, Σxy 28, Σx² 14, DET 6, M = (84 − 72)/6 = 2,
        ' and B = mean y 4 − 2·mean x 2 = 0.
        M = (intN * SumXY - SumX * SumY) / DET
        B = dblY - M * dblX

        ' SumXX is reused here as the residual sum of squares against the fitted line.
        SumXX = 0
        For intI = 0 To intN - 1
            dblXX = M * InKnownXs(intI) + B
            SumXX += ((InKnownYs(intI) - dblXX) ^ 2)
        Next

        dblSSE = SumXX

        ' Total sum of squares of y about its mean; RValue is the square root of 1 − SSE over this
        ' total, or 0 when y is constant and −1 when the ratio exceeds 1.
        dblYY = SumYY - SumY ^ 2 / intN
        'If SXX is 0 and SYY is too then SXY must be 0
        If Math.Round(dblYY, 4) = 0 Then
            RValue = 0
        Else
            RValue = 1 - dblSSE / dblYY
            If RValue >= 0 Then
                RValue = Math.Sqrt(RValue)
            Else
                RValue = -1
            End If
        End If

        'No need to test the accuracy of the LOBF when we have two points
        '(because a line joining two points needn't have integer gradient)
        If UBound(InKnownXs) + 1 > 2 And Math.Round(dblSXX, 3) <> 0 Then
            'try to catch rounding errors
            If Math.Abs((dblSXY / dblSXX) - M) >= 0.0001 Then
                ' Cross-check: the gradient from centered sums, SXY/SXX, must agree with M within
                ' 0.0001.
                Throw New InvalidLineOfBestFitException("Gradient inaccuracy error.")
            End If
        End If

        SXX = dblSXX
        SXY = dblSXY
        SSE = dblSSE
        MeanX = dblX
        MeanY = dblY

        Return True
    End Function

    ''' <summary>
    ''' Int rounds toward negative infinity, so Floor(−2.5) is −3.
    ''' </summary>
    Public Shared Function Floor(ByVal Value As Double) As Integer
        Return CInt(Int(Value))
    End Function

    ''' <summary>
    ''' Negating around Int rounds up, e.g. Ceiling(2.5) is −Int(−2.5) = 3.
    ''' </summary>
    Public Shared Function Ceiling(ByVal Value As Double) As Integer
        Return CInt(-Int(-Value))
    End Function

    ''' <summary>
    ''' Replaces each value outside mean ± 2 standard deviations with the mean of the values inside
    ''' that band and copies the rest unchanged; a single value has zero spread and is kept as is.
    ''' </summary>
    Public Shared Function CancelOutliers(ByVal InArray() As Double) As Double()
        Dim dblSigma As Double
        Dim dblMean As Double
        Dim dblUpper As Double
        Dim dblLower As Double
        Dim intValidPoints As Integer
        Dim intCount As Integer

        Dim intNoOfPoints As Integer = UBound(InArray) + 1

        If intNoOfPoints < 2 Then
            dblSigma = 0
            dblMean = InArray(0)
        Else
            dblSigma = StdDev(InArray)
            dblMean = Average(InArray)
        End If

        dblUpper = dblMean + dblSigma * 2
        dblLower = dblMean - dblSigma * 2

        Dim dblAdjMean As Double = 0
        Dim dblNew() As Double

        ' Flags each position, −1 for an outlier and 0 for a kept value, read back when building
        ' the result.
        Dim arrayNA(intNoOfPoints - 1) As Double

        For intCount = 0 To intNoOfPoints - 1
            If (InArray(intCount) < dblLower Or (InArray(intCount) > dblUpper)) Then
                arrayNA(intCount) = -1
            Else
                arrayNA(intCount) = 0
                dblAdjMean += InArray(intCount)
                intValidPoints += 1
            End If

        Next

        dblAdjMean = dblAdjMean / intValidPoints


        ReDim dblNew(intNoOfPoints - 1)
        For intCount = 0 To intNoOfPoints - 1
            If arrayNA(intCount) <> 0 Then
                dblNew(intCount) = dblAdjMean
            Else
                dblNew(intCount) = InArray(intCount)
            End If
        Next

        Return dblNew
    End Function

    ''' <summary>
    ''' Dimension 1 returns the column at OtherDimIndex with the first index varying, Dimension 2
    ''' the row at OtherDimIndex; the result has UBound of that dimension plus one elements.
    ''' </summary>
    Public Shared Function SliceArray(ByVal InArray(,) As Double, _
            ByVal Dimension As Integer, ByVal OtherDimIndex As Integer) _
            As Double()
        If Dimension < 1 Or Dimension > 2 Then Throw New Exception("Invalid Dimension")

        Dim intCount As Integer

        Dim retArray(UBound(InArray, Dimension)) As Double

        If Dimension = 1 Then
            For intCount = 0 To UBound(InArray, Dimension)
                retArray(intCount) = InArray(intCount, OtherDimIndex)
            Next
        ElseIf Dimension = 2 Then
            For intCount = 0 To UBound(InArray, Dimension)
                retArray(intCount) = InArray(OtherDimIndex, intCount)
            Next
        End If

        Return retArray
    End Function

    ''' <summary>
    ''' Encodes −127..128 as a byte: non-negative values pass through, negatives take Not of the
    ''' magnitude plus one, e.g. −5 → 00000101 → 11111010 → 11111011 = 251.
    ''' </summary>
    Public Shared Function TwosComplement(ByVal Value As Integer) As Byte
        If Value > &H80 Or Value < -&H7F Then Throw New Exception("Unable to calculate the complement of " & Value)

        Dim Complement As Byte
        If Value >= 0 Then
            Return CByte(Value)
        Else
            Complement = CByte(-Value)
            Complement = Not Complement
            Complement += 1
            Return Complement
        End If
    End Function

    ''' <summary>
    ''' Bytes up to 128 read as non-negative, so 128 round-trips with TwosComplement; larger ones
    ''' are negated back, e.g. 251 → Not gives 4 → plus one 5 → −5.
    ''' </summary>
    Public Shared Function FromTwosComplement(ByVal Value As Byte) As Integer
        If Value <= &H80 Then
            Return CInt(Value)
        Else
            Value = Not Value
            Value += 1
            Return CInt(-Value)
        End If
    End Function


    ''' <summary>
    ''' Maps From from the range From1..From2 onto To1..To2, e.g. 5 in 0..10 onto 100..200 gives 100
    ''' + 5·(100/10) = 150.
    ''' </summary>
    Public Shared Function LinearTransform(ByVal From As Double, ByVal From1 As Double, _
            ByVal From2 As Double, ByVal To1 As Double, ByVal To2 As Double) As Double
        Dim Span1 As Double = From2 - From1
        Dim Span2 As Double = To2 - To1

        Return To1 + (From - From1) * (Span2 / Span1)
    End Function

    ''' <summary>
    ''' Standard deviation divided by √n; an empty array gives 0, and one value gives 0 through
    ''' StdDev.
    ''' </summary>
    Public Shared Function StdError(ByRef Values() As Double) As Double
        Dim intN As Integer = UBound(Values) + 1
        If intN > 0 Then
            Return StdDev(Values) / Math.Sqrt(intN)
        Else
            Return 0
        End If
    End Function

End Class
