' P3: Text.CsvLineParser.
Public Class CsvLineParserTests

    ''' <summary>
    ''' Each expected value is the fields joined with "|". A comma inside quotes stays in its field,
    ''' and a doubled quote inside quotes becomes one quote.
    ''' </summary>
    <Theory>
    <InlineData("A,B", "A|B")>
    <InlineData("", "")>
    <InlineData("""x,y"",z", "x,y|z")>
    <InlineData("""a""""b""", "a""b")>
    Public Sub ParsesFieldsAndQuotes(ByVal Line As String, ByVal Fields As String)
        Assert.Equal(Fields, String.Join("|", Pivot.Text.CsvLineParser.Parse(Line)))
    End Sub

End Class
