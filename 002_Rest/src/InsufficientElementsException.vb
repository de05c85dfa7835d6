''' <summary>
''' Exception thrown by RestList.MinRow and MaxRow when the list holds no rows.
''' </summary>
Public Class InsufficientElementsException
    Inherits Exception

    Sub New()
    End Sub
End Class
