' Lets nested code share one SqlTransaction while only the outermost level ends it. A wrapper made
' from a bare connection begins the transaction and is top-most. A wrapper made from another
' wrapper, or given an existing transaction, only borrows it. Commit and Dispose act only on the
' top-most wrapper, so commits made by inner levels do nothing.
Imports System.Data.SqlClient

Namespace Sql
    Public Class NestingTransaction
        Implements IDisposable

        Private _Connection As SqlConnection
        Private _Transaction As SqlTransaction
        Private _IsTopMost As Boolean


        Sub New(ByVal NestingTransaction As NestingTransaction)
            _Transaction = NestingTransaction.Transaction
            _Connection = NestingTransaction.Connection
            _IsTopMost = False
        End Sub

        Sub New(ByVal Connection As SqlConnection, Optional ByVal Transaction As SqlTransaction = Nothing)
            _Connection = Connection
            If Transaction IsNot Nothing Then
                _Transaction = Transaction
            Else
                _Transaction = Connection.BeginTransaction
            End If
            ' Top-most only when this instance began the transaction itself, not when a caller
            ' supplied one.
            _IsTopMost = (Transaction Is Nothing)
        End Sub

        Public Sub Commit()
            If _IsTopMost Then
                _Transaction.Commit()
            End If
        End Sub

        Public Sub Rollback()
            ' Not limited to the top-most wrapper, so a rollback at any level undoes the shared
            ' transaction; any failure here is swallowed.
            Try
                _Transaction.Rollback()
            Catch
            End Try
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            If _IsTopMost Then
                _Transaction.Dispose()
            End If
        End Sub

        Public ReadOnly Property Connection() As SqlConnection
            Get
                Return _Connection
            End Get
        End Property

        Public ReadOnly Property Transaction() As SqlTransaction
            Get
                Return _Transaction
            End Get
        End Property

        Public ReadOnly Property IsTopMost() As Boolean
            Get
                Return _IsTopMost
            End Get
        End Property
    End Class
End Namespace
