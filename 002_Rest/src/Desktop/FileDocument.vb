' Tracks one document's file name and unsaved-changes flag, and runs new, open and save through
' three delegates supplied by the owner. An IFileDocumentHost handles the prompts and commits
' pending edits. Before the document is replaced, BeforeClose may ask whether to save. A Cancel
' response or an empty filename from a prompt throws CancelException, which callers must catch to
' stop the command. Each successful command resets the name and flag and then raises FileChanged.
Imports System.IO


Namespace Desktop

Public Class FileDocument
    Implements IFileDocument

    Public Delegate Sub NewMethod()
    Public Delegate Sub OpenMethod(ByVal filename As String)
    Public Delegate Sub SaveMethod(ByVal filename As String)

    Public Event FileChanged(ByVal source As Object, ByVal args As EventArgs)
    Public Event BeforeSave(ByRef Cancel As Boolean)

    Private _PerformNew As NewMethod
    Private _PerformOpen As OpenMethod
    Private _PerformSave As SaveMethod
    Private _Filename As String = ""
    Private _NeedsSave As Boolean = False

    Private _Host As IFileDocumentHost

    Sub New(ByVal host As IFileDocumentHost, ByVal performNew As NewMethod, ByVal performOpen As OpenMethod, ByVal performSave As SaveMethod)
        _Host = host
        _PerformNew = performNew
        _PerformOpen = performOpen
        _PerformSave = performSave
    End Sub

    Public Sub NewFile() Implements IFileDocument.NewFile
        ' Edits held by the host are committed first, so they count before the save prompt is
        ' decided.
        _Host.CommitAllChanges()
        BeforeClose()
        _PerformNew.Invoke()
        _Filename = ""
        _NeedsSave = False
        RaiseEvent FileChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Prompts only when NeedsSave is set. Any response other than SaveAndContinue or Cancel lets
    ''' the caller go on without saving. A Save that is itself cancelled also throws out of here and
    ''' stops the caller.
    ''' </summary>
    Private Sub BeforeClose()
        If NeedsSave Then
            Select Case _Host.PromptChooseToSaveDocument(DisplayFilename)
                Case IFileDocumentHost.SaveResponse.SaveAndContinue
                    Save()
                Case IFileDocumentHost.SaveResponse.Cancel
                    Throw New CancelException()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Loads the file directly, without BeforeClose or any prompt; the parameterless overload does
    ''' those first. The name and flag change only after the delegate returns, so a failing load
    ''' leaves them as they were.
    ''' </summary>
    Public Sub Open(ByVal filename As String) Implements IFileDocument.Open
        _PerformOpen.Invoke(filename)
        _Filename = filename
        _NeedsSave = False
        RaiseEvent FileChanged(Me, New EventArgs)
    End Sub

    Public Sub Open() Implements IFileDocument.Open
        BeforeClose()
        Dim filename As String = _Host.PromptForOpenFilename()
        If filename = "" Then
            Throw New CancelException()
        End If
        Open(filename)
    End Sub

    ''' <summary>
    ''' A BeforeSave handler can veto the save through its ByRef argument. An untitled document
    ''' falls back to the save-as prompt, and the name is stored only after the delegate succeeds.
    ''' </summary>
    Public Sub Save() Implements IFileDocument.Save
        _Host.CommitAllChanges()
        Dim cancelsave As Boolean = False
        RaiseEvent BeforeSave(cancelsave)
        If cancelsave Then Throw New CancelException()
        Dim filename As String = _Filename
        If filename = "" Then
            filename = _Host.PromptForSaveFilename()
            If filename = "" Then Throw New CancelException()
        End If
        _PerformSave.Invoke(filename)
        _Filename = filename
        _NeedsSave = False
        RaiseEvent FileChanged(Me, New EventArgs)
    End Sub

    Public Sub SaveAs() Implements IFileDocument.SaveAs
        _Host.CommitAllChanges()
        Dim cancelsave As Boolean = False
        RaiseEvent BeforeSave(cancelsave)
        If cancelsave Then Throw New CancelException()
        Dim filename As String = _Host.PromptForSaveFilename()
        If filename = "" Then Throw New CancelException()
        _PerformSave.Invoke(filename)
        _Filename = filename
        _NeedsSave = False
        RaiseEvent FileChanged(Me, New EventArgs)
    End Sub

    Public Property NeedsSave() As Boolean
        Get
            Return _NeedsSave
        End Get
        Set(value As Boolean)
            _NeedsSave = value
        End Set
    End Property

    Public ReadOnly Property DisplayFilename() As String Implements IFileDocument.DisplayFilename
        Get
            ' For example, a stored name of plate.xml displays as plate.
            If _Filename = "" Then Return "Untitled Document"
            Return Path.GetFileNameWithoutExtension(_Filename)
        End Get
    End Property

    ''' <summary>
    ''' Quitting reuses NewFile, so it commits, may prompt to save, and can throw CancelException to
    ''' abort the quit.
    ''' </summary>
    Public Sub Quit() Implements IFileDocument.Quit
        NewFile()
    End Sub

    Public ReadOnly Property Filename() As String Implements IFileDocument.Filename
        Get
            Return _Filename
        End Get
    End Property
End Class

''' <summary>
''' Thrown to unwind a command that the user or a BeforeSave handler cancelled.
''' </summary>
Public Class CancelException
    Inherits Exception

    Sub New()
        MyBase.New("Operation cancelled.")
    End Sub
End Class

End Namespace
