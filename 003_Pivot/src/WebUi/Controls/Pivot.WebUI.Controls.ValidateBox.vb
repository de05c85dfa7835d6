' Converts the text box contents into typed values through overloaded Store methods. On success
' each overload writes the value to the ByRef Out parameter and returns True. On failure it
' reports the control to Globals together with the supplied exception list, returns False and
' leaves Out untouched. Empty text is handled per target type: for Integer, Double and Decimal it
' is reported as a missing required value; the SqlTypes overloads store Null; the Date overload
' stores the default Date. FriendlyName and the Text passthrough satisfy IValidateControl for the
' validation code.
Option Strict On

Namespace WebUi.Controls

    '''<summary>
    ''' Textbox designed to be used with the validation controls
    ''' </summary>
Public Class ValidateBox
    Inherits SmartTextBox
    Implements IValidateControl

    Public Overloads Function Store(ByRef Out As String, ByVal Exceptions As Sql.ExceptionList) As Boolean
        ' Any text, including "", is a valid string, so this overload never reports anything.
        Out = Text
        Return True
    End Function

    Public Overloads Function Store(ByRef Out As Integer, ByVal Exceptions As Sql.ExceptionList) As Boolean
        Dim ReturnValue As Boolean = True

        ' Empty text means a required value is missing, which is reported differently from
        ' unparseable text.
        If Text = "" Then
            Globals.FlagRequiredValue(Exceptions, Me)
            ReturnValue = False
        Else
            Try
                ' CInt on a string covers both bad format ("abc") and overflow ("3000000000");
                ' each exception lands in the Catch and is flagged as invalid.
                Out = CInt(Text)
            Catch ex As Exception
                Globals.FlagInvalidValue(Exceptions, Me)
                ReturnValue = False
            End Try
        End If

        Return ReturnValue
    End Function

    Public Overloads Function Store(ByRef Out As System.Data.SqlTypes.SqlInt32, ByVal Exceptions As Sql.ExceptionList) As Boolean
        Dim ReturnValue As Boolean

        ' For SqlInt32 an empty box is a legitimate database Null rather than an error.
        If Text = "" Then
            Out = System.Data.SqlTypes.SqlInt32.Null
            ReturnValue = True
        Else
            Try
                Out = New System.Data.SqlTypes.SqlInt32(CInt(Text))
                ReturnValue = True
            Catch ex As Exception
                Globals.FlagInvalidValue(Exceptions, Me)
                ReturnValue = False
            End Try
        End If

        Return ReturnValue
    End Function

    Public Overloads Function Store(ByRef Out As Double, ByVal Exceptions As Sql.ExceptionList) As Boolean
        Dim ReturnValue As Boolean = True

        If Text = "" Then
            Globals.FlagRequiredValue(Exceptions, Me)
            ReturnValue = False
        Else
            Try
                ' CDbl parses using the current culture, so the accepted decimal separator depends
                ' on the server culture.
                Out = CDbl(Text)
            Catch ex As Exception
                Globals.FlagInvalidValue(Exceptions, Me)
                ReturnValue = False
            End Try
        End If

        Return ReturnValue
    End Function

    Public Overloads Function Store(ByRef Out As System.Data.SqlTypes.SqlDouble, ByVal Exceptions As Sql.ExceptionList) As Boolean
        Dim ReturnValue As Boolean

        If Text = "" Then
            Out = System.Data.SqlTypes.SqlDouble.Null
            ReturnValue = True
        Else
            Try
                Out = New System.Data.SqlTypes.SqlDouble(CDbl(Text))
                ReturnValue = True
            Catch ex As Exception
                Globals.FlagInvalidValue(Exceptions, Me)
                ReturnValue = False
            End Try
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same rules as the Double overload, but CDec keeps exact decimal digits.
    ''' </summary>
    Public Overloads Function Store(ByRef Out As System.Decimal, ByVal Exceptions As Sql.ExceptionList) As Boolean
        Dim ReturnValue As Boolean = True

        If Text = "" Then
            Globals.FlagRequiredValue(Exceptions, Me)
            ReturnValue = False
        Else
            Try
                Out = CDec(Text)
            Catch ex As Exception
                Globals.FlagInvalidValue(Exceptions, Me)
                ReturnValue = False
            End Try
        End If

        Return ReturnValue
    End Function

    Public Overloads Function Store(ByRef Out As System.Data.SqlTypes.SqlMoney, ByVal Exceptions As Sql.ExceptionList) As Boolean
        Dim ReturnValue As Boolean

        If Text = "" Then
            Out = System.Data.SqlTypes.SqlMoney.Null
            ReturnValue = True
        Else
            Try
                ' The text is parsed as Decimal first and then wrapped, so SqlMoney range errors
                ' are also caught and flagged.
                Out = New System.Data.SqlTypes.SqlMoney(CDec(Text))
                ReturnValue = True
            Catch ex As Exception
                Globals.FlagInvalidValue(Exceptions, Me)
                ReturnValue = False
            End Try
        End If

        Return ReturnValue
    End Function

    Public Overloads Function Store(ByRef Out As Date, ByVal Exceptions As Sql.ExceptionList) As Boolean
        Dim ReturnValue As Boolean

        If Text = "" Then
            ' Empty text gives the Date default, midnight on 1 January 0001, and counts as
            ' success.
            Out = CType(Nothing, Date)
            ReturnValue = True
        ElseIf IsDate(Text) Then
            Out = CDate(Text)
            ReturnValue = True
        Else
            Globals.FlagInvalidValue(Exceptions, Me)
            ReturnValue = False
        End If

        Return ReturnValue
    End Function

    Public ReadOnly Property FriendlyName() As String Implements IValidateControl.FriendlyName
        Get
            ' Reads a custom "FriendlyName" attribute from the markup; it is Nothing when the
            ' attribute is absent.
            Return Attributes("FriendlyName")
        End Get
    End Property

    ''' <summary>
    ''' Private member that exists only to satisfy IValidateControl.Text by returning the box's
    ''' Text.
    ''' </summary>
    Private ReadOnly Property IValidateControl_Text() As String Implements IValidateControl.Text
        Get
            Return Text
        End Get
    End Property
End Class
End Namespace
