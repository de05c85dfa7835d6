Namespace Xml
Friend Module Globals
    ''' <summary>
    ''' A fixed pattern with no fractions or time zone. Its 19-character length is the only shape
    ''' check FromXmlDate makes.
    ''' </summary>
    Const FormatString = "yyyy-MM-ddTHH:mm:ss"

#Region " Dates "

    Function ToXmlDate(ByVal Rhs As Date) As String
        ' Invariant culture keeps the separators and digits the same whatever the server locale
        ' is.
        Return Rhs.ToString(FormatString, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Function FromXmlDate(ByVal Rhs As String) As Date
        ' After the length check, each field is cut at a fixed offset: year 0–3, month 5–6, day
        ' 8–9, hour 11–12, minutes 14–15, seconds 17–18. Separator characters are never checked;
        ' non-numeric fields make CInt throw, and out-of-range values make the Date constructor
        ' throw.
        If Rhs.Length <> FormatString.Length Then
            Throw New Exception("Invalid type")
        End If
        Dim Year As Integer = CInt(Rhs.Substring(0, 4))
        Dim Month As Integer = CInt(Rhs.Substring(5, 2))
        Dim Day As Integer = CInt(Rhs.Substring(8, 2))

        Dim Hour As Integer = CInt(Rhs.Substring(11, 2))
        Dim Minutes As Integer = CInt(Rhs.Substring(14, 2))
        Dim Seconds As Integer = CInt(Rhs.Substring(17, 2))

        Return New Date(Year, Month, Day, Hour, Minutes, Seconds)
    End Function

#End Region

#Region " Numbers "

    Function ToXmlNumber(ByVal Rhs As Double) As String
        ' Invariant culture writes a dot decimal separator, which matches the parse in
        ' FromXmlNumber.
        Return Rhs.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Function FromXmlNumber(ByVal Rhs As String) As Double
        If Rhs = "" Then
            ' An empty string maps to NaN rather than an error; any other text that does not parse
            ' throws.
            Return System.Double.NaN
        End If
        Return System.Double.Parse(Rhs, System.Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

#Region " Numbers Array "
    Function ToXmlNumbers(ByVal Rhs() As Double) As String
        Dim Result As New System.Text.StringBuilder
        Dim Element As Double
        For Each Element In Rhs
            Result.Append(ToXmlNumber(Element))
            Result.Append(" ")
        Next

        ' Values are separated by single spaces; for example, {1.5, 2} becomes "1.5 2". TrimEnd
        ' drops the trailing space, and an empty array gives an empty string.
        Return Result.ToString.TrimEnd()
    End Function

    Function FromXmlNumbers(ByVal Rhs As String) As Double()
        ' After trimming, an empty string gives an empty array. Two spaces in a row produce an
        ' empty piece that parses as NaN, so "1  2" gives {1, NaN, 2}.
        Rhs = Trim(Rhs)
        If Rhs = "" Then
            Return New Double() {}
        End If
        Dim Elements As New ArrayList
        Dim Element As String
        For Each Element In Split(Rhs, " ")
            Elements.Add(FromXmlNumber(Element))
        Next
        Return Pivot.Lists.ToDoubleArray(Elements)
    End Function
#End Region

#Region " Boolean "
    Function ToXmlBoolean(ByVal Rhs As Boolean) As String
        ' Writes exactly "True" or "False", the strings FromXmlBoolean compares against.
        Return IIf(Rhs, "True", "False")
    End Function

    Function FromXmlBoolean(ByVal Rhs As String) As Boolean
        ' The comparison is case-sensitive: only "True" is true, so "true", "1" and an empty
        ' string all read as False.
        Return Rhs = "True"
    End Function
#End Region

End Module
End Namespace
