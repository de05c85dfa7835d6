Namespace Sql
Public Class InvalidValueException
    Inherits RecoverableException
    Private _Value As Object

    Public Sub New(ByVal Value As Object)
        ' The value is concatenated into the message; for example, 42 gives "42 is not a valid
        ' value.". The raw value is also kept and exposed through Value.
        MyBase.New(Value & " is not a valid value.")
        _Value = Value
    End Sub

    Public ReadOnly Property Value() As Object
        Get
            Return _Value
        End Get
    End Property
End Class
End Namespace
