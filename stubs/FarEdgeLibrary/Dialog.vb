' Stand-in for FarEdgeLibrary, an outside library that no package registry serves: the open and
' save dialogs.
Namespace FarEdgeLibrary

    Public Class Dialog

        Private Shared Sub Prepare(ByVal Dialog As FileDialog, ByVal Extension As String, ByVal Description As String, ByVal Title As String, ByVal InitialPath As String)
            Dialog.Filter = Description & " (*." & Extension & ")|*." & Extension
            Dialog.DefaultExt = Extension
            Dialog.AddExtension = True
            Dialog.Title = Title
            ' The initial path may name a file, such as the program itself; its folder is used.
            If IO.Directory.Exists(InitialPath) Then
                Dialog.InitialDirectory = InitialPath
            ElseIf InitialPath <> "" AndAlso IO.File.Exists(InitialPath) Then
                Dialog.InitialDirectory = IO.Path.GetDirectoryName(InitialPath)
            End If
        End Sub

        ''' <summary>
        ''' The chosen file, or "" when the user cancels.
        ''' </summary>
        Public Function OpenFilename(ByVal Extension As String, ByVal Description As String, ByVal Title As String, ByVal InitialPath As String) As String
            Using Dialog As New OpenFileDialog
                Prepare(Dialog, Extension, Description, Title, InitialPath)
                Dialog.CheckFileExists = True
                If Dialog.ShowDialog() <> DialogResult.OK Then Return ""
                Return Dialog.FileName
            End Using
        End Function

        ''' <summary>
        ''' The file to save to, or "" when the user cancels.
        ''' </summary>
        Public Function SaveAsFilename(ByVal Extension As String, ByVal Description As String, ByVal Title As String, ByVal DefaultName As String, ByVal InitialPath As String) As String
            Using Dialog As New SaveFileDialog
                Prepare(Dialog, Extension, Description, Title, InitialPath)
                Dialog.FileName = DefaultName
                Dialog.OverwritePrompt = True
                If Dialog.ShowDialog() <> DialogResult.OK Then Return ""
                Return Dialog.FileName
            End Using
        End Function

    End Class

End Namespace
