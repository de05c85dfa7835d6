Option Explicit On 

Imports Pivot.Math
Imports Lists = Pivot.Lists

''' <summary>
''' Lazily computed results for a Genes collection. Every public read goes through UpdateResults, so
''' the first read after a change recomputes the norm factor, populations and P values together.
''' </summary>
Public Class GenesResults

    ''' <summary>
    ''' Starts True so the first read computes everything. FlagForUpdate sets it again whenever the
    ''' Genes collection raises GenesChanged.
    ''' </summary>
    Public DirtyFlag As Boolean = True

    ' This class is used to calculate P values of the null Hypothesis for genes
    ' It calculates the difference ( CP / SP ) for each possible combination of
    ' control and sample values. There are a total of (control-count x sample-count)
    ' possibilities which are then used to form a population.
    ' Amplification efficiencies can be provided to improve the calculation of the population for
    ' each gene. If the amplification efficiencies are not specified, then a default of two is used
    ' a = Amplification Efficiency
    ' CCRgene = mean control CP rows for the gene
    ' SCRgene = mean sample CP rows for the gene
    ' IC = CCRgene - SCRgene
    ' ND = Normalisation factor for difference IC
    ' OD = Observed difference
    ' IC = CCRgene - SCRgene
    ' OD = ( a ^ IC ) / ND
    ' Population = ( a ^ Ci - Sj ) / NI
    ' CPi = Control CP row i ( observation i )
    ' CPj = Sample CP row j ( observation j )
    ' ID = Normalisation factor for all elements in the gene expression prob distribution
    ' P Up Reg = Probability of not rejecting the hypothesis 'up-regulated does not equal to one'
    ' P One Reg = Probability of not rejecting the hypothesis 'up-regulated equals one'
    ' The probability of not rejecting the hypothesis up-regulated or a ratio of one
    '               Control Samples
    ' sample rows  |1x1 |1x2 2x1 2x2|
    ' control rows |1x1 1x2|2x1 2x2 |
    '            -----+---+---+-----+
    '          2    | C | C | C | S |
    ' Control    -----+---+---+-----+
    '          7    | C | S | S | S |
    ' Samples    -----+---+---+-----+
    '               2    7
    '             Sample
    ' Probability of a false positive = Frequency of C / Frequency of S
    ' Probability of a false negative = Frequency of S / Frequency of C
    ' Hence P Up Reg = Frequency of ( O <= 1 ) / Frequency of ( O >= 1 )
    ' P One Reg = Frequency of ( O = 1 ) / Frequency of ( O <> 1 )

    Public Event ResultsChanged(ByVal Sender As Object, ByVal e As EventArgs)

    ' Critical values and a standard error are used by teh report writer and to
    ' related to the standard normal distribution
    Const OneStandardDeviation As Double = 0.682
    ' Probability of rejecting Ha incorrectly
    Public Const Alpha5Percent As Double = 0.05
    Public Const CriticalMedian As Double = 0.5
    ' min and max taken from significance table (pg 160)
    Public Const CriticalMin As Double = 0
    Public Const CriticalMax As Double = 1
    ' 95% interval found in significance table
    Public Const CriticalUpper95 As Double = (1 - Alpha5Percent / 2)
    ''' <summary>
    ''' With Alpha5Percent at 0.05 the two bounds are 0.025 and 0.975.
    ''' </summary>
    Public Const CriticalLower95 As Double = Alpha5Percent / 2
    ' Mean is 0.5, there fore standard error diff between mean and 15.9%
    Public Const CriticalLowerStdError As Double = 0.5 - OneStandardDeviation / 2
    ''' <summary>
    ''' 0.5 - 0.682 / 2 = 0.159 and 0.5 + 0.341 = 0.841.
    ''' </summary>
    Public Const CriticalUpperStdError As Double = 0.5 + OneStandardDeviation / 2

    Private _Genes As Genes
    Private ReadOnly _Normalisation As Boolean
    ''' <summary>
    ''' Keyed by gene name, while populations and P values are keyed by the Gene object.
    ''' </summary>
    Private _GeneAmplifications As Hashtable ' Strores the average amplification per gene
    Private _NormFactor As Double
    Private _Populations As New Hashtable
    Private _PValues As Hashtable
    Private Random As New Random

    Public Sub New(ByVal Genes As Genes, ByVal Normalisation As Boolean)
        Me._Genes = Genes
        Me._Normalisation = Normalisation
        AddHandler Genes.GenesChanged, AddressOf FlagForUpdate
    End Sub

    ''' <summary>
    ''' Reading this may trigger the full randomisation run when results are dirty.
    ''' </summary>
    Public ReadOnly Property NormFactor() As Double
        Get
            UpdateResults()
            Return _NormFactor
        End Get
    End Property

    Private ReadOnly Property Populations() As Hashtable
        Get
            UpdateResults()
            Return _Populations
        End Get
    End Property

    ''' <summary>
    ''' A gene that is not in the collection gives Nothing, which CDbl turns into 0.
    ''' </summary>
    Public Function PValueControlsSamplesRandom(ByVal Gene As Gene) As Double
        Return CDbl(Me.PValues.Item(Gene))
    End Function

    Private ReadOnly Property PValues() As Hashtable
        Get
            UpdateResults()
            Return _PValues
        End Get
    End Property

    Public ReadOnly Property Genes() As Genes
        Get
            Return _Genes
        End Get
    End Property

    Private Function CalculateNormFactor() As Double
        Return CalculateNormFactorForGenes(Me.Genes)
    End Function

    ''' <summary>
    ''' Geometric mean of the housekeepers' values for one control/sample row pair; 2 and 8 give 4.
    ''' Returns 1 when normalisation is off or there are no housekeepers.
    ''' </summary>
    Private Function CalculateNormFactorByIndex(ByVal controlRow As Integer, ByVal sampleRow As Integer) As Double
        If Not Me._Normalisation Then Return 1
        Dim elements As New ArrayList
        Dim gene As Gene
        For Each gene In Me.Genes.Housekeepers
            elements.Add(gene.IntermediateConcentrationSpecific(controlRow, sampleRow))
        Next
        If elements.Count = 0 Then Return 1
        Return GeoMean(Lists.ToDoubleArray(elements))
    End Function

    ''' <summary>
    ''' Same as above, but over each housekeeper's whole-gene value.
    ''' </summary>
    Private Function CalculateNormFactorForGenes(ByVal SpecifiedGenes As Genes) As Double
        If Not Me._Normalisation Then Return 1
        Dim elements As New ArrayList
        Dim gene As Gene
        For Each gene In SpecifiedGenes.Housekeepers
            elements.Add(gene.IntermediateConcentration)
        Next
        If elements.Count = 0 Then Return 1
        Return GeoMean(Lists.ToDoubleArray(elements))
    End Function

    ''' <summary>
    ''' Linear interpolation in the sorted population, so Percentile must lie in 0..1. With 5
    ''' elements and 0.3 the position is 1.2, giving 0.8 x pop(1) + 0.2 x pop(2). The gene must be
    ''' non-empty, since empty genes get no population.
    ''' </summary>
    Public Function FrequencyValue(ByVal Gene As Gene, ByVal Percentile As Double) As Double
        Dim pop() As Double = CType(Me.Populations.Item(Gene), Double())
        Dim totalRange As Double = ((pop.Length - 1) * Percentile)
        Dim lowerElement As Integer = CInt(Math.Floor(totalRange))
        Dim lowerBias As Double = totalRange - Math.Floor(totalRange)
        ' Percentile 1 lands on the last element, and there is no next element to blend with.
        If lowerElement >= pop.Length - 1 Then Return pop(lowerElement)
        Return (pop(lowerElement) * (1 - lowerBias)) + (pop(lowerElement + 1) * lowerBias)
    End Function

    ''' <summary>
    ''' Relies on the population being sorted ascending, which CalculatePopulations guarantees.
    ''' </summary>
    Private Function FrequencyPercentile(ByVal Gene As Gene, ByVal Value As Double) As Double
        Dim pop() As Double = CType(Me.Populations.Item(Gene), Double())
        Return Lists.BinarySearch(pop, Value, True) / pop.Length
    End Function

    Public Function PValueGreaterThan(ByVal Gene As Gene, ByVal Value As Double) As Double
        Return (1 - FrequencyPercentile(Gene, Value))
    End Function

    Public Function PValueLessThan(ByVal Gene As Gene, ByVal Value As Double) As Double
        Return FrequencyPercentile(Gene, Value)
    End Function

    ''' <summary>
    ''' Half the gap between the two tail counts, scaled to the iteration count. With percentile 0.3
    ''' and 2000 iterations there are 600 below and 1400 above, so 400 are targeted and the result
    ''' is 0.2, roughly |0.5 - percentile|.
    ''' </summary>
    Public Function PValueDifferentTo(ByVal Gene As Gene, ByVal Value As Double) As Double
        Dim greaterThan, lessThan, targeted As Integer
        lessThan = CInt(FrequencyPercentile(Gene, Value) * CDbl(GetIterations()))
        greaterThan = CInt((1 - FrequencyPercentile(Gene, Value)) * CDbl(GetIterations()))
        targeted = CInt(Math.Abs(greaterThan - lessThan) / 2)
        Return targeted / GetIterations()
    End Function

    ''' <summary>
    ''' A ratio of exactly 1 is treated as up-regulated.
    ''' </summary>
    Public Function CIHypothesis(ByVal Gene As Gene) As Hypothesis
        If Gene.Reference Then Throw New Exception("Housekeepers can't be tested")

        If Gene.Expression(NormFactor) < 1 Then
            Return Hypotheses.CIDownRegulated
        Else
            Return Hypotheses.CIUpRegulated
        End If
    End Function

    ''' <summary>
    ''' Duplicate names among non-empty genes throw. The throw leaves DirtyFlag set, so every later
    ''' read throws again until the names differ.
    ''' </summary>
    Private Function StoreAmplifications() As Hashtable
        Dim geneamplification As New Hashtable
        Dim gene As Gene
        For Each gene In Me.Genes.NonEmpty()
            If Not geneamplification.Contains(gene.Name) Then
                geneamplification.Add(gene.Name, gene.Amplification)
            Else
                Throw New Exception("Gene names must be unique.")
            End If
        Next
        Return geneamplification
    End Function

    ''' <summary>
    ''' Randomisation test: counts how often a reshuffled ratio lies further from 1 than the
    ''' observed ratio. Genes never tested get a P value of 1.
    ''' </summary>
    Private Function CalculatePValues() As Hashtable
        Dim pvalues As New Hashtable

        ' calculate control-sample cp which are used to store the number
        ' of control sample cp values that are within the observed difference
        '
        ' control samples  | 1   2  |
        '            -----+-----+-----+
        '          1    |     |     |
        ' Control    -----+-----+-----+
        '          2    |     |     |
        ' Samples    -----+-----+-----+
        '
        ' genes-cons-sams contains the number of times this occurs, the P value
        ' for a gene is simply the value of this structure for that gene divided
        ' by the total number of samples used for finding the gense

        Dim actualNormFactor As Double = CalculateNormFactor()
        Dim genescount As New Hashtable ' the number of controls samples for that gene
        ' that are within the observed difference
        Dim genesrepeats As New Hashtable ' the number of times that a gene has been tested
        Dim gene As Gene
        For Each gene In Me.Genes
            genesrepeats.Add(gene, 0)
            genescount.Add(gene, 0)
        Next
        ' Iterate, choosing a random amount of samples from the control and sample lists
        Dim i As Integer
        For i = 1 To CInt(GetIterations())

            Dim randomGenes As Genes = Me.Genes.Randomise()

            ' Find the average of the amplification efficiencies and calculate the 
            ' observed difference
            ' For each iteration, what genes produce more extreme values?
            ' Record the number of times each does, and the number of times each gene is visited
            Dim G As Integer = 0
            Dim rg As Gene
            ' Position G in randomGenes must match position G in Me.Genes, because the result for
            ' the shuffled gene is credited to the real gene at the same index.
            For Each rg In randomGenes
                If Not (rg.IsEmpty) Then
                    Dim Amplification As Double = CDbl(_GeneAmplifications(rg.Name))
                    If rg.ControlCps.Count > 0 And rg.SampleCps.Count > 0 Then
                        Dim ID As Double = CalculateNormFactorForGenes(randomGenes)

                        Dim randomExp As Double = (Amplification ^ ((rg.AverageControlCp) - rg.AverageSampleCp)) / ID
                        ' Observed ratio of the real gene, normalised with the unshuffled
                        ' housekeepers.
                        Dim observedExp As Double = Me.Genes(G).Expression(actualNormFactor)

                        ' Comparing absolute logs makes the test two-sided. 0.25 counts as more
                        ' extreme than 2 because |ln 0.25| = 1.39 > |ln 2| = 0.69.
                        If Math.Abs(System.Math.Log(randomExp)) > Math.Abs(System.Math.Log(observedExp)) Then
                            genescount(Me.Genes(G)) += 1 ' count the number of control samples that are within the observed difference
                        End If
                        genesrepeats(Me.Genes(G)) += 1 ' keep track of the number of times this gene is visited
                    End If
                End If
                ' Advances for empty genes too, keeping the index aligned with Me.Genes.
                G += 1
            Next

        Next

        ' Iterate through all genes in the randomised set, recording the number of times a gene is 
        ' visited within the iterations. Store in genesrepeats
        ' genescount keeps track of the number of cs combinations that are more extreme than 
        ' the actual observed difference.
        ' dividing this number by the number of times that the gene is visited gives a probability of the 
        ' difference being more extreme than what is observed
        For Each gene In Me.Genes
            If genesrepeats(gene) > 0 Then
                pvalues.Add(gene, genescount(gene) / genesrepeats(gene))
            Else
                pvalues.Add(gene, 1)
            End If
        Next

        Return pvalues
    End Function

    ''' <summary>
    ''' True when the number of control x sample pairs is below the iteration count, e.g. 6 x 6 = 36
    ''' &lt; 2000, so every pair is enumerated instead of sampled. An Integer overflow in the
    ''' product falls back to sampling.
    ''' </summary>
    Private Function PossibilitiesLess(ByVal controlRows() As Integer, ByVal sampleRows() As Integer, ByVal Gene As Gene) As Boolean
        Try
            Dim total As Integer = controlRows.Length * sampleRows.Length
            Return (total < CDbl(GetIterations()))
        Catch ex As OverflowException
            Return False
        End Try

    End Function

    Private Function CalculatePopulations() As Hashtable
        Dim results As New Hashtable
        Dim gene As Gene
        For Each gene In Me.Genes.NonEmpty()
            Dim controlRows() As Integer = Me.Genes.GetRowsNoGapsForGene(Rest.Genes.RowType.Control, gene)
            Dim sampleRows() As Integer = Me.Genes.GetRowsNoGapsForGene(Rest.Genes.RowType.Sample, gene)
            Dim controlCps() As Double = gene.ControlCps.Items
            Dim sampleCps() As Double = gene.SampleCps.Items
            Dim [set]() As Double
            ' The array is sized from the CP counts but filled from the row lists, so each row
            ' list must be as long as its CP list.
            If PossibilitiesLess(controlRows, sampleRows, gene) Then
                ' Generate every possibility
                Dim possibilities As Integer = controlCps.Length * sampleCps.Length
                [set] = New Double(possibilities - 1) {}
                ' the population
                Dim position As Integer = 0
                Dim controlRow As Integer
                Dim sampleRow As Integer
                For Each controlRow In controlRows
                    For Each sampleRow In sampleRows
                        ' control, sample
                        [set](position) = (_GeneAmplifications(gene.Name) ^ (gene.ControlCps.Item(controlRow) - gene.SampleCps.Item(sampleRow))) / CalculateNormFactorByIndex(controlRow, sampleRow)
                        position += 1
                    Next
                Next
            Else
                ' Sampling draws GetIterations independent pairs with replacement.
                [set] = New Double(GetIterations() - 1) {}
                Dim control As Integer
                Dim sample As Integer
                Dim controlCp As Double
                Dim iteration As Integer
                Dim controlRow As Integer, sampleRow As Integer
                Dim sampleCp As Double
                For iteration = 0 To GetIterations() - 1
                    controlCp = Choose(controlCps, control)
                    sampleCp = Choose(sampleCps, sample)
                    ' Row numbers are one greater than the zero-based index into the Items arrays.
                    sampleRow = sample + 1
                    controlRow = control + 1
                    [set](iteration) = (CDbl(_GeneAmplifications(gene.Name)) ^ (controlCp - sampleCp)) / CalculateNormFactorByIndex(controlRow, sampleRow)
                Next
            End If

            ' FrequencyValue's interpolation and FrequencyPercentile's binary search both require
            ' this sort.
            Array.Sort([set])
            results.Add(gene, [set])
        Next
        Return results
    End Function

    Private Function Choose(ByVal Value As ArrayList) As Double
        Return CDbl(Value(Random.Next(0, Value.Count)))
    End Function

    ''' <summary>
    ''' Random.Next excludes its upper bound, so Index runs from 0 to Length - 1. Value must not be
    ''' empty.
    ''' </summary>
    Private Function Choose(ByVal Value() As Double, ByRef Index As Integer) As Double
        Index = Random.Next(0, Value.Length)
        Return Value(Index)
    End Function

    ''' <summary>
    ''' The calculations use the private Calculate functions and fields, never the NormFactor,
    ''' Populations or PValues properties. Those properties would re-enter this method while
    ''' DirtyFlag is still True.
    ''' </summary>
    Private Sub UpdateResults()
        If DirtyFlag = False Then Exit Sub
        ' store the amplifications to optimise other calculations
        Me._NormFactor = 0
        Me._Populations = New Hashtable
        Me._PValues = New Hashtable ' compare
        ' Amplifications must be stored first because populations and P values read them.
        Me._GeneAmplifications = StoreAmplifications()
        Me._NormFactor = CalculateNormFactor()
        Me._Populations = CalculatePopulations()
        Me._PValues = CalculatePValues() ' compare
        ' Cleared last, so an exception part way through leaves results dirty and the next read
        ' recomputes.
        Me.DirtyFlag = False
    End Sub

    ''' <summary>
    ''' Only marks results stale; the recalculation waits until the next read.
    ''' </summary>
    Public Sub FlagForUpdate(ByVal Sender As Object, ByVal e As EventArgs)
        Me.DirtyFlag = True
        OnResultsChanged()
    End Sub

    Protected Sub OnResultsChanged()
        RaiseEvent ResultsChanged(Me, New EventArgs)
    End Sub
End Class
