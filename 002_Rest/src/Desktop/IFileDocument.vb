Option Strict On


Namespace Desktop

    ''' <summary>
    ''' Declares the file commands a document exposes; Open is overloaded, with one form taking a
    ''' filename and one taking none, and the name is exposed in two read-only forms, one of them
    ''' for display.
    ''' </summary>
    Public Interface IFileDocument
        Sub NewFile()
        Sub Open(ByVal filename As String)
        Sub Open()
        Sub Save()
        Sub SaveAs()
        Sub Quit()
        ReadOnly Property DisplayFilename As String
        ReadOnly Property Filename As String
    End Interface

    ''' <summary>
    ''' Declares what a document's host must supply: committing all pending changes, prompting for
    ''' filenames to open and save, and asking whether to save the current document.
    ''' </summary>
    Public Interface IFileDocumentHost
        Sub CommitAllChanges()
        Function PromptForOpenFilename() As String
        Function PromptForSaveFilename() As String
        ''' <summary>
        ''' The answer is one of the three SaveResponse values nested in this interface.
        ''' </summary>
        Function PromptChooseToSaveDocument(ByVal currentFilename As String) As SaveResponse
        ''' <summary>
        ''' Explicit values: Cancel is 2.
        ''' </summary>
        Enum SaveResponse
            SaveAndContinue = 0
            DontSaveAndContinue = 1
            Cancel = 2
        End Enum
    End Interface

End Namespace
