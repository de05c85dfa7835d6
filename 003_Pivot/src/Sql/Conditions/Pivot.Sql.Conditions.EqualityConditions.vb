' Holds a typed list of EqualityCondition objects and converts it into an AND-joined ConditionSet.
' Callers add conditions, look them up by Name, and can forward one data object type to every
' condition in one call.
Option Explicit On
Option Strict On

Namespace Sql.Conditions
    <Serializable()> Public Class EqualityConditions
        Inherits System.Collections.CollectionBase

        Public Sub Add(ByVal Condition As EqualityCondition)
            Me.List.Add(Condition)
        End Sub

        ''' <summary>
        ''' Linear scan in insertion order; when several conditions share a name, the first added
        ''' wins, and Nothing comes back when none match.
        ''' </summary>
        Public Function Find(ByVal Name As String) As EqualityCondition
            Dim Condition As EqualityCondition

            For Each Condition In List
                If Condition.Name = Name Then
                    Return Condition
                End If
            Next

            Return Nothing
        End Function

        Default Public Property Item(ByVal Index As Integer) As EqualityCondition
            Get
                Return CType(List(Index), EqualityCondition)
            End Get
            Set(ByVal Value As EqualityCondition)
                List(Index) = Value
            End Set
        End Property

        Public Function AsConditionSet() As ConditionSet
            ' Clearing first makes the result hold exactly this list's conditions, in list order,
            ' joined by AND.
            Dim Out As ConditionSet = New ConditionSet(JoinTypes.WithAnd)
            Out.Items.Clear()
            Out.Items.AddRange(List)
            Return Out
        End Function

        Public Sub SetDataObject(ByVal DataObject As System.Type)
            Dim Condition As EqualityCondition
            ' Forwards the same type to each condition; an empty list does nothing.
            For Each Condition In List
                Condition.SetDataObject(DataObject)
            Next
        End Sub
    End Class
End Namespace
