''' <summary>
''' One gene: its Cp (or take-off) values for the control and sample groups, its standard curve
''' or RG amplifications, and the reaction efficiency that they give. Any change raises
''' GeneChanged.
''' </summary>
Public Class Gene

    ''' <summary>
    ''' Raised by the property setters only when a value actually differs, and relayed from every
    ''' list's ListChanged through OnGeneChanged, so one handler sees both scalar and list edits.
    ''' </summary>
    Public Event GeneChanged()

    Private _Name As String
    ''' <summary>
    ''' Fixed at construction. It picks the path in ReactionEfficiency: the RG amplifications, or
    ''' the standard curve and the user's value.
    ''' </summary>
    Private ReadOnly _Mode As Globals.RESTMode
    Private _Reference As Boolean
    ''' <summary>
    ''' Used whenever the calculated efficiency is not chosen, or is chosen but cannot be fitted.
    ''' Its default of 0 later turns into an amplification of 2.
    ''' </summary>
    Private _UserEfficiency As Double
    Private _UseCalculatedEfficiency As Boolean

    ''' <summary>
    ''' The lists are ReadOnly and are filled in place (loading and Clone use CopyTo). The
    ''' ListChanged handlers hooked in the constructor therefore stay attached for the gene's whole
    ''' life.
    ''' </summary>
    Public ReadOnly ControlCps As New RestList
    Public ReadOnly SampleCps As New RestList
    Public ReadOnly StandardCps As New RestList
    Public ReadOnly StandardConcentrations As New RestList
    Public ReadOnly RGControlAmps As New RestList
    Public ReadOnly RGSampleAmps As New RestList

    Public Sub New(ByVal Name As String, ByVal Mode As Globals.RESTMode)
        _Name = Name
        _Mode = Mode
        ' Hooks every list at once, so a later Add or Remove on any of them raises GeneChanged.
        For Each List As RestList In Lists()
            AddHandler List.ListChanged, AddressOf OnGeneChanged
        Next
    End Sub

    ''' <summary>
    ''' Chains to the first constructor so the list handlers exist before the lists are filled.
    ''' Fields are set directly, and no outside handler can be attached yet, so loading raises
    ''' nothing that anyone hears.
    ''' </summary>
    Public Sub New(ByVal Xml As Pivot.Xml.Node, ByVal Mode As Globals.RESTMode)
        Me.New(Xml.ChildValue("Name").AsString, Mode)
        _Reference = Xml.ChildValue("Reference").AsBoolean
        _UserEfficiency = Xml.ChildValue("UserEfficiency").AsDouble
        _UseCalculatedEfficiency = Xml.ChildValue("UseCalculatedEfficiency").AsBoolean
        Dim Names() As String = ListNames()
        Dim Targets() As RestList = Lists()
        For Index As Integer = 0 To Names.Length - 1
            Dim ListNode As Pivot.Xml.Node = Xml.Child(Names(Index))
            ' A missing element leaves that list empty rather than failing, so files without, for
            ' example, the RG lists still load.
            If ListNode IsNot Nothing Then
                Dim Source As New RestList(ListNode)
                Source.CopyTo(Targets(Index))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The order must match ListNames position for position. The Xml constructor and WriteXml pair
    ''' the two arrays by index, and Clone pairs two genes' Lists the same way. A new list must go
    ''' into both arrays at the same place.
    ''' </summary>
    Private Function Lists() As RestList()
        Return New RestList() {ControlCps, SampleCps, StandardCps, StandardConcentrations, RGControlAmps, RGSampleAmps}
    End Function

    Private Shared Function ListNames() As String()
        Return New String() {"ControlCps", "SampleCps", "StandardCps", "StandardConcentrations", "RGControlAmps", "RGSampleAmps"}
    End Function

    ''' <summary>
    ''' Element names here are the ones the Xml constructor reads back. Renaming any of them would
    ''' stop saved files from loading that value.
    ''' </summary>
    Public Sub WriteXml(ByVal Writer As Pivot.Xml.Writer)
        Writer.WriteStartElement("Gene")
        Writer.WriteElement("Name", Name)
        Writer.WriteElement("Reference", Reference)
        Writer.WriteElement("UserEfficiency", UserEfficiency)
        Writer.WriteElement("UseCalculatedEfficiency", UseCalculatedEfficiency)
        Dim Names() As String = ListNames()
        Dim Sources() As RestList = Lists()
        For Index As Integer = 0 To Names.Length - 1
            Sources(Index).WriteXml(Writer, Names(Index))
        Next
        Writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' The copy gets its own lists, with their own handlers, and the same name and mode. Fields are
    ''' copied directly, so no GeneChanged is raised, and the copy starts with no GeneChanged
    ''' subscribers of its own.
    ''' </summary>
    Public Function Clone() As Gene
        Dim Copy As New Gene(_Name, _Mode)
        Copy._Reference = _Reference
        Copy._UserEfficiency = _UserEfficiency
        Copy._UseCalculatedEfficiency = _UseCalculatedEfficiency
        Dim Targets() As RestList = Copy.Lists()
        Dim Sources() As RestList = Lists()
        For Index As Integer = 0 To Sources.Length - 1
            Sources(Index).CopyTo(Targets(Index))
        Next
        Return Copy
    End Function

    Private Sub OnGeneChanged()
        RaiseEvent GeneChanged()
    End Sub

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            ' Assigning the current value is a no-op, so it does not mark the gene as changed.
            If _Name <> Value Then
                _Name = Value
                OnGeneChanged()
            End If
        End Set
    End Property

    Public Property Reference() As Boolean
        Get
            Return _Reference
        End Get
        Set(ByVal Value As Boolean)
            If _Reference <> Value Then
                _Reference = Value
                OnGeneChanged()
            End If
        End Set
    End Property

    Public Property UserEfficiency() As Double
        Get
            Return _UserEfficiency
        End Get
        Set(ByVal Value As Double)
            If _UserEfficiency <> Value Then
                _UserEfficiency = Value
                OnGeneChanged()
            End If
        End Set
    End Property

    Public Property UseCalculatedEfficiency() As Boolean
        Get
            Return _UseCalculatedEfficiency
        End Get
        Set(ByVal Value As Boolean)
            If _UseCalculatedEfficiency <> Value Then
                _UseCalculatedEfficiency = Value
                OnGeneChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every control and sample value.
    ''' </summary>
    Public Function CombinedCps() As ArrayList
        ' Control values come first, then sample values, in a new ArrayList, so the caller can
        ' change the result without touching the gene's lists.
        Dim Values As New ArrayList(ControlCps.Items())
        Values.AddRange(SampleCps.Items())
        Return Values
    End Function

    Public Function IsEmpty() As Boolean
        ' Looks only at control and sample Cps. A gene with only standard or RG data still counts
        ' as empty.
        Return ControlCps.Count() = 0 AndAlso SampleCps.Count() = 0
    End Function

