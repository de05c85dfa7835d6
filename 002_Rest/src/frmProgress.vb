''' <summary>
''' Shown while the results are being calculated.
''' </summary>
Public Class frmProgress
End Class
