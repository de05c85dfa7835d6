Public Module RestApplication

    ''' <summary>
    ''' The entry assembly is the running program, so versions reported are its own.
    ''' </summary>
    Private _assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly
    
    Public ReadOnly Property ProductVersion() As String
        Get
            Dim Version As String = _assembly.GetName.Version.ToString()
            Dim Parts As String() = Version.Split(New Char(){"."c})
            Return String.Join(".", Parts, 0, 3)
        End Get
    End Property

    Public ReadOnly Property Assembly() As System.Reflection.Assembly
        Get
            Return _assembly
        End Get
    End Property

End Module
