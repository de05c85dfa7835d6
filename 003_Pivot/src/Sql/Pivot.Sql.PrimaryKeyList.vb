' Stores an ordered list of integer key values as one string, with the values joined by "|". The
' Keys setter packs an array and the getter splits it back. Equality compares the packed strings,
' so {12, 7} packs to "12|7" and differs from {7, 12}.
Option Explicit On
Option Strict On

Namespace Sql
<Serializable()> _
Public Structure PrimaryKeyList

    ' The to-be-processed data in the string
    Private _KeysPacked As String
    Public Const C_PRIMARY_KEY_SEPARATOR As String = "|"

    ''' <summary>
    ''' The single-value and pair constructors build an array and go through the Keys setter, so
    ''' every constructor packs the same way.
    ''' </summary>
    Public Sub New(ByVal Value As Integer)
        Me.New(New Integer() {Value})
    End Sub

    Public Sub New(ByVal First As Integer, ByVal Second As Integer)
        Me.New(New Integer() {First, Second})
    End Sub

    Public Sub New(ByVal Value() As Integer)
        Keys = Value
    End Sub

    Public Overrides Function Equals(ByVal RHS As Object) As Boolean
        If Not TypeOf RHS Is PrimaryKeyList Then
            Return False
        End If

        ' String comparison of the packed form; VB string "=" treats Nothing as "", so a default
        ' instance equals one built from an empty array.
        Return CType(RHS, PrimaryKeyList)._KeysPacked = _KeysPacked
    End Function

    Property Keys() As Integer()
        Get
            Dim Out() As Integer
            Dim Values() As String
            Dim Index As Integer

            ' A default-initialised structure has Nothing here, which the getter treats as no
            ' keys.
            If _KeysPacked Is Nothing Then _KeysPacked = ""

            If _KeysPacked = "" Then
                ' ReDim to -1 yields a zero-length array instead of Nothing, so callers can loop
                ' over it safely.
                ReDim Out(-1)
            Else
                Values = Split(_KeysPacked, C_PRIMARY_KEY_SEPARATOR)

                ReDim Out(UBound(Values))

                For Index = 0 To UBound(Values)
                    ' Each part came from CStr of an Integer, so "12|-3" converts back to 12 and
                    ' -3.
                    Out(Index) = CInt(Values(Index))
                Next
            End If

            Return Out
        End Get
        Set(ByVal Value() As Integer)
            Dim NewKeys(UBound(Value)) As String
            Dim Index As Integer

            For Index = 0 To UBound(Value)
                NewKeys(Index) = CStr(Value(Index))
            Next

            ' An empty array gives NewKeys a length of zero, and Join then returns "".
            _KeysPacked = Join(NewKeys, C_PRIMARY_KEY_SEPARATOR)
        End Set
    End Property
End Structure

End Namespace
