' Tells whether a condition joins the next one with AND or with OR.
Imports Pivot.Sql

Namespace Sql.Conditions

Public Enum JoinTypes
    WithAnd
    WithOr
End Enum

End Namespace
