''' <summary>
''' Opens the main form, passing a file with quotes stripped when exactly one command-line argument
''' follows the program name.
''' </summary>
Module Startup

    Sub Main()
        Dim Args() As String = Environment.GetCommandLineArgs()
        If Args.Length = 2 Then
            Dim filename As String = Replace(Args(1), """", "")
            frmMain.Open(filename)
        Else
            frmMain.Open()
        End If
    End Sub

End Module
