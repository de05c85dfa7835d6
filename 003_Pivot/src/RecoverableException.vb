Public Class RecoverableException
    Inherits Exception

    Protected _Message As String 'the location variable

    ''' <summary>
    ''' The message is not passed to the base constructor. Message and ToString return _Message
    ''' instead.
    ''' </summary>
    Sub New(ByVal Message As String)
        Me._Message = Message
    End Sub

    Overrides ReadOnly Property Message() As String 'the property which encapsulates the location variable
        Get
            Return _Message
        End Get
    End Property

    ''' <summary>
    ''' Returns only the message, without the type name or stack trace.
    ''' </summary>
    Overrides Function ToString() As String
        Return _Message
    End Function

End Class
