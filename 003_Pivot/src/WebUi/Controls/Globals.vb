Option Strict On
Imports System
Imports System.Web.UI
Imports Pivot.Reporting
Imports Pivot.Sql

Namespace WebUi.Controls
Public Module Globals

    ''' <summary>
    ''' Both helpers only record a ValidateException in the list. Nothing is thrown until
    ''' ExceptionList.ThrowAll runs.
    ''' </summary>
    Public Sub FlagRequiredValue(ByVal Exceptions As ExceptionList, ByVal Control As IValidateControl)
        Exceptions.Add(New ValidateException(Control.FriendlyName & " is a required value."))
    End Sub

    Public Sub FlagInvalidValue(ByVal Exceptions As ExceptionList, ByVal Control As IValidateControl)
        ' Quotes the entered text; for example, text abc on a control named Start Date gives "abc"
        ' is not a valid value for Start Date.
        Exceptions.Add(New ValidateException("""" & Control.Text & """" & " is not a valid value for " & Control.FriendlyName & "."))
    End Sub

End Module
End Namespace
