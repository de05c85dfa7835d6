' Converts values between VB types and SQL Server in three directions: to literal SQL text for
' building statements, to SqlParameter objects, and from SqlDataReader columns. The conversions
' share one convention for missing values: an empty string, a zero auto id and the default
' DateTime all stand for database NULL, so values returned by the reader functions map back to
' NULL when written again. The NotNull integer, big integer, double, boolean and money readers
' cast directly and so throw on a NULL column.
Option Strict On
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Namespace Sql
	Public Class Convert

#Region "From VB to database value"
		Public Shared Function CMsSqlDate(ByVal Value As DateTime) As String
			' Nothing here is the default DateTime (DateTime.MinValue), which this code treats as
			' NULL.
			If Value = Nothing Then
				Return "NULL"
			End If
			' Invariant culture and escaped colons keep the output in the fixed yyyy-MM-dd
			' HH:mm:ss form, whatever the thread's culture or time separator.
			Return "'" & Value.ToString("yyyy-MM-dd HH\:mm\:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
		End Function
		Public Shared Function CMsSqlString(ByVal Value As String) As String
			' VB string comparison treats Nothing as equal to "", so both Nothing and an empty
			' string render NULL. Otherwise single quotes are doubled, e.g. It's becomes 'It''s'.
			If Value = "" Then
				Return "NULL"
			End If
			Return "'" & Replace(Value, "'", "''") & "'"
		End Function
#End Region

#Region "To Parameters"
		Public Shared Function ParameterAutoId(ByVal Name As String, ByVal Value As Long) As SqlParameter
			Dim SP As New SqlParameter(Name, System.Data.SqlDbType.Int)
			' Zero is sent as NULL, mirroring ReadIntegerAutoId, which returns 0 for NULL; the
			' parameter is typed Int even though the argument is a Long.
			If Value = 0 Then
				SP.Value = System.Convert.DBNull
			Else
				SP.Value = Value
			End If
			Return SP
		End Function

		Public Shared Function ParameterDate(ByVal Name As String, ByVal Value As DateTime) As SqlParameter
			If Value = Nothing Then
				Return New SqlParameter(Name, System.Convert.DBNull)
			End If
			Return New SqlParameter(Name, Value)
		End Function

		Public Shared Function ParameterString(ByVal Name As String, ByVal Value As String) As SqlParameter
			' Nothing and "" both become DBNull, matching CMsSqlString.
			If Value Is Nothing Or Value = "" Then
				Return New SqlParameter(Name, System.Convert.DBNull)
			End If
			Return New SqlParameter(Name, Value)
		End Function
#End Region

#Region "From Database to VB"
#Region "Integer"
		Public Shared Function ReadIntegerAutoId(ByVal R As SqlDataReader, ByVal Name As String) As Integer
			' Returns 0 for NULL so the result pairs with ParameterAutoId.
			If R.Item(Name) Is DBNull.Value Then
				Return 0
			End If
			Return CInt(R.Item(Name))
		End Function

		Public Shared Function ReadIntegerNotNull(ByVal R As SqlDataReader, ByVal Name As String) As Integer
			Return CInt(R.Item(Name))
		End Function

		Public Shared Function ReadIntegerNull(ByVal R As SqlDataReader, ByVal Name As String) As SqlInt32
			If R.Item(Name) Is DBNull.Value Then
				' Nothing for a SqlInt32 yields the default structure, whose IsNull is True, so
				' callers test IsNull rather than comparing with 0.
				Return Nothing
			End If
			Return New SqlInt32(CInt(R.Item(Name)))
		End Function
#End Region

#Region "BigInteger"
		Public Shared Function ReadBigIntegerNotNull(ByVal R As SqlDataReader, ByVal Name As String) As Long
			Return CLng(R.Item(Name))
		End Function

		Public Shared Function ReadBigIntegerNull(ByVal R As SqlDataReader, ByVal Name As String) As SqlInt64
			If R.Item(Name) Is DBNull.Value Then
				Return Nothing
			End If
			Return New SqlInt64(CLng(R.Item(Name)))
		End Function
#End Region

#Region "Double"
		Public Shared Function ReadDoubleNull(ByVal R As SqlDataReader, ByVal Name As String) As SqlDouble
			If R.Item(Name) Is DBNull.Value Then
				Return Nothing
			End If
			Return New SqlDouble(CDbl(R.Item(Name)))
		End Function

		Public Shared Function ReadDoubleNotNull(ByVal R As SqlDataReader, ByVal Name As String) As Double
			Return CDbl(R.Item(Name))
		End Function
#End Region

#Region "Boolean"
		Public Shared Function ReadBooleanNull(ByVal R As SqlDataReader, ByVal Name As String) As SqlBoolean
			If R.Item(Name) Is DBNull.Value Then
				Return Nothing
			End If
			Return New SqlBoolean(CBool(R.Item(Name)))
		End Function

		Public Shared Function ReadBooleanNotNull(ByVal R As SqlDataReader, ByVal Name As String) As Boolean
			Return CBool(R.Item(Name))
		End Function
#End Region

#Region "String"
		Public Shared Function ReadStringNull(ByVal R As SqlDataReader, ByVal Name As String) As String
			If R.Item(Name) Is DBNull.Value Then
				' Both string readers map NULL to "", matching CMsSqlString and ParameterString,
				' which write "" back as NULL.
				Return ""
			End If
			Return CStr(R.Item(Name))
		End Function

		Public Shared Function ReadStringNotNull(ByVal R As SqlDataReader, ByVal Name As String) As String
			If R.Item(Name) Is DBNull.Value Then
				Return ""
			End If
			Return CStr(R.Item(Name))
		End Function
#End Region

#Region "Date"
		Public Shared Function ReadDateNull(ByVal R As SqlDataReader, ByVal Name As String) As DateTime
			If R.Item(Name) Is DBNull.Value Then
				' Both date readers map NULL to the default DateTime, which CMsSqlDate and
				' ParameterDate turn back into NULL.
				Return Nothing
			End If
			Return CDate(R.Item(Name))
		End Function

		Public Shared Function ReadDateNotNull(ByVal R As SqlDataReader, ByVal Name As String) As DateTime
			If R.Item(Name) Is DBNull.Value Then
				Return Nothing
			End If
			Return CDate(R.Item(Name))
		End Function
#End Region

#Region "Money"
		Public Shared Function ReadMoneyNull(ByVal R As SqlDataReader, ByVal Name As String) As SqlMoney
			If R.Item(Name) Is DBNull.Value Then
				Return Nothing
			End If
			Return New SqlTypes.SqlMoney(CType(R.Item(Name), Decimal))
		End Function

		Public Shared Function ReadMoneyNotNull(ByVal R As SqlDataReader, ByVal Name As String) As Decimal
			' CType to Decimal throws on a NULL column, unlike ReadMoneyNull.
			Return CType(R.Item(Name), Decimal)
		End Function
#End Region
#End Region

	End Class
End Namespace
