''' <summary>
''' Answers the file prompts as a user would, with the answers a test sets.
''' </summary>
Public Class TestHost
    Implements Rest.Desktop.IFileDocumentHost

    Public SaveFilename As String = ""
    Public OpenFilename As String = ""
    Public SaveAnswer As Rest.Desktop.IFileDocumentHost.SaveResponse = Rest.Desktop.IFileDocumentHost.SaveResponse.DontSaveAndContinue
    Public Prompts As Integer

    Public Sub CommitAllChanges() Implements Rest.Desktop.IFileDocumentHost.CommitAllChanges
    End Sub

    Public Function PromptForOpenFilename() As String Implements Rest.Desktop.IFileDocumentHost.PromptForOpenFilename
        Return OpenFilename
    End Function

    Public Function PromptForSaveFilename() As String Implements Rest.Desktop.IFileDocumentHost.PromptForSaveFilename
        Return SaveFilename
    End Function

    Public Function PromptChooseToSaveDocument(ByVal CurrentFilename As String) As Rest.Desktop.IFileDocumentHost.SaveResponse Implements Rest.Desktop.IFileDocumentHost.PromptChooseToSaveDocument
        Prompts += 1
        Return SaveAnswer
    End Function

    Public Shared Sub UseProgramVersion()
        ' Under the test runner there is no entry assembly to take the version from.
        GetType(frmMain).Assembly.GetType("Rest.RestApplication").GetField("_assembly", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, GetType(frmMain).Assembly)
    End Sub

    Public Shared Function TempFile(ByVal Extension As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & "." & Extension)
    End Function

    ''' <summary>
    ''' A reference gene unchanged between the groups and a target whose sample Cps are two
    ''' cycles lower: four times up at an amplification of 2.
    ''' </summary>
    Public Shared Function KnownGenes() As Genes
        Dim Result As New Genes(Globals.RESTMode.REST_Standard)
        Dim Reference As New Gene("REF", Globals.RESTMode.REST_Standard)
        Reference.Reference = True
        Dim Target As New Gene("TRG", Globals.RESTMode.REST_Standard)
        Dim Controls() As Double = {20.1, 20.3, 19.9, 20.2, 19.8, 20.0}
        For Row As Integer = 1 To Controls.Length
            Reference.ControlCps.Add(Row, Controls(Row - 1))
            Reference.SampleCps.Add(Row, Controls(Row - 1))
            Target.ControlCps.Add(Row, Controls(Row - 1) + 5)
            Target.SampleCps.Add(Row, Controls(Row - 1) + 3)
        Next
        Result.Add(Reference)
        Result.Add(Target)
        Return Result
    End Function
End Class
