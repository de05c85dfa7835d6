Imports Pivot.Sql
Imports Pivot.Sql.Conditions

' P4-P6, P8: SQL literals and parameters, WHERE conditions, error translation, key lists.
Public Class SqlTests

    ''' <summary>
    ''' The data object whose property types decide how condition values are written.
    ''' </summary>
    Public Class Person
        ''' <summary>
        ''' Column names follow from these property names, e.g. FirstName becomes first_name and
        ''' CountryId becomes country_id.
        ''' </summary>
        Public Property FirstName As String
        Public Property Active As Boolean
        Public Property Born As Date
        Public Property CountryId As Integer
        Public Property Height As Double
    End Class

    <Fact>
    Public Sub LiteralsAndParameters()
        ' A single quote is doubled inside the quoted literal, and an empty string is written as
        ' NULL.
        Assert.Equal("'O''Neil'", Convert.CMsSqlString("O'Neil"))
        Assert.Equal("NULL", Convert.CMsSqlString(""))
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The Thai culture uses the Buddhist calendar, so this checks that the date is written
        ' with Gregorian year 2009 whatever the thread's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("th-TH")
        Try
            Assert.Equal("'2009-03-04 05:06:07'", Convert.CMsSqlDate(New Date(2009, 3, 4, 5, 6, 7)))
        Finally
            ' Restored in Finally so that later code on this thread keeps its culture even if the
            ' assertion fails.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
        ' An unset date, Nothing, is written as NULL.
        Assert.Equal("NULL", Convert.CMsSqlDate(Nothing))
        ' An auto-id of 0 becomes DBNull; any other value is stored as a Long, so 7L and not 7 is
        ' expected.
        Assert.Equal(DBNull.Value, Convert.ParameterAutoId("@Id", 0).Value)
        Assert.Equal(7L, Convert.ParameterAutoId("@Id", 7).Value)
        Assert.Equal(DBNull.Value, Convert.ParameterString("@Name", Nothing).Value)
        Assert.Equal("x", Convert.ParameterString("@Name", "x").Value)
        Assert.Equal(DBNull.Value, Convert.ParameterDate("@Born", Nothing).Value)
    End Sub

    <Fact>
    Public Sub TypedReadsFromADataReader()
        ' The fake server answers with one row of the added values, then one row of NULLs.
        Dim Server As New TdsListener
        Dim Born As New Date(2009, 3, 4, 5, 6, 7)
        Server.AddColumn("id", 7)
        ' 9000000000 is beyond the Integer range, so the column is sent as bigint.
        Server.AddColumn("total", 9000000000L)
        Server.AddColumn("height", 1.5)
        Server.AddColumn("active", True)
        Server.AddColumn("name", "Ann")
        Server.AddColumn("born", Born)
        Server.AddColumn("price", 12.34D)
        Using Connection As New SqlClient.SqlConnection(Server.ConnectionString)
            Connection.Open()
            ' The command text does not matter; the listener answers the first batch it receives.
            Dim Reader As SqlClient.SqlDataReader = New SqlClient.SqlCommand("select", Connection).ExecuteReader()
            Assert.True(Reader.Read())
            Assert.Equal(7, Convert.ReadIntegerAutoId(Reader, "id"))
            Assert.Equal(7, Convert.ReadIntegerNotNull(Reader, "id"))
            Assert.Equal(7, Convert.ReadIntegerNull(Reader, "id").Value)
            Assert.Equal(9000000000L, Convert.ReadBigIntegerNotNull(Reader, "total"))
            Assert.Equal(9000000000L, Convert.ReadBigIntegerNull(Reader, "total").Value)
            Assert.Equal(1.5, Convert.ReadDoubleNotNull(Reader, "height"))
            Assert.Equal(1.5, Convert.ReadDoubleNull(Reader, "height").Value)
            Assert.True(Convert.ReadBooleanNotNull(Reader, "active"))
            Assert.True(Convert.ReadBooleanNull(Reader, "active").Value)
            Assert.Equal("Ann", Convert.ReadStringNotNull(Reader, "name"))
            Assert.Equal("Ann", Convert.ReadStringNull(Reader, "name"))
            Assert.Equal(Born, Convert.ReadDateNotNull(Reader, "born"))
            Assert.Equal(Born, Convert.ReadDateNull(Reader, "born"))
            Assert.Equal(12.34D, Convert.ReadMoneyNotNull(Reader, "price"))
            Assert.Equal(12.34D, Convert.ReadMoneyNull(Reader, "price").Value)

            Assert.True(Reader.Read())
            ' In the NULL row, ReadIntegerAutoId gives 0, the NotNull integer read throws, and the
            ' Null reads report IsNull.
            Assert.Equal(0, Convert.ReadIntegerAutoId(Reader, "id"))
            Assert.Throws(Of InvalidCastException)(Function() Convert.ReadIntegerNotNull(Reader, "id"))
            Assert.True(Convert.ReadIntegerNull(Reader, "id").IsNull)
            Assert.True(Convert.ReadBigIntegerNull(Reader, "total").IsNull)
            Assert.True(Convert.ReadDoubleNull(Reader, "height").IsNull)
            Assert.True(Convert.ReadBooleanNull(Reader, "active").IsNull)
            ' NULL strings come back as "" and NULL dates as Nothing, from both the Null and the
            ' NotNull readers.
            Assert.Equal("", Convert.ReadStringNull(Reader, "name"))
            Assert.Equal("", Convert.ReadStringNotNull(Reader, "name"))
            Assert.Equal(Nothing, Convert.ReadDateNull(Reader, "born"))
            Assert.Equal(Nothing, Convert.ReadDateNotNull(Reader, "born"))
            Assert.True(Convert.ReadMoneyNull(Reader, "price").IsNull)
            ' There are exactly two rows.
            Assert.False(Reader.Read())
        End Using
    End Sub

    ''' <summary>
    ''' Fails on the first row, keeping the reader it was given.
    ''' </summary>
    Private Class FailingFactory
        Implements IDataClassFactory
        ''' <summary>
        ''' The reader is kept so that the test can check after the exception that it was closed.
        ''' </summary>
        Public Reader As SqlClient.SqlDataReader

        Public Function MakeObjectFromRow(ByVal DataReader As SqlClient.SqlDataReader) As Object Implements IDataClassFactory.MakeObjectFromRow
            Reader = DataReader
            Throw New InvalidOperationException()
        End Function
    End Class

    <Fact>
    Public Sub ProcedureReaderIsClosedWhenARowFails()
        Dim Server As New TdsListener
        Server.AddColumn("id", 7)
        Dim Factory As New FailingFactory
        Using Connection As New SqlClient.SqlConnection(Server.ConnectionString)
            Connection.Open()
            ' The factory's exception must reach the caller unchanged, and ProcedureToObjects must
            ' still close the reader it opened.
            Assert.Throws(Of InvalidOperationException)(Function() Query.ProcedureToObjects(Connection, "list", Factory, Nothing, New SqlClient.SqlParameter() {}))
            Assert.True(Factory.Reader.IsClosed)
        End Using
    End Sub

    Private Shared Function Rendered(ByVal Condition As FieldCondition) As String
        Condition.SetDataObject(GetType(Person))
        Return Condition.Render()
    End Function

    <Fact>
    Public Sub FieldConditionsFollowTheDataObjectsTypes()
        Assert.Equal("first_name = 'Ann'", Rendered(New EqualityCondition("FirstName", "Ann")))
        ' A Boolean property is written as 1, a Date as a quoted date and time, and an Integer
        ' without quotes.
        Assert.Equal("active = 1", Rendered(New EqualityCondition("Active", True)))
        Assert.Equal("born >= '2009-01-02 00:00:00'", Rendered(New OperatorCondition("Born", New Date(2009, 1, 2), ">=")))
        Assert.Equal("country_id = 5", Rendered(New EqualityCondition("CountryId", 5)))
        ' A SqlInt32.Null value is refused when the condition is built, with a plain Exception.
        Assert.Throws(Of Exception)(Function() New EqualityCondition("CountryId", System.Data.SqlTypes.SqlInt32.Null))
        Assert.Throws(Of ConditionException)(Function() New EqualityCondition("FirstName", "Ann").Render())
        ' A property Person lacks and a Double property both fail with ConditionException.
        Assert.Throws(Of ConditionException)(Function() Rendered(New EqualityCondition("Missing", 1)))
        Assert.Throws(Of ConditionException)(Function() Rendered(New EqualityCondition("Height", 1.5)))
    End Sub

    <Fact>
    Public Sub ConditionSetsJoinAndSkipEmptyParts()
        Dim Both As New ConditionSet(JoinTypes.WithOr)
        Both.Items.Add(New LiteralCondition("a = 1"))
        Both.Items.Add(New LiteralCondition(""))
        Both.Items.Add(New NotCondition(New LiteralCondition("b = 2 or c = 3")))
        ' The empty literal is dropped, each remaining part is wrapped in parentheses, and the
        ' parts are joined with "or" inside an outer pair.
        Assert.Equal("((a = 1) or (not (b = 2 or c = 3)))", Both.Render())
        Assert.Equal(" where ((a = 1) or (not (b = 2 or c = 3)))", Both.RenderWithWhere())
        Dim One As New ConditionSet(JoinTypes.WithAnd)
        One.Items.Add(New LiteralCondition("a = 1"))
        ' A single part is still wrapped.
        Assert.Equal("(a = 1)", One.Render())
        ' An empty set renders as "", without " where ".
        Assert.Equal("", New ConditionSet(JoinTypes.WithAnd).RenderWithWhere())
        ' Negating an empty condition gives "" and not "not ()".
        Assert.Equal("", New NotCondition(New LiteralCondition("")).Render())
    End Sub

    <Fact>
    Public Sub EqualityConditionsFindCoalesceAndJoinWithAnd()
        Dim Filters As New EqualityConditions
        Filters.Add(New EqualityCondition("FirstName", "Ann"))
        Filters.Add(New EqualityCondition("CountryId", 3))
        Filters.SetDataObject(GetType(Person))
        ' Setting the data object on the collection is enough for its items to render; they are
        ' joined with "and".
        Assert.Equal("((first_name = 'Ann') and (country_id = 3))", Filters.AsConditionSet().Render())
        ' Find gives the value for a field, and Coalesce falls back to 9 when the field is absent.
        Assert.Equal(3, Coalesce(Filters.Find("CountryId"), 9))
        Assert.Equal(9, Coalesce(Filters.Find("Missing"), 9))
    End Sub

    Private Class Names
        Inherits CustomErrors

        ''' <summary>
        ''' A new dictionary is built on each read; ErrorLookup maps constraint names to messages.
        ''' </summary>
        Public Overrides ReadOnly Property ErrorLookup() As Specialized.StringDictionary
            Get
                Dim Lookup As New Specialized.StringDictionary
                ' StringDictionary keys are case-insensitive, so the CK_AGE in the error text can
                ' match this key.
                Lookup.Add("ck_age", "Age must be positive.")
                Return Lookup
            End Get
        End Property

        Public Overrides ReadOnly Property NameLookup() As Specialized.StringDictionary
            Get
                Dim Lookup As New Specialized.StringDictionary
                ' NameLookup maps table names to display names; names missing from it, such as
                ' order_line, appear with spaces instead of underscores.
                Lookup.Add("tbl_person", "person")
                Return Lookup
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Each case checks the translation: duplicate keys name the table, NULL inserts and foreign
    ''' keys name the column, references name both, CHECK uses ErrorLookup, and other text loses its
    ''' driver prefix and gains a full stop.
    ''' </summary>
    <Theory>
    <InlineData("Violation of UNIQUE KEY constraint 'uq'. Cannot insert duplicate key in object 'tbl_person'.", "A person already exists with this name.")>
    <InlineData("Violation of PRIMARY KEY constraint 'pk'. Cannot insert duplicate key in object 'order_line'.", "This order line already exists.")>
    <InlineData("Cannot insert the value NULL into column 'email_address', table 'x'.", "You must enter an email address.")>
    <InlineData("INSERT statement conflicted with COLUMN FOREIGN KEY constraint 'fk'. The conflict occurred in database 'd', table 't', column 'country_id'.", "The country you have entered is invalid or no longer exists in the database. Please select a valid country.")>
    <InlineData("DELETE statement conflicted with COLUMN REFERENCE constraint 'fk'. The conflict occurred in database 'd', table 'invoice', column 'customer_id'.", "You cannot delete this customer as it is still referenced by an invoice.")>
    <InlineData("The CHECK constraint CK_AGE failed.", "Age must be positive.")>
    <InlineData("[Microsoft][SQL Server]Something odd", "Something odd.")>
    Public Sub DatabaseErrorsAreTranslated(ByVal Original As String, ByVal Translated As String)
        ' DBException translates the inner exception's text through the given lookups.
        Dim Error1 As New DBException(New Exception(Original), New Names)
        Assert.Equal(Translated, Error1.Message)
    End Sub

    <Fact>
    Public Sub TransactionCountNoiseIsDropped()
        ' The trailing transaction-count notice is removed, and Translate works without lookups.
        Assert.Equal("Bad thing.", DBException.Translate("Bad thing. Transaction count after EXECUTE indicates that a COMMIT or ROLLBACK TRANSACTION statement is missing. Previous count = 1, current count = 0.", Nothing))
    End Sub

    <Fact>
    Public Sub ExceptionListThrowsOneValidateException()
        Dim Empty As New ExceptionList
        ' An empty list throws nothing.
        Empty.ThrowAll()
        Dim One As New ExceptionList
        One.Add(New InvalidValueException("x"))
        ' One exception is rethrown as a ValidateException carrying that exception's message.
        Assert.Equal("x is not a valid value.", Assert.Throws(Of ValidateException)(Sub() One.ThrowAll()).Message)
        One.Add(New Exception("second"))
        Dim Both As ValidateException = Assert.Throws(Of ValidateException)(Sub() One.ThrowAll())
        ' With several exceptions, the message is an HTML list with one item per exception.
        Assert.StartsWith("<ul><li>x is not a valid value.</li>", Both.Message)
        Assert.IsAssignableFrom(Of Pivot.RecoverableException)(Both)
        ' ToString returns only the message, without a stack trace.
        Assert.Equal(Both.Message, Both.ToString())
        ' Exceptions is read-only, so exceptions can be added only through Add.
        Assert.Throws(Of NotSupportedException)(Sub() One.Exceptions.Add(1))
    End Sub

    <Fact>
    Public Sub PrimaryKeyListsPackAndCompare()
        ' The ParamArray and array constructors give equal lists, and the key order counts.
        Dim Pair As New PrimaryKeyList(3, 14)
        Assert.Equal(New Integer() {3, 14}, Pair.Keys)
        Assert.True(Pair.Equals(New PrimaryKeyList(New Integer() {3, 14})))
        Assert.False(Pair.Equals(New PrimaryKeyList(14, 3)))
        ' Compared with any other type, including a string of the same keys, the result is False.
        Assert.False(Pair.Equals("3|14"))
        Assert.Empty(New PrimaryKeyList().Keys)
    End Sub

End Class
