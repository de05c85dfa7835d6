' Builds the text of one SQL comparison (column, operator, literal) for a field of a data class.
' The caller constructs a subclass with a property name and a value, must call SetDataObject with
' the class type, and only then call Render. The column type is read by reflection from that
' class's public property, not from the runtime type of the value, and that type decides how the
' value is quoted. EqualityCondition always compares with "=", while OperatorCondition inserts
' whatever comparator string it was given.
Imports System.Reflection

Namespace Sql.Conditions

	<Serializable()> Public MustInherit Class FieldCondition
		Inherits Condition

		Public ReadOnly Name As String
		Public ReadOnly Value As Object

		''' <summary>
		''' Marked NonSerialized, so a deserialized condition has no type, and Render throws until
		''' SetDataObject is called again.
		''' </summary>
		<NonSerialized()> Private DataObject As Type

		Public MustOverride Function Comparator() As String
		Protected Sub New(ByVal Name As String, ByVal Value As Object)
			Me.Name = Name
			Me.Value = Value
		End Sub

		Public Sub SetDataObject(ByVal DataObject As System.Type)
			Me.DataObject = DataObject
		End Sub

		Public Overrides Function Render() As String
			If DataObject Is Nothing Then
				Throw New ConditionException("No DataObject set.")
			End If
			' Example: an EqualityCondition for FirstName with value O'Neil, on a class whose
			' FirstName property is a String, renders first_name = 'O''Neil'.
			Return ColumnName & " " & Comparator() & " " & WrappedValue
		End Function

		Protected ReadOnly Property WrappedValue() As String
			Get
				' Booleans become 1 or 0, and strings and dates go through Sql.Convert, so an
				' empty string or the default DateTime renders NULL. Any property type outside
				' these four throws below.
				Select Case TypeName
					Case "Boolean"
						Return IIf(CBool(Value), 1, 0)
					Case "String"
						Return Sql.Convert.CMsSqlString(CStr(Value))
					Case "DateTime"
						Return Sql.Convert.CMsSqlDate(CDate(Value))
					Case "Int32"
						If Value.GetType() Is GetType(System.Data.SqlTypes.SqlInt32) Then
							' Late-bound access; a null SqlInt32 renders here as 0, not as NULL.
							If Value.IsNull Then
								Return 0
							Else
								Return Value.value
							End If
						Else
							Return CInt(Value)
						End If
				End Select
				Throw New ConditionException("Unknown type " & TypeName & " requires marshalling")
			End Get
		End Property

		Protected ReadOnly Property TypeName() As String
			Get
				Dim FieldProperty As PropertyInfo = DataObject.GetProperty(Name, BindingFlags.Instance Or BindingFlags.Public)
				If FieldProperty Is Nothing Then
					Throw New ConditionException("Couldn't find type " & Name & " in class " & DataObject.Name & ".")
				End If
				Return FieldProperty.PropertyType.Name
			End Get
		End Property

		Protected ReadOnly Property ViewName() As String
			Get
				Return "vw_" & ToDbName(DataObject.Name)
			End Get
		End Property

		Protected ReadOnly Property ColumnName() As String
			Get
				Return ToDbName(Name)
			End Get
		End Property

		Private Function ToDbName(ByVal VbName As String) As String
			Dim RealName As String
			Dim i As Integer
			For i = 0 To Len(VbName) - 1
				Dim c As String = VbName.Substring(i, 1)
				' Inserts an underscore before each upper-case character from the third character
				' on, and digits count too, since ToUpper leaves them unchanged. Everything is
				' then lower-cased: FirstName gives first_name, ID gives id, Line2 gives line_2.
				If c.ToUpper = c And i > 1 Then
					RealName = RealName & "_"
				End If
				RealName = RealName & c.ToLower
			Next i
			Return RealName
		End Function
	End Class

	<Serializable()> Public Class EqualityCondition
		Inherits FieldCondition

		Public Overrides Function Comparator() As String
			Return "="
		End Function

		Public Sub New(ByVal Name As String, ByVal Value As Object)
			MyBase.New(Name, Value)
			' Rejects a null SqlInt32 up front, since WrappedValue would otherwise render it as 0.
			If TypeOf (Value) Is System.Data.SqlTypes.SqlInt32 AndAlso Value.IsNull Then
				Throw New System.Exception("EqualityCondition doesn't handle NULL integer fields properly at this time (Field: " & Name & ")")
			End If
		End Sub

	End Class

	<Serializable()> Public Class OperatorCondition
		Inherits FieldCondition

		Private ReadOnly [Operator] As String

		Public Overrides Function Comparator() As String
			Return [Operator]
		End Function

		Public Sub New(ByVal Name As String, ByVal Value As Object, ByVal Comparator As String)
			MyBase.New(Name, Value)
			Me.[Operator] = Comparator
		End Sub

	End Class

End Namespace
