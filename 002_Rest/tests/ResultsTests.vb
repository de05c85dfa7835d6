' R3, R5, R8: efficiencies, the expression model and the results.
Public Class ResultsTests

    <Fact>
    Public Sub StandardCurveOfKnownSlopeGivesItsEfficiency()
        Dim Item As New Gene("A", Globals.RESTMode.REST_Standard)
        Item.UserEfficiency = 0.8
        ' With no standard data there is no curve.
        Assert.False(Item.CalculatedReactionEfficiencyValid())
        Dim Concentrations() As Double = {1, 10, 100, 1000}
        For Row As Integer = 1 To 4
            Item.StandardConcentrations.Add(Row, Concentrations(Row - 1))
            ' Cp = 30 - 3.321928 x log10(concentration), a slope of -3.321928, so the calculated
            ' efficiency is 1.
            Item.StandardCps.Add(Row, 30 - 3.321928 * Math.Log10(Concentrations(Row - 1)))
        Next
        Assert.True(Item.CalculatedReactionEfficiencyValid())
        Assert.Equal(1.0, Item.CalculatedReactionEfficiency(), 4)
        ' Not chosen yet, so the user's 0.8 is used despite a valid fit.
        Assert.Equal(0.8, Item.ReactionEfficiency())
        Item.UseCalculatedEfficiency = True
        Assert.Equal(1.0, Item.ReactionEfficiency(), 4)
        Assert.Equal(2.0, Item.Amplification(), 4)
        ' One zero concentration voids the whole curve, and the chosen calculation falls back to
        ' 0.8.
        Item.StandardConcentrations.Add(5, 0)
        Item.StandardCps.Add(5, 25)
        Assert.False(Item.CalculatedReactionEfficiencyValid())
        Assert.Equal(0.8, Item.ReactionEfficiency())

        ' Equal concentrations give no fit.
        Dim Equal As New Gene("B", Globals.RESTMode.REST_Standard)
        Equal.UseCalculatedEfficiency = True
        For Row As Integer = 1 To 3
            ' Every concentration is 10, so every x is log10(10) = 1 and no line can be fitted.
            ' The user efficiency was never set, so the result is 0.
            Equal.StandardConcentrations.Add(Row, 10)
            Equal.StandardCps.Add(Row, 20 + Row)
        Next
        Assert.False(Equal.CalculatedReactionEfficiencyValid())
        Assert.Equal(0.0, Equal.ReactionEfficiency())
    End Sub

    <Fact>
    Public Sub RgEfficiencyFollowsTheAmplifications()
        Dim Item As New Gene("A", Globals.RESTMode.REST_RG)
        ' No amplifications give efficiency 0 and amplification 2.
        Assert.Equal(0.0, Item.ReactionEfficiency())
        Assert.Equal(2.0, Item.Amplification())
        Item.RGControlAmps.Add(1, 1.9)
        Item.RGSampleAmps.Add(1, 1.7)
        ' (1.9 + 1.7) / 2 - 1 = 0.8.
        Assert.Equal(0.8, Item.ReactionEfficiency(), 10)
        Assert.Equal(1.8, Item.Amplification(), 10)
    End Sub

    <Fact>
    Public Sub KnownDataSetGivesTheModelRatioAndAClearP()
        Dim Genes As Genes = TestHost.KnownGenes()
        Dim Target As Gene = Genes(1)
        ' The reference gene is the same in both groups, giving a norm factor of 1. The target is
        ' two cycles lower, so 2 ^ 2 = 4.
        Assert.Equal(1.0, Genes.Results.NormFactor, 6)
        Assert.Equal(4.0, Target.Expression(Genes.Results.NormFactor), 6)
        Assert.Equal(4.0, Target.IntermediateConcentrationSpecific(1, 1), 6)
        Assert.True(Genes.Results.PValueControlsSamplesRandom(Target) < 0.05)

        Dim Same As Genes = TestHost.KnownGenes()
        For Row As Integer = 1 To 6
            ' Overwriting each sample Cp with its control Cp makes the groups identical: ratio 1
            ' and no significant p.
            Same(1).SampleCps.Add(Row, Same(1).ControlCps.Item(Row))
        Next
        Assert.Equal(1.0, Same(1).Expression(Same.Results.NormFactor), 6)
        Assert.True(Same.Results.PValueControlsSamplesRandom(Same(1)) > 0.05)
    End Sub

    <Fact>
    Public Sub IncompleteDataIsWarned()
        Dim Genes As Genes = TestHost.KnownGenes()
        Dim Message As String = ""
        Assert.False(Genes.HasWarnings(Message))
        Assert.True(Genes.CompleteDataset())
        ' A standard Cp in a row past the concentrations' list.
        Genes(1).StandardCps.Add(60, 30)
        Assert.True(Genes.HasWarnings(Message))
        Assert.Contains("must have matching Cp", Message)
        Assert.False(Genes(1).CalculatedReactionEfficiencyValid())
        Genes(1).StandardCps.Remove(60)
        Assert.False(Genes(1).StandardCps.RowExists(60))
        ' One sample Cp fewer makes the data set incomplete.
        Genes(1).SampleCps.Remove(6)
        Assert.True(Genes.HasWarnings(Message))
        Assert.Contains("Cannot generate results", Message)
        Assert.False(Genes.CompleteDataset())
        ' A gene list with no genes also has warnings.
        Assert.True(New Genes(Globals.RESTMode.REST_Standard).HasWarnings(Message))
    End Sub

    <Fact>
    Public Sub ResultsTabTableHoldsTheResults()
        Dim Grid As New FlexCell.Grid
        Call New TableRenderer(TestHost.KnownGenes(), Grid).Render()
        Dim Texts As New List(Of String)
        For Row As Integer = 0 To Grid.Rows - 1
            For Col As Integer = 0 To Grid.Cols - 1
                Texts.Add(Grid.Cell(Row, Col).Text)
            Next
        Next
        Assert.Equal("Relative Expression Results", Grid.Cell(1, 1).Text)
        Assert.Contains("Non-Normalised Results", Texts)
        Assert.Contains("TRG", Texts)
        Assert.Contains("UP", Texts)
        ' The results table is read-only.
        Assert.True(Grid.Locked)
    End Sub

End Class
