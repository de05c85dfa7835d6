''' <summary>
''' Builds three display grids from a GenesResults, once, in the constructor: a per-gene summary
''' table, sentences interpreting each target gene, and a one-row overview of the iteration count. A
''' gene counts as significant when its p-value from PValueControlsSamplesRandom is compared against
''' Alpha5Percent. Its direction comes from whether its normalised expression lies below or above 1.
''' Expression values and ranges are shown to three decimals through FormatExpression.
''' Standard-error and 95% ranges are read from GenesResults.FrequencyValue at fixed quantiles.
''' </summary>
Public Class ExpressionResults
    Public ReadOnly Summary As ResultGrid
    Public ReadOnly Interpretation As ResultGrid
    Public ReadOnly Overview As ResultGrid
    Public ReadOnly GenesResults As GenesResults
    ''' <summary>
    ''' When True, reference genes get no statistics in the summary, since their normalised
    ''' expression cannot give a range.
    ''' </summary>
    Private _Normalised As Boolean

    Public Sub New(ByVal GenesResults As GenesResults, ByVal Normalised As Boolean)
        Me.GenesResults = GenesResults
        _Normalised = Normalised

        ' The Generate functions read GenesResults and _Normalised, so both must be assigned
        ' before these calls.
        Summary = GenerateSummary()
        Interpretation = GenerateInterpretation()
        Overview = GenerateOverview()
    End Sub

    ''' <summary>
    ''' Returns "low - high" from the expression values at the two standard-error quantiles.
    ''' </summary>
    Private Function GeneStandardErrorRange(ByVal Gene As Gene) As String
        ' The 15.9% and 84.1% quantiles bracket the central 68.2%, about one standard error either
        ' side under a normal distribution.
        Return FormatExpression(GenesResults.FrequencyValue(Gene, Rest.GenesResults.CriticalLowerStdError)) & " - " & FormatExpression(GenesResults.FrequencyValue(Gene, Rest.GenesResults.CriticalUpperStdError))
    End Function

    Private Function GenerateOverview() As ResultGrid
        Dim grid As New ResultGrid( _
            New ResultGrid.Column( _
            "Parameter", 115, HorizontalAlignment.Left, Nothing, 1), _
            New ResultGrid.Column( _
            "Value", 50, HorizontalAlignment.Right, Nothing, 1))

        grid.AddData("Parameter", "Iterations")
        ' The iteration count comes from Globals when the grid is built, not from GenesResults.
        grid.AddData("Value", Globals.GetIterations)
        grid.SaveRow()

        Return grid
    End Function

    Private Function GenerateSummary() As ResultGrid
        Dim grid As New ResultGrid( _
            New ResultGrid.Column( _
            "Gene", 115, HorizontalAlignment.Left, Nothing, 1), _
            New ResultGrid.Column( _
            "Type", 50, HorizontalAlignment.Left, Nothing, 1), _
            New ResultGrid.Column( _
            "Reaction Efficiency", 115, HorizontalAlignment.Right, Nothing, 1), _
            New ResultGrid.Column( _
            "Expression", 80, HorizontalAlignment.Right, AddressOf FormatExpression, 1), _
            New ResultGrid.Column( _
            "Std. Error", 100, HorizontalAlignment.Right, Nothing, 1), _
            New ResultGrid.Column( _
            "95% C.I.", 100, HorizontalAlignment.Right, Nothing, 1), _
            New ResultGrid.Column( _
            "P(H1)", 60, HorizontalAlignment.Right, Nothing, 1), _
            New ResultGrid.Column( _
            "Result", 60, HorizontalAlignment.Left, Nothing, 1))

        ' Only genes in NonEmpty get a row.
        For Each gene As Gene In GenesResults.Genes.NonEmpty
            grid.AddData("Gene", gene.Name)
            grid.AddData("Type", IIf(gene.Reference, "REF", "TRG"))
            ' "0.0###" keeps one to four decimals, for example 1 becomes "1.0" and 0.912345
            ' becomes "0.9123".
            grid.AddData("Reaction Efficiency", Format(gene.ReactionEfficiency, "0.0###"))

            Dim normFactor As Double = GenesResults.NormFactor
            Dim expression As Double = gene.Expression(normFactor)
            grid.AddData("Expression", FormatExpression(expression))

            ' Find Std Error and 95% confidence range (can't use normalised expression for that)
            If Not (gene.Reference And _Normalised) Then
                grid.AddData("Std. Error", GeneStandardErrorRange(gene))

                Dim min As Double = GenesResults.FrequencyValue(gene, Rest.GenesResults.CriticalLower95)
                Dim max As Double = GenesResults.FrequencyValue(gene, Rest.GenesResults.CriticalUpper95)

                grid.AddData("95% C.I.", FormatExpression(min) & " - " & FormatExpression(max))

                ' The same p-value drives both the P(H1) figure and the UP/DOWN result.
                Dim pvalue As Double = GenesResults.PValueControlsSamplesRandom(gene)

                ' Three decimals, for example 0.0312 shows as "0.031".
                grid.AddData("P(H1)", Format(pvalue, "0.000"))
                grid.AddData("Result", BriefDescription(gene, pvalue))
            End If
            grid.SaveRow()
        Next

        Return grid
    End Function

    Private Function BriefDescription(ByVal Gene As Gene, ByVal PValue As Double) As String
        ' Strictly below the threshold counts as significant. A significant gene with expression
        ' exactly 1 reads "UP".
        If (PValue < Rest.GenesResults.Alpha5Percent) Then
            If Gene.Expression(GenesResults.NormFactor) < 1 Then
                Return "DOWN"
            Else
                Return "UP"
            End If
        Else
            Return ""
        End If
    End Function

    Private Function ExtendedDescriptionMean(ByVal Gene As Gene, ByVal PValue As Double) As String
        ' Returns empty only when the p-value exceeds Alpha5Percent, so a value equal to it still
        ' gets a sentence. An expression of exactly 1 is called "DOWN" here.
        If (PValue > Rest.GenesResults.Alpha5Percent) Then
            Return ""
        End If

        Dim modestr As String = IIf(Gene.Expression(GenesResults.NormFactor) > 1, "UP", "DOWN")

        Return String.Format("{0} is {1}-regulated in sample group (in comparison to control group) by a mean factor of {2} (S.E. range is {3}).", Gene.Name, modestr, FormatExpression(Gene.Expression(GenesResults.NormFactor)), GeneStandardErrorRange(Gene))
    End Function

    Private Function ExtendedDescriptionHypothesis(ByVal Gene As Gene, ByVal PValue As Double) As String
        ' For example, a p-value above the threshold yields "X sample group is not different to
        ' control group. P(H1)=0.210".
        Return String.Format("{0} sample group is {1}different to control group. P(H1)={2}", Gene.Name, IIf(PValue > Rest.GenesResults.Alpha5Percent, "not ", ""), Format(PValue, "0.000"))
    End Function

    Private Function GenerateInterpretation() As ResultGrid
        Dim grid As New ResultGrid( _
            New ResultGrid.Column( _
            "Interpretation", 115, HorizontalAlignment.Left, Nothing, 8))

        For Each gene As Gene In GenesResults.Genes.NonEmpty
            ' Reference genes get no interpretation lines.
            If Not gene.Reference Then
                Dim pvalue As Double = GenesResults.PValueControlsSamplesRandom(gene)

                Dim mean As String = ExtendedDescriptionMean(gene, pvalue)

                ' The mean sentence appears only for significant genes, whereas the hypothesis
                ' sentence is always added.
                If (mean <> "") Then
                    grid.AddData("Interpretation", mean)
                    grid.SaveRow()
                End If

                grid.AddData("Interpretation", ExtendedDescriptionHypothesis(gene, pvalue))
                grid.SaveRow()

                ' an empty line after each target gene
                grid.SaveRow()
            End If
        Next

        Return grid
    End Function

    ''' <summary>
    ''' The parameter is untyped, so any numeric value is accepted. For example, 1.23456 is shown as
    ''' "1.235".
    ''' </summary>
    Private Function FormatExpression(ByVal Expression) As String
        Return FormatNumber(Expression, 3)
    End Function

    ''' <summary>
    ''' Expects a Double array, and only its first two elements are used as the range ends.
    ''' </summary>
    Private Function FormatExpressionRange(ByVal Expressions As Object) As String
        Dim range As Double() = CType(Expressions, Double())

        Return FormatExpression(range(0)) & " - " & FormatExpression(range(1))
    End Function

End Class