#Region " Efficiency "

    ''' <summary>
    ''' The standard curve: Cp against log10 of the concentration, over the rows that hold both.
    ''' False when fewer than two such rows, a concentration that is not positive, or no fit.
    ''' </summary>
    Private Function StandardCurveSlope(ByRef Slope As Double) As Boolean
        Dim Xs As New ArrayList, Ys As New ArrayList
        ' Walks the Cp rows, so a concentration with no Cp is never seen, and a Cp with no
        ' concentration is skipped. A lone Cp in row 60 with no concentration leaves fewer than
        ' two points.
        For Each Row As Integer In StandardCps.Rows()
            If StandardConcentrations.RowExists(Row) Then
                ' One zero or negative concentration rejects the whole curve rather than the row,
                ' since Log10 would give -Infinity or NaN.
                If StandardConcentrations.Item(Row) <= 0 Then Return False
                Xs.Add(System.Math.Log10(StandardConcentrations.Item(Row)))
                Ys.Add(StandardCps.Item(Row))
            End If
        Next
        ' A line needs at least two points.
        If Xs.Count < 2 Then Return False
        Dim Intercept, RValue As Double
        Try
            ' A failed fit can show up either as a False return or as
            ' InvalidLineOfBestFitException; both become False. Equal concentrations, with every x
            ' the same, give no fit.
            If Not Stats.LineOfBestFit(Pivot.Lists.ToDoubleArray(Xs), Pivot.Lists.ToDoubleArray(Ys), Slope, Intercept, RValue) Then Return False
        Catch ex As Stats.InvalidLineOfBestFitException
            Return False
        End Try
        ' A zero slope would divide by zero in -1 / Slope, and NaN or infinite slopes give no
        ' usable efficiency.
        Return Slope <> 0 AndAlso Not Double.IsNaN(Slope) AndAlso Not Double.IsInfinity(Slope)
    End Function

    Public Function CalculatedReactionEfficiencyValid() As Boolean
        Dim Slope As Double
        ' Runs the full fit. Calling this and then CalculatedReactionEfficiency fits the curve
        ' twice.
        Return StandardCurveSlope(Slope)
    End Function

    ''' <summary>
    ''' 10 ^ (-1 / slope) - 1: a slope of -3.3219 gives 1, a doubling every cycle.
    ''' </summary>
    Public Function CalculatedReactionEfficiency() As Double
        Dim Slope As Double
        ' Returns 0 on no fit, which Amplification turns into 2.
        If Not StandardCurveSlope(Slope) Then Return 0
        ' A slope of -3.6 gives 10 ^ 0.2778 = 1.896, an efficiency of about 0.896.
        Return 10 ^ (-1 / Slope) - 1
    End Function

    ''' <summary>
    ''' RG mode: the mean amplification less 1. Standard mode: the calculated efficiency when it is
    ''' chosen and valid, else the user's.
    ''' </summary>
    Public Function ReactionEfficiency() As Double
        ' RG mode ignores the standard curve and UserEfficiency completely. Control and sample
        ' amplifications are pooled into one mean: 1.9 and 1.7 give 1.8, so the efficiency is 0.8.
        If _Mode = Globals.RESTMode.REST_RG Then
            Dim Amplifications As New ArrayList(RGControlAmps.Items())
            Amplifications.AddRange(RGSampleAmps.Items())
            ' Returns before averaging, so no RG data gives 0 and hence an amplification of 2.
            If Amplifications.Count = 0 Then Return 0
            Return Pivot.Math.Average(Amplifications) - 1
        End If
        ' UseCalculatedEfficiency alone is not enough. Without a valid fit, the user's value is
        ' used even though the calculated one was chosen.
        If UseCalculatedEfficiency AndAlso CalculatedReactionEfficiencyValid() Then Return CalculatedReactionEfficiency()
        Return UserEfficiency
    End Function

    ''' <summary>
    ''' 1 + efficiency, or 2 when no efficiency is given.
    ''' </summary>
    Public Function Amplification() As Double
        Dim Efficiency As Double = ReactionEfficiency()
        ' An efficiency of exactly 0, such as the untouched UserEfficiency or empty RG lists,
        ' stands for perfect doubling.
        If Efficiency = 0 Then Return 2
        Return 1 + Efficiency
    End Function

