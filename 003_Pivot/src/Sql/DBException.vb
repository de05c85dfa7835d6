' Turns database exception text into messages for users. The constructor that takes an exception
' keeps the raw text in OriginalError and stores Translate's output as Message. Translate first
' cuts a trailing transaction-count notice through ErrorFilter. It then tries the caller's
' ErrorLookup phrases, then a fixed series of server message patterns, and finally keeps the text
' after the last bracket. Humanise and PrependA turn quoted object and column names into readable
' nouns with a fitting article.
Option Explicit On

Imports System.Text.RegularExpressions

Namespace Sql

''' <summary>
''' Represent an exception from the Db class.
''' </summary>
Public Class DBException
    Inherits Exception

    ''' <summary>
    ''' Holds the untranslated text beside the translated Message; the two are equal when the
    ''' exception is built from a string.
    ''' </summary>
    Public ReadOnly OriginalError As String

    ''' <summary>
    ''' Create a new DBException
    ''' </summary>
    ''' <param name="CustomErrors">A lookup of custom errors</param>
    Sub New(ByVal E As System.Exception, ByVal CustomErrors As CustomErrors)
        _Message = Translate(E.Message, CustomErrors)
        OriginalError = E.Message
    End Sub

    Private _Message As String

    ''' <summary>
    ''' Creates a new DBException
    ''' </summary>
    Sub New(ByVal Message As String)
        _Message = Message
        OriginalError = Message
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _Message
    End Function

    ''' <summary>
    ''' Matches the server's notice about a transaction count mismatch and captures the previous and
    ''' current counts, so ErrorFilter can decide whether to drop it.
    ''' </summary>
    Private Shared TransactionFilter As New Regex("(?<begin>Transaction count after EXECUTE indicates that a COMMIT or ROLLBACK TRANSACTION statement is missing. Previous count = (?<prev>[0-9]+), current count = (?<curr>[0-9]+).)")

    ''' <summary>
    ''' Filters inappropriate errors from the string.
    ''' </summary>
    Private Shared Function ErrorFilter(ByVal ErrorDescription As String)
        ' Line breaks become spaces, so the description is matched and cut as a single line.
        ErrorDescription = Replace(ErrorDescription, vbCrLf, " ")
        Dim Match As Match = TransactionFilter.Match(Trim(ErrorDescription))
        If Match.Success Then
            ' The character just before the notice is also excluded, normally its separating
            ' space; a notice at the very start leaves the text unchanged.
            Dim Begin As Integer = Match.Groups("begin").Index - 1
            If Begin < 0 Then
                Return ErrorDescription
            End If
            Dim Filtered As String = Left(ErrorDescription, Begin)
            Dim Previous As Integer = CInt(Match.Groups("prev").Value)
            Dim Current As Integer = CInt(Match.Groups("curr").Value)
            ' The shortened text is returned only when the count fell. For example, "previous
            ' count = 1, current count = 0" drops the notice, while an increase returns the full
            ' description.
            If Current < Previous Then
                Return Filtered
            End If
        End If
        Match = Nothing
        Return ErrorDescription
    End Function

    ''' <summary>
    ''' Translate the English into something more user readable
    ''' </summary>
    ''' <param name="CustomErrors">A resource which provides custom error
    ''' handling.</param>
    Public Shared Function Translate(ByVal ErrorDescription As String, _
        ByVal CustomErrors As CustomErrors) As String

        Dim ErrorLookup As Collections.Specialized.StringDictionary
        Dim NameLookup As Collections.Specialized.StringDictionary
        ' With no CustomErrors both lookups are empty, so only the built-in patterns and the
        ' fallback apply.
        If CustomErrors Is Nothing Then
            ErrorLookup = New System.Collections.Specialized.StringDictionary()
            NameLookup = New System.Collections.Specialized.StringDictionary()
        Else
            ErrorLookup = CustomErrors.ErrorLookup
            NameLookup = CustomErrors.NameLookup
        End If

        ErrorDescription = CStr(ErrorFilter(ErrorDescription))

        'custom error
        For Each Key As String In ErrorLookup.Keys
            ' StringDictionary stores its keys in lowercase, so they are compared against the
            ' lowercased description. A key may contain Like wildcards, and the first key found in
            ' enumeration order wins.
            If ErrorDescription.ToLower Like "*" & Key & "*" Then
                Return ErrorLookup(Key)
            End If
        Next

        'unique constraint violation
        Dim ObjectName, ColumnName As String
        Dim ReturnMessage As String
        ' The branches are tried in order and the first match decides the message; from here on
        ' the code works on the filtered text, which is not lowercased.
        If ErrorDescription Like "*Violation of UNIQUE KEY constraint*" Then
            If ErrorDescription Like "*in object '*'*" Then
                ' The name is the text between "in object '" and the next quote; 'order_item'
                ' gives "An order item already exists with this name."
                ObjectName = Split(Split(ErrorDescription, "in object '")(1), "'")(0)
                ObjectName = Humanise(ObjectName, NameLookup)
            Else
                ObjectName = "object"
            End If
            ReturnMessage = PrependA("A", ObjectName) & " already exists with this name."

            'primary key unique violation
        ElseIf ErrorDescription Like "*Violation of PRIMARY KEY constraint*" Then
            If ErrorDescription Like "*in object '*'*" Then
                ObjectName = Split(Split(ErrorDescription, "in object '")(1), "'")(0)
                ObjectName = Humanise(ObjectName, NameLookup)
            Else
                ObjectName = "object"
            End If
            ReturnMessage = "This " & ObjectName & " already exists."

            'null violation
        ElseIf ErrorDescription Like "*Cannot insert the value NULL *" Then
            ' Example: column 'customer_id' becomes "customer id", then "customer", which gives
            ' "You must enter a customer."
            ColumnName = Split(Split(ErrorDescription, "column '")(1), "'")(0)
            ColumnName = Humanise(ColumnName, NameLookup)
            ReturnMessage = "You must enter " & PrependA("a", ColumnName) & "."

            'foreign key constraint on insert/update
        ElseIf ErrorDescription Like "*statement conflicted with COLUMN FOREIGN KEY*" Then
            ColumnName = Split(Split(ErrorDescription, "column '")(1), "'")(0)
            ColumnName = Humanise(ColumnName, NameLookup)
            ReturnMessage = "The " & ColumnName & " you have entered is invalid or no longer " & _
                "exists in the database. Please select a valid " & ColumnName & "."

            'foreign key constraint on delete
        ElseIf ErrorDescription Like "*DELETE statement conflicted with COLUMN REFERENCE*" Then
            Dim ReferencingTable As String
            ' The referencing table and the column are each taken from the first quoted name that
            ' follows "table '" and "column '".
            ReferencingTable = Split(Split(ErrorDescription, "table '")(1), "'")(0)
            ReferencingTable = Humanise(ReferencingTable, NameLookup)
            ColumnName = Split(Split(ErrorDescription, "column '")(1), "'")(0)
            ColumnName = Humanise(ColumnName, NameLookup)
            ReturnMessage = "You cannot delete this " & ColumnName & " as it is still referenced by " & _
                PrependA("a", ReferencingTable) & "."

            'foreign key constraint within same table
        ElseIf ErrorDescription Like "*DELETE statement conflicted with COLUMN SAME TABLE REFERENCE*" Then
            Dim TableName As String
            TableName = Split(Split(ErrorDescription, "table '")(1), "'")(0)
            TableName = Humanise(TableName, NameLookup)
            ColumnName = Split(Split(ErrorDescription, "column '")(1), "'")(0)
            ColumnName = Humanise(ColumnName, NameLookup)
            ReturnMessage = "You cannot delete this " & TableName & _
                ", as another " & TableName & " references it as " & PrependA("a", ColumnName) & "."

            'permission denied
        ElseIf ErrorDescription Like "* permission denied*" Then
            ReturnMessage = "You do not have appropriate permissions to perform that operation."

            'database deadlock
        ElseIf (ErrorDescription Like "*Timeout expired*") Then
            ReturnMessage = "A database deadlock has occurred while trying to perform" & _
                " this operation. This can occur when two operations try to access" & _
                " the same information simultaneously. This lock will clear in" & _
                " approximately 15 minutes. Please try again then, and contact" & _
                " support if the problem persists."

        ElseIf ErrorDescription Like "*uses a value of the wrong type for the current*" Then
            ReturnMessage = "The text you entered was too long. Please revise your entry."
        Else
            ' Strips leading bracketed provider tags by keeping only the text after the last "]",
            ' so "[A][B]Bad row" becomes "Bad row".
            If ErrorDescription Like "*]*" Then
                'Database Error: [Data Provider]Main Error Text
                ErrorDescription = Mid(ErrorDescription, InStrRev(ErrorDescription, "]") + 1)
            End If
            ReturnMessage = ErrorDescription
            ' A full stop is added unless the text already ends with one, which gives "Bad row."
            ' in the example above.
            If Not ErrorDescription Like "*." Then
                ReturnMessage = ErrorDescription & "."
            End If
        End If
        Return ReturnMessage
    End Function


    Private Shared Function Humanise(ByVal Name As String, _
        ByVal NameLookup As Collections.Specialized.StringDictionary) As String

        ' The raw name is looked up first, so an entry can map an exact column name, including one
        ' with underscores.
        If Not NameLookup Is Nothing AndAlso NameLookup.ContainsKey(Name) Then Return NameLookup(Name)

        ' If there is no exact entry, underscores become spaces, a trailing " id" is dropped, and
        ' the result is looked up again; "parent_id" becomes "parent".
        Name = Replace(Name, "_", " ")
        If Name Like "* id" Then
            Name = Left(Name, Len(Name) - Len(" id"))
        End If
        If Not NameLookup Is Nothing AndAlso NameLookup.ContainsKey(Name) Then Return NameLookup(Name)

        Return Name
    End Function

    Private Shared Function PrependA(ByVal A As String, ByVal Word As String)
        ' Chooses "an" only for words that begin with a vowel from the lowercase set [aeiou]; the
        ' A argument supplies the capital or small letter.
        If Word Like "[aeiou]*" Then
            Return A & "n " & Word
        Else
            Return A & " " & Word
        End If
    End Function

End Class

End Namespace
