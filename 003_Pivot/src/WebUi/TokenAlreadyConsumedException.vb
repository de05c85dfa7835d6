Namespace WebUi

    ''' <summary>
    ''' Raised when a request token has already been used, i.e. a request was resubmitted.
    ''' </summary>
    Public Class TokenAlreadyConsumedException
        Inherits RecoverableException

        Public Sub New()
            ' The text is aimed at end users and names a browser refresh as the cause.
            MyBase.New("An attempt to resubmit the previous request was detected and cancelled. Requests cannot be resubmitted by using the browser refresh command.")
        End Sub

    End Class

End Namespace
