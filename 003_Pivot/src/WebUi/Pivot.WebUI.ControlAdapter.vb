Namespace WebUi
    ''' <summary>
    ''' Gives one way to reach ID, ClientID and Attributes of either a UserControl or a WebControl,
    ''' which share no base type with Attributes.
    ''' </summary>
    Public Class ControlAdapter
        ''' <summary>
        ''' Stored as the common base type so one field serves both constructors, and the typed
        ''' helpers below cast it back.
        ''' </summary>
        Private _Control As Web.UI.Control
        Private _IsUserControl As Boolean

        ''' <summary>
        ''' Overload resolution uses the argument's compile-time type, so a control held in a
        ''' variable typed only as Control matches neither constructor.
        ''' </summary>
        Public Sub New(ByVal Control As Web.UI.UserControl)
            _Control = Control
            ' The constructor used fixes which cast the properties apply.
            _IsUserControl = True
        End Sub

        Public Sub New(ByVal Control As Web.UI.WebControls.WebControl)
            _Control = Control
            _IsUserControl = False
        End Sub

        Public ReadOnly Property Control() As Web.UI.Control
            Get
                ' Returns the wrapped instance as it is, for callers who need members the adapter
                ' does not expose.
                Return _Control
            End Get
        End Property

        Public ReadOnly Property Id() As String
            Get
                ' ID lives on Control, so both branches return the same value, and a Nothing
                ' control throws NullReferenceException here.
                If _IsUserControl Then
                    Return DirectCast(AsUserControl, Web.UI.Control).ID
                Else
                    Return DirectCast(AsWebControl, Web.UI.Control).ID
                End If
            End Get
        End Property

        Public ReadOnly Property ClientId() As String
            Get
                If _IsUserControl Then
                    Return DirectCast(AsUserControl, Web.UI.Control).ClientID
                Else
                    Return DirectCast(AsWebControl, Web.UI.Control).ClientID
                End If
            End Get
        End Property

        ''' <summary>
        ''' Here the branch matters, because UserControl and WebControl each declare their own
        ''' Attributes property.
        ''' </summary>
        Public ReadOnly Property Attributes() As System.Web.UI.AttributeCollection
            Get
                If _IsUserControl Then
                    Return AsUserControl.Attributes
                Else
                    Return AsWebControl.Attributes
                End If
            End Get
        End Property

        Private Function AsUserControl() As Web.UI.UserControl
            Return DirectCast(_Control, Web.UI.UserControl)
        End Function

        ''' <summary>
        ''' The flag set at construction always matches the stored type, so this cast does not fail
        ''' for an adapter built through either constructor.
        ''' </summary>
        Private Function AsWebControl() As Web.UI.WebControls.WebControl
            Return DirectCast(_Control, Web.UI.WebControls.WebControl)
        End Function
    End Class
End Namespace
