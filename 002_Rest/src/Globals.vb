' Collects module-wide helpers for the rest of the program: finding the folder of the running
' executable, comparing two lists element by element, and reading and writing two settings, the
' iteration count and the default mode, as registry values. The registry getters fall back to
' built-in defaults when nothing is stored.
Option Explicit On 

Imports System.IO

Public Module Globals

    ''' <summary>
    ''' The first call resolves the directory and stores it in _AppDir, so every later call returns
    ''' that same cached DirectoryInfo.
    ''' </summary>
    Function AppDir() As IO.DirectoryInfo
        If _AppDir Is Nothing Then
            Dim ExecutableFile As New FileInfo(System.Windows.Forms.Application.ExecutablePath)
            _AppDir = ExecutableFile.Directory
        End If
        Return _AppDir
    End Function
    Dim _AppDir As IO.DirectoryInfo

    ''' <summary>
    ''' Lists of different length are unequal at once; otherwise items are compared pairwise by
    ''' position, so {1,2} and {2,1} are not identical.
    ''' </summary>
    Function ArraysIdentical(ByVal First As IList, ByVal Second As IList) As Boolean
        If First.Count <> Second.Count Then Return False
        Dim i As Integer
        For i = 0 To First.Count - 1
            If First(i) <> Second(i) Then Return False
        Next
        Return True
    End Function

    Enum ScaleConstants
        SC_LinScale = 0
        SC_LogScale = 1
    End Enum

    Enum RESTMode
        REST_Standard = 0
        REST_RG = 1
    End Enum

    Function GetIterations() As String
        ' GetValue returns 2000 when the value name is missing but the key exists, and Nothing
        ' when the key itself is absent, which the If handles; Val turns a stored "5000" into
        ' 5000.
        Dim objValue As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\REST", "Iterations", 2000)
        If objValue Is Nothing Then
            Return 2000
        Else
            Return Val(objValue)
        End If
    End Function

    Sub SetIterations(ByVal Value As String)
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\REST", "Iterations", Value)
    End Sub

    Public Function GetDefaultMode() As RESTMode
        Dim objValue As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\REST", "Mode", RESTMode.REST_Standard)
        If objValue Is Nothing Then
            Return RESTMode.REST_Standard
        Else
            Return Val(objValue)
        End If
    End Function

    Sub SetDefaultMode(ByVal Value As RESTMode)
        ' Val stores the mode as its number, 0 or 1, which GetDefaultMode reads back the same way.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\REST", "Mode", Val(Value))
    End Sub

End Module
