' Factory contracts: one supplies SQL Server connections, the other turns the current reader row
' into an object.
Imports System.Data.SqlClient

Namespace Sql

Public Interface IConnectionFactory
    Function GetConnection() As SqlConnection
End Interface

Public Interface IDataClassFactory
    Function MakeObjectFromRow(ByVal DataReader As SqlDataReader) As Object
End Interface

End Namespace
