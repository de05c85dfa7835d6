' Holds a URL as the prefix before ? plus a name-value collection of query parameters. Callers
' edit the collection directly, then turn it back into a string with ToString.
Imports System.Web
Imports System.Collections.Specialized

Namespace WebUi

Public Class Url

    Private _Prefix As String
    Public Parameters As New NameValueCollection

    Public Sub New(ByVal ContextUrl As Url, ByVal RelativeUrl As String)
        Try
            If Not RelativeUrl.StartsWith("/") Then
                Dim AbsoluteUri As New System.Uri(RelativeUrl)
            End If
            Parse(RelativeUrl)
        Catch ex As Exception
            Dim BaseUrl As String
            BaseUrl = ContextUrl.ToString()
            If Not BaseUrl.EndsWith("/") Then
                BaseUrl = BaseUrl.Substring(0, BaseUrl.LastIndexOf("/") + 1)
            End If
            Parse(BaseUrl & RelativeUrl)
        End Try
    End Sub

    Public Sub New(ByVal Url As System.Uri)
        Me.New(Url.ToString())
    End Sub

    Public Sub New(ByVal Url As String)
        Parse(Url)
    End Sub

    Public ReadOnly Property Prefix() As String
        Get
            Return _Prefix
        End Get
    End Property

    ''' <summary>
    ''' Parameters are added, so a repeated name gathers both values and reads back comma-joined.
    ''' Example: x=1&amp;y=a%20b gives x as 1 and y as a b.
    ''' </summary>
    Private Sub Parse(ByVal Url As String)
        Dim Parts() As String = Url.Split("?"c)
        _Prefix = Parts(0)
        If Parts.Length > 1 Then
            Dim Query As String = Url.Split("?"c)(1)
            ' Empty pairs, as from a doubled or trailing &, are skipped.
            Dim Pairs() As String = Query.Split(New Char() {"&"c}, StringSplitOptions.RemoveEmptyEntries)
            For Each Pair As String In Pairs
                ' A pair without = has an empty value; only values are URL-decoded, names stay as
                ' written.
                Dim NameValue() As String = Pair.Split("="c)
                Dim Value As String = If(NameValue.Length > 1, HttpUtility.UrlDecode(NameValue(1)), "")
                Parameters.Add(NameValue(0), Value)
            Next
        End If
    End Sub

    Public Function ToSystemUri() As System.Uri
        Return New System.Uri(ToString())
    End Function

    ''' <summary>
    ''' Names are written raw and values URL-encoded, so a decoded y of a b comes back as y=a+b.
    ''' With no parameters, only the prefix is returned.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim Pairs As New ArrayList
        Dim Result As String
        Dim Key As String
        For Each Key In Parameters.Keys
            Pairs.Add(Key & "=" & HttpUtility.UrlEncode(Parameters(Key)))
        Next
        Result = Prefix
        If Pairs.Count > 0 Then
            Result = Result & "?" & Join(Pivot.Lists.Global.ToStringArray(Pairs), "&")
        End If
        Return Result
    End Function

End Class

End Namespace
