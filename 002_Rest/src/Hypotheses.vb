''' <summary>
''' Pairs a hypothesis label with four message templates: brief and detailed wording for the
''' rejected and the not-rejected outcome. Every template takes {0} as the gene name and {1} as a P
''' value shown to three decimals, and Format fills both. The Hypotheses module holds the two shared
''' instances that GenesResults.CIHypothesis chooses between.
''' </summary>
Public Class Hypothesis
    Public ReadOnly Name As String
    Public ReadOnly BriefReject As String
    Public ReadOnly BriefNoReject As String
    Public ReadOnly DetailedReject As String
    Public ReadOnly DetailedNoReject As String

    Public Sub New(ByVal Name As String, ByVal BriefReject As String, ByVal BriefNoReject As String, ByVal DetailedReject As String, ByVal DetailedNoReject As String)
        Me.Name = Name
        Me.BriefReject = BriefReject
        Me.BriefNoReject = BriefNoReject
        Me.DetailedReject = DetailedReject
        Me.DetailedNoReject = DetailedNoReject
    End Sub

    ''' <summary>
    ''' Arguments fill the placeholders in order, so Format(CIUpRegulated.BriefReject, "ABC",
    ''' 0.0123) gives "ABC up-regulated. (P=0.012)".
    ''' </summary>
    Public Shared Function Format(ByVal Message As String, ByVal GeneName As String, ByVal PValue As Double) As String
        Return String.Format(Message, GeneName, PValue)
    End Function
End Class

Namespace Hypotheses
Public Module [Global]
    ''' <summary>
    ''' CIHypothesis returns this instance when a gene's normalised expression is 1 or above, and
    ''' CIDownRegulated when it is below 1.
    ''' </summary>
    Public CIUpRegulated As Hypothesis = New Hypothesis("P(X<=1)", "{0} up-regulated. (P={1:0.000})", "No evidence {0} is up-regulated. (P={1:0.000})", "The expression ratio for {0} is greater than 1. (P={1:0.000})", "No evidence that {0} expression ratio is greater than 1. (P={1:0.000})")
    Public CIDownRegulated As Hypothesis = New Hypothesis("P(X>=1)", "{0} down-regulated. (P={1:0.000})", "No evidence {0} is down-regulated. (P={1:0.000})", "The expression ratio for {0} is less than 1. (P={1:0.000})", "No evidence that {0} expression ratio is less than 1. (P={1:0.000})")
End Module
End Namespace
