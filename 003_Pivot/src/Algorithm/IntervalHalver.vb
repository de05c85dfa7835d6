' Narrows a numeric range by repeated halving. Callers read Current, then call SelectTop or
' SelectBottom to keep the upper or lower half, and stop when AtEnd is true. The bounds are kept
' unrounded, while Current, Top and Bottom report them snapped to multiples of MinStep.
Namespace Algorithm

    Public Class IntervalHalver

        Dim _Bottom As Double, _Top As Double, _MinStep As Double
        Dim _Steps As Integer

        Sub New(ByVal Bottom As Double, ByVal Top As Double, ByVal MinStep As Double)
            _Bottom = Bottom
            _Top = Top
            _MinStep = MinStep
            _Steps = 0
        End Sub

        ReadOnly Property CurrentUnrounded() As Double
            Get
                Return (_Top + _Bottom) / 2
            End Get
        End Property

        ''' <summary>
        ''' Example: for the range 0 to 10 with MinStep 1, SelectTop leaves a midpoint of 7.5, which
        ''' Math.Round reports as 8 because it rounds halves to the even number.
        ''' </summary>
        ReadOnly Property Current() As Double
            Get
                Return System.Math.Round(Me.CurrentUnrounded / _MinStep) * _MinStep
            End Get
        End Property

        ReadOnly Property Top() As Double
            Get
                Return System.Math.Round(_Top / _MinStep) * _MinStep
            End Get
        End Property

        ReadOnly Property Bottom() As Double
            Get
                Return System.Math.Round(_Bottom / _MinStep) * _MinStep
            End Get
        End Property

        ReadOnly Property Steps() As Integer
            Get
                Return _Steps
            End Get
        End Property

        ''' <summary>
        ''' The width halves on each step, so 0 to 10 with MinStep 1 ends after four selections (10,
        ''' 5, 2.5, 1.25, 0.625).
        ''' </summary>
        Function AtEnd() As Boolean
            Return System.Math.Abs(_Top - _Bottom) < _MinStep
        End Function

        Sub SelectTop()
            _Bottom = Me.CurrentUnrounded
            _Steps += 1
        End Sub

        Sub SelectBottom()
            _Top = Me.CurrentUnrounded
            _Steps += 1
        End Sub

    End Class

End Namespace
