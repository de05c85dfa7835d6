' Coordinates new, open, save and save-as for one document, leaving the file work to three
' delegates given at construction and every user prompt to an IFileDocumentHost. NewFile, Save and
' SaveAs first ask the host to commit pending edits. Each operation then runs its delegate. Only
' after the delegate returns does it update the stored filename, clear the dirty flag and raise
' FileChanged, so a delegate that throws leaves that state untouched. A user declining a prompt
' surfaces as CancelException, which stops the whole command at that point.
Imports System.IO

Namespace Desktop

''' <summary>
''' Callbacks the UI supplies; an empty string from either filename prompt is read as the user
''' cancelling.
''' </summary>
Public Interface IFileDocumentHost
    Sub CommitAllChanges()
    Function PromptForOpenFilename() As String
    Function PromptForSaveFilename() As String
    Function PromptChooseToSaveDocument(ByVal CurrentFilename As String) As SaveResponse

    Enum SaveResponse
        SaveAndContinue
        DontSaveAndContinue
        Cancel
    End Enum

End Interface

Public Class FileDocument
    Implements IFileDocument

    Public Event FileChanged(ByVal source As Object, ByVal args As EventArgs)

    Public Delegate Sub NewMethod()
    Public Delegate Sub OpenMethod(ByVal Filename As String)
    Public Delegate Sub SaveMethod(ByVal Filename As String)

    Private _PerformNew As NewMethod
    Private _PerformOpen As OpenMethod
    Private _PerformSave As SaveMethod

    Private _Filename As String = ""
    ''' <summary>
    ''' Set to True only from outside through NeedsSave; this class only ever clears it, after a
    ''' successful new, open or save.
    ''' </summary>
    Private _NeedsSave As Boolean = False

    Private _Host As IFileDocumentHost

    Sub New(ByVal Host As IFileDocumentHost, ByVal PerformNew As NewMethod, ByVal PerformOpen As OpenMethod, ByVal PerformSave As SaveMethod)
        _Host = Host
        _PerformNew = PerformNew
        _PerformOpen = PerformOpen
        _PerformSave = PerformSave
    End Sub

    Public Sub NewFile() Implements IFileDocument.NewFile
        _Host.CommitAllChanges()
        ' Unsaved changes prompt first. SaveAndContinue saves, which can itself throw
        ' CancelException if the filename prompt is dismissed. Cancel throws directly.
        ' DontSaveAndContinue falls through and the changes are discarded.
        If NeedsSave Then
            Select Case _Host.PromptChooseToSaveDocument(Me.DisplayFilename)
                Case IFileDocumentHost.SaveResponse.SaveAndContinue : Save()
                Case IFileDocumentHost.SaveResponse.Cancel : Throw New CancelException()
                Case Else
            End Select
        End If
        _PerformNew.Invoke()
        _Filename = ""
        _NeedsSave = False
        RaiseEvent FileChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Does not check NeedsSave, so unsaved changes are replaced without any prompt.
    ''' </summary>
    Public Sub Open(ByVal Filename As String) Implements IFileDocument.Open
        _PerformOpen.Invoke(Filename)
        _Filename = Filename
        _NeedsSave = False
        RaiseEvent FileChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' An empty answer from the open prompt is treated as a cancel.
    ''' </summary>
    Public Sub Open() Implements IFileDocument.Open
        Dim Filename As String = _Host.PromptForOpenFilename()
        If Filename = "" Then
            Throw New CancelException
        Else
            Open(Filename)
        End If
    End Sub

    ''' <summary>
    ''' Reuses the current filename; only an untitled document, whose filename is empty, prompts for
    ''' one.
    ''' </summary>
    Public Sub Save() Implements IFileDocument.Save
        _Host.CommitAllChanges()
        Dim Filename As String = _Filename
        If Filename = "" Then
            Filename = _Host.PromptForSaveFilename
            If Filename = "" Then Throw New CancelException
        End If
        _PerformSave.Invoke(Filename)
        _Filename = Filename
        _NeedsSave = False
        RaiseEvent FileChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Always prompts, even when a filename is already known, and switches the document to the
    ''' chosen name.
    ''' </summary>
    Public Sub SaveAs() Implements IFileDocument.SaveAs
        _Host.CommitAllChanges()
        Dim Filename As String = _Host.PromptForSaveFilename
        If Filename = "" Then
            Throw New CancelException
        Else
            _PerformSave.Invoke(Filename)
            _Filename = Filename
            _NeedsSave = False
            RaiseEvent FileChanged(Me, New EventArgs)
        End If
    End Sub

    Public Property NeedsSave() As Boolean
        Get
            Return _NeedsSave
        End Get
        Set(ByVal Value As Boolean)
            _NeedsSave = Value
        End Set
    End Property

    ''' <summary>
    ''' Example: a filename of C:\work\plan.xml shows as plan; an untitled document shows Untitled
    ''' Document.
    ''' </summary>
    Public ReadOnly Property DisplayFilename() As String Implements IFileDocument.DisplayFilename
        Get
            If _Filename = "" Then
                Return "Untitled Document"
            Else
                Return Path.GetFileNameWithoutExtension(_Filename)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reuses NewFile for its unsaved-changes prompt, so choosing Cancel throws CancelException and
    ''' stops the quit; otherwise the document is also reset to a blank one.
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
''' Thrown when the user backs out of a prompt, with the fixed message Operation cancelled.
''' </summary>
Public Class CancelException
    Inherits RecoverableException

    Public Sub New()
        MyBase.New("Operation cancelled.")
    End Sub
End Class

End Namespace
