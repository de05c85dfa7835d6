''' <summary>
''' Holds the build number as a string constant, currently 25.
''' </summary>
Public Class Version
    Public Const Build = "25"
End Class
