Option Strict On

Namespace Sql.Conditions

    ''' <summary>
    ''' Joins its items with AND or OR, skipping any item that renders empty.
    ''' </summary>
    Public Class ConditionSet
        Inherits Condition

        ''' <summary>
        ''' Determines whether items are joined with an AND or OR.
        ''' </summary>
        Public JoinType As JoinTypes

        ''' <summary>
        ''' A list of items receiving the JoinType. Each item is a condition.
        ''' </summary>
        Public ReadOnly Items As New System.Collections.ArrayList()

        ''' <summary>
        ''' Instantiates a ConditionSet.
        ''' </summary>
        ''' <param name="JoinType">Whether items are joined with AND or OR.</param>
        Sub New(ByVal JoinType As JoinTypes)
            Me.JoinType = JoinType
        End Sub

        Private ReadOnly Property JoinText() As String
            Get
                Return CStr(IIf(JoinType = JoinTypes.WithAnd, " and ", " or "))
            End Get
        End Property

        Public Overrides Function Render() As String
            Dim ItemList As New ArrayList()
            For I As Integer = 0 To Items.Count - 1
                ' Throws if anything other than a Condition was added to Items.
                Dim Condition As Condition = CType(Items(I), Condition)
                Dim Where As String = Condition.Render()
                If Where <> String.Empty Then
                    ' Each item is bracketed so nested sets keep their grouping.
                    ItemList.Add("(" & Where & ")")
                End If
            Next
            ' With no items this declares ItemArray(-1), an empty array, and Render returns "".
            Dim ItemArray(ItemList.Count - 1) As String
            ItemList.CopyTo(ItemArray, 0)
            ' One item comes back without outer brackets, e.g. "(a = 1)"; two give "((a = 1) and
            ' (b = 2))".
            If ItemArray.Length < 2 Then
                Return Join(ItemArray, "")
            Else
                Return "(" & Join(ItemArray, JoinText) & ")"
            End If
        End Function
    End Class

End Namespace
