Namespace Sql

    ''' <summary>
    ''' A base for classes providing customized handling for sql errors
    ''' </summary>
    Public MustInherit Class CustomErrors

        ''' <summary>
        ''' A lookup table for comma separated phrases that should result
        ''' in a custom error.
        ''' </summary>
        MustOverride ReadOnly Property ErrorLookup() As Collections.Specialized.StringDictionary

        ''' <summary>
        ''' A lookup table for errors that mean something different than what 
        ''' they normally display. E.g., when a user enters a phone number, but
        ''' the database column is actually called "service_a_number", you may
        ''' want to put an entry in this table converting "service_a_number" to
        ''' "phone number".
        ''' </summary>
        MustOverride ReadOnly Property NameLookup() As Collections.Specialized.StringDictionary
    End Class

End Namespace
