' Commands and filename properties a document offers to the UI, implemented by FileDocument.
Namespace Desktop

Public Interface IFileDocument

    Sub NewFile()
    Sub Open(ByVal Filename As String)
    Sub Open()
    Sub Save()
    Sub SaveAs()
    Sub Quit()

    ReadOnly Property DisplayFilename() As String
    ReadOnly Property Filename() As String

End Interface

End Namespace
