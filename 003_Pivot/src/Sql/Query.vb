' Runs SQL text or stored procedures on a caller's SqlConnection, optionally inside a caller's
' transaction, and returns domain objects, an open reader, a single value or nothing. Each method
' builds a fresh SqlCommand, attaches the transaction when one is given, adds any parameters and
' executes. A SqlException from execution is rethrown as a DBException carrying the optional
' CustomErrors. The object-returning methods pass the reader to DataReaderToArrayList, which asks
' an IDataClassFactory for one object per row. Overloads that take Transaction before
' CommandParameters pass Nothing for CustomErrors.
Namespace Sql
    Public Class Query
        ''' <summary>
        ''' Convert all records from this from this datareader to domain objects.
        ''' </summary>
        ''' <param name="DataReader">The result of a query to the db</param>
        ''' <param name="DataClassFactory">The object used to change a datareader to an arraylist</param>
        Private Shared Function DataReaderToArrayList(ByVal DataReader As SqlClient.SqlDataReader, ByVal DataClassFactory As IDataClassFactory, Optional ByVal ErrorLookup As Specialized.StringDictionary = Nothing, Optional ByVal NameLookup As Specialized.StringDictionary = Nothing) As ArrayList
            ' Rows are read forward once and each becomes one object from the factory, so an empty
            ' result gives an empty list; the reader is closed here before returning.
            Dim Objects As New ArrayList

            Do While DataReader.Read
                Objects.Add(DataClassFactory.MakeObjectFromRow(DataReader))
            Loop

            DataReader.Close()

            Return Objects
        End Function

        Overloads Shared Function ViewToObjects(ByVal Connection As SqlClient.SqlConnection, ByVal SqlQuery As String, ByVal DataClassFactory As IDataClassFactory, ByVal Transaction As SqlClient.SqlTransaction) As ArrayList
            ' Lets a transaction be passed by position without supplying CustomErrors.
            Return ViewToObjects(Connection, SqlQuery, DataClassFactory, Nothing, Transaction)
        End Function

        Overloads Shared Function ViewToObjects(ByVal Connection As SqlClient.SqlConnection, ByVal SqlQuery As String, ByVal DataClassFactory As IDataClassFactory, Optional ByVal CustomErrors As CustomErrors = Nothing, Optional ByVal Transaction As SqlClient.SqlTransaction = Nothing) As ArrayList
            Dim SqlCmd As New SqlClient.SqlCommand
            With SqlCmd
                .CommandText = SqlQuery
                .CommandType = CommandType.Text
                .Connection = Connection
                ' SqlClient refuses to run a command on a connection that has a pending local
                ' transaction unless the command is given that transaction, so it is attached
                ' whenever supplied.
                If Transaction IsNot Nothing Then
                    .Transaction = Transaction
                End If
            End With

            Dim Rdr As SqlClient.SqlDataReader = Nothing
            Try
                Rdr = SqlCmd.ExecuteReader()
                Return DataReaderToArrayList(Rdr, DataClassFactory)

            Catch ex As SqlClient.SqlException
                ' Only SqlException is wrapped; errors raised by the factory while building
                ' objects pass through unchanged.
                Throw New DBException(ex, CustomErrors)
            Finally
                ' Also closes the reader when conversion throws, so an open reader does not keep
                ' the connection busy.
                If Rdr IsNot Nothing Then Rdr.Close()
            End Try
        End Function

        ''' <summary>
        ''' The reader is returned open; the caller owns it and must close it, since it keeps the
        ''' connection busy until then.
        ''' </summary>
        Overloads Shared Function ViewToReader(ByVal Connection As SqlClient.SqlConnection, ByVal SqlQuery As String, Optional ByVal CustomErrors As CustomErrors = Nothing, Optional ByVal Transaction As SqlClient.SqlTransaction = Nothing) As SqlClient.SqlDataReader
            Dim SqlCmd As New SqlClient.SqlCommand
            With SqlCmd
                .CommandText = SqlQuery
                .CommandType = CommandType.Text
                .Connection = Connection
                If Transaction IsNot Nothing Then
                    .Transaction = Transaction
                End If
            End With

            Dim Rdr As SqlClient.SqlDataReader
            Try
                Rdr = SqlCmd.ExecuteReader()
            Catch ex As SqlClient.SqlException
                Throw New DBException(ex, CustomErrors)
            End Try

            Return Rdr

        End Function
        ''' <summary>
        ''' ExecuteScalar yields the first column of the first row, Nothing when there are no rows,
        ''' and DBNull when that cell is NULL.
        ''' </summary>
        Overloads Shared Function ViewToValue(ByVal Connection As SqlClient.SqlConnection, ByVal SqlQuery As String, Optional ByVal CustomErrors As CustomErrors = Nothing, Optional ByVal Transaction As SqlClient.SqlTransaction = Nothing) As Object
            Dim SqlCmd As New SqlClient.SqlCommand
            With SqlCmd
                .CommandText = SqlQuery
                .CommandType = CommandType.Text
                .Connection = Connection
                If Transaction IsNot Nothing Then
                    .Transaction = Transaction
                End If
            End With

            Dim Value As Object
            Try
                Value = SqlCmd.ExecuteScalar()
            Catch ex As SqlClient.SqlException
                Throw New DBException(ex, CustomErrors)
            End Try

            Return Value
        End Function

        Overloads Shared Sub Procedure(ByVal Connection As SqlClient.SqlConnection, ByVal StoredProcedureName As String, ByVal Transaction As SqlClient.SqlTransaction, ByVal CommandParameters() As SqlClient.SqlParameter)
            Procedure(Connection, StoredProcedureName, Nothing, Transaction, CommandParameters)
        End Sub
        Overloads Shared Sub Procedure(ByVal Connection As SqlClient.SqlConnection, ByVal StoredProcedureName As String, ByVal CustomErrors As CustomErrors, ByVal Transaction As SqlClient.SqlTransaction, ByVal CommandParameters() As SqlClient.SqlParameter)
            Dim CommandParameter As SqlClient.SqlParameter
            Dim SqlCmd As New SqlClient.SqlCommand
            With SqlCmd
                ' CommandText holds only the procedure name; the values travel in
                ' CommandParameters.
                .CommandText = StoredProcedureName
                .CommandType = CommandType.StoredProcedure
                .Connection = Connection
                If Transaction IsNot Nothing Then
                    .Transaction = Transaction
                End If
            End With

            Try
                ' CommandParameters must be an array, possibly empty. A SqlParameter can belong to
                ' only one command's collection at a time, so passing the same objects to another
                ' call throws unless they are removed first.
                For Each CommandParameter In CommandParameters
                    SqlCmd.Parameters.Add(CommandParameter)
                Next CommandParameter
                ' Output and return-value parameters in CommandParameters are filled in after this
                ' call, so callers read them from the same objects they passed.
                SqlCmd.ExecuteNonQuery()
            Catch ex As SqlClient.SqlException
                Throw New DBException(ex, CustomErrors)
            End Try
        End Sub


        Overloads Shared Function ProcedureToReader(ByVal Connection As SqlClient.SqlConnection, ByVal Sql As String, ByVal Transaction As SqlClient.SqlTransaction, ByVal CommandParameters() As SqlClient.SqlParameter) As SqlClient.SqlDataReader
            Return ProcedureToReader(Connection, Sql, Nothing, Transaction, CommandParameters)
        End Function
        ''' <summary>
        ''' Works like Procedure but hands back the open reader, which the caller must close.
        ''' </summary>
        Overloads Shared Function ProcedureToReader(ByVal Connection As SqlClient.SqlConnection, ByVal Sql As String, ByVal CustomErrors As CustomErrors, ByVal Transaction As SqlClient.SqlTransaction, ByVal CommandParameters() As SqlClient.SqlParameter) As SqlClient.SqlDataReader

            Dim CommandParameter As SqlClient.SqlParameter
            Dim SqlCmd As New SqlClient.SqlCommand
            With SqlCmd
                .CommandText = Sql
                .CommandType = CommandType.StoredProcedure
                .Connection = Connection
                If Transaction IsNot Nothing Then
                    .Transaction = Transaction
                End If
            End With

            Dim Rdr As SqlClient.SqlDataReader
            Try
                For Each CommandParameter In CommandParameters
                    SqlCmd.Parameters.Add(CommandParameter)
                Next CommandParameter
                Rdr = SqlCmd.ExecuteReader()
            Catch ex As SqlClient.SqlException
                Throw New DBException(ex, CustomErrors)
            End Try

            Return Rdr

        End Function

        Overloads Shared Function ProcedureToObjects(ByVal Connection As SqlClient.SqlConnection, ByVal Sql As String, ByVal DataClassFactory As IDataClassFactory, ByVal Transaction As SqlClient.SqlTransaction, ByVal CommandParameters() As SqlClient.SqlParameter) As ArrayList
            Return ProcedureToObjects(Connection, Sql, DataClassFactory, Nothing, Transaction, CommandParameters)
        End Function
        ''' <summary>
        ''' Combines the ProcedureToReader steps with DataReaderToArrayList, so the caller gets
        ''' finished objects instead of a reader.
        ''' </summary>
        Overloads Shared Function ProcedureToObjects(ByVal Connection As SqlClient.SqlConnection, ByVal Sql As String, ByVal DataClassFactory As IDataClassFactory, ByVal CustomErrors As CustomErrors, ByVal Transaction As SqlClient.SqlTransaction, ByVal CommandParameters() As SqlClient.SqlParameter) As ArrayList

            Dim CommandParameter As SqlClient.SqlParameter
            Dim SqlCmd As New SqlClient.SqlCommand
            With SqlCmd
                .CommandText = Sql
                .CommandType = CommandType.StoredProcedure
                .Connection = Connection
                If Transaction IsNot Nothing Then
                    .Transaction = Transaction
                End If
            End With

            Dim Rdr As SqlClient.SqlDataReader
            Dim Result As ArrayList
            Try
                For Each CommandParameter In CommandParameters
                    SqlCmd.Parameters.Add(CommandParameter)
                Next CommandParameter
                Rdr = SqlCmd.ExecuteReader
                Result = DataReaderToArrayList(Rdr, DataClassFactory)
            Catch ex As SqlClient.SqlException
                Throw New DBException(ex, CustomErrors)
            Finally
                ' Runs even after the Catch rethrows, so a reader opened before an error is not
                ' left open.
                If Rdr IsNot Nothing Then Rdr.Close()
            End Try
            Return Result
        End Function

    End Class

End Namespace
