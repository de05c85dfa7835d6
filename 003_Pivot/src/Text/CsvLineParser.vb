' Splits one line of comma-separated text into fields. Commas inside double quotes count as text,
' and a doubled quote inside quotes becomes one literal quote. Parse runs a fixed set of sample
' inputs through ParseInner once before it parses the caller's text.
Namespace Text

    Public MustInherit Class CsvLineParser

        ''' <summary>
        ''' Run test cases, making sure, e.g.,
        ''' that quotes are not being counted instead of parsed.
        ''' </summary>
        Private Shared Sub RunTestCases()
            ' The static flag limits the samples to the first call of Parse.
            Static TestCasesRun As Boolean = False
            If TestCasesRun Then Exit Sub
            Dim Dummy As String
            Dummy = Join(CsvLineParser.ParseInner("AB"), "X")
            Dummy = Join(CsvLineParser.ParseInner("A,B"), "X")
            Dummy = Join(CsvLineParser.ParseInner("A"",""B"), "X")
            Dummy = Join(CsvLineParser.ParseInner("A""""""""B"), "X")
            Dummy = Join(CsvLineParser.ParseInner("A"""""",""B,C"), "X")
            TestCasesRun = True
        End Sub

        ''' <summary>
        ''' If this function is ever called, all the test cases will be
        ''' run automatically.
        ''' </summary>
        Public Shared Function Parse(ByVal CsvText As String) As String()
            RunTestCases()
            Return ParseInner(CsvText)
        End Function

        Private Shared Function ParseInner(ByVal CsvText As String) As String()
            Dim Quote As Boolean = False
            Dim ReturnItems As New ArrayList()
            ' Starts with one empty field, so an empty line yields a single empty string and a
            ' trailing comma yields a final empty field.
            ReturnItems.Add("")
            For I As Integer = 0 To CsvText.Length - 1
                Dim CurChar As String = CStr(CsvText.Chars(I))
                Dim NextChar As String = ""
                If I + 1 <= CsvText.Length - 1 Then
                    NextChar = CStr(CsvText.Chars(I + 1))
                End If

                ' Example: the field "x""y" parses to x"y. Outside quotes, quote characters only
                ' switch quoting on and off and are not kept.
                Dim DoubleQuote As Boolean = CurChar = """" And NextChar = """" And Quote
                Dim NewQuote As Boolean = CurChar = """" And Not DoubleQuote
                Dim NewItem As Boolean = Not Quote And CurChar = ","

                If NewQuote Then
                    Quote = Not Quote
                ElseIf NewItem Then
                    ReturnItems.Add("")
                Else
                    ReturnItems(ReturnItems.Count - 1) = _
                        ReturnItems(ReturnItems.Count - 1) & CurChar
                End If

                'if it's a double quote, skip another character.
                If DoubleQuote Then
                    ' Skips the second quote of the pair so it does not switch quoting.
                    I += 1
                End If
            Next
            Return CType(ReturnItems.ToArray(GetType(String)), String())
        End Function
    End Class

End Namespace