#End Region

#Region " Expression "

    Public Function AverageControlCp() As Double
        Return Pivot.Math.Average(ControlCps.Items())
    End Function

    Public Function AverageSampleCp() As Double
        Return Pivot.Math.Average(SampleCps.Items())
    End Function

    Public Function IntermediateConcentration() As Double
        ' Amplification to the power of (mean control Cp - mean sample Cp). For the test target,
        ' 25.05 - 23.05 = 2 at amplification 2 gives 4. A lower sample Cp gives a value above 1.
        Return Amplification() ^ (AverageControlCp() - AverageSampleCp())
    End Function

    Public Function IntermediateConcentrationSpecific(ByVal ControlRow As Integer, ByVal SampleRow As Integer) As Double
        ' Pairs one control row with one sample row by row number. Target rows 1 and 1 give 25.1 -
        ' 23.1 = 2, so 2 ^ 2 = 4.
        Return Amplification() ^ (ControlCps.Item(ControlRow) - SampleCps.Item(SampleRow))
    End Function

    Public Function Expression(ByVal NormFactor As Double) As Double
        ' Divides by the norm factor from outside. With a factor of 1, as for an unchanged
        ' reference, the test target stays at 4.
        Return IntermediateConcentration() / NormFactor
    End Function

#End Region

End Class
