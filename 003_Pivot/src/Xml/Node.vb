Namespace Xml

    ''' <summary>
    ''' Wraps one XmlNode, given or loaded, and never replaces it after construction.
    ''' </summary>
    Public Class Node
        Private _Node As System.Xml.XmlNode

        ''' <summary>
        ''' Constructs a Node object for an XmlNode
        ''' </summary>
        Public Sub New(ByVal Node As System.Xml.XmlNode)
            _Node = Node
        End Sub

        ''' <summary>
        ''' Constructs a Node object for an Xml file.
        ''' </summary>
        Public Sub New(ByVal File As System.IO.FileInfo)
            Dim NewNode As New System.Xml.XmlDocument()
            ' Load throws on a missing file or malformed XML, so no Node is created then.
            NewNode.Load(File.FullName)
            _Node = NewNode
        End Sub

        ''' <summary>
        ''' Constructs a Node object for a string containing xml
        ''' </summary>
        Public Sub New(ByVal Xml As String)
            Dim NewNode As New System.Xml.XmlDocument()
            ' LoadXml throws on malformed text, so no Node is created then.
            NewNode.LoadXml(Xml)
            _Node = NewNode
        End Sub

        ''' <summary>
        ''' Returns the children of the node that match the specified
        ''' TagName.
        ''' </summary>
        Public Function Children(ByVal TagName As String) As Node()
            Dim Ret As New ArrayList()
            For Each Node As System.Xml.XmlNode In _Node.ChildNodes
                ' Only direct children are compared, by qualified name (prefix included) and
                ' case-sensitively.
                If Node.Name = TagName Then
                    Ret.Add(New Node(Node))
                End If
            Next
            ' Returns an empty array, not Nothing, when no child matches.
            Return Ret.ToArray(GetType(Node))
        End Function

        ''' <summary>
        ''' Attempts to return a single child of this node that matches the
        ''' specified TagName. Returns Nothing if no such child exists.
        ''' </summary>
        Public Function Child(ByVal TagName As String) As Node
            ' The indexer returns the first child element with this name, or Nothing.
            Dim Node As System.Xml.XmlNode = _Node(TagName)
            If Node Is Nothing Then Return Nothing
            Return New Node(Node)
        End Function

        ''' <summary>
        ''' Attempts to return the value of a single child of this node
        ''' that matches the specified TagName. Returns Nothing if no
        ''' such child exists
        ''' </summary>
        Public Function ChildValue(ByVal TagName As String) As MarshalledValue
            Dim Node As System.Xml.XmlNode = _Node(TagName)
            If Node Is Nothing Then Return Nothing
            ' InnerText joins the text of every descendant, not just the child's own text.
            Return New MarshalledValue(Node.InnerText)
        End Function

        ''' <summary>
        ''' Return all the children of this Node
        ''' </summary>
        Public Function Children() As Node()
            Dim Ret As New ArrayList()
            ' Text and comment nodes are included as well as elements.
            For Each Node As System.Xml.XmlNode In _Node.ChildNodes
                Ret.Add(New Node(Node))
            Next
            Return Ret.ToArray(GetType(Node))
        End Function

        ''' <summary>
        ''' If this node has no children, this will return the value of
        ''' the node.
        ''' </summary>
        ReadOnly Property Value() As MarshalledValue
            Get
                ' With child elements present, this is the joined text of all descendants.
                Return New MarshalledValue(_Node.InnerText)
            End Get
        End Property

        ''' <summary>
        ''' The full xml text of the node, including the outer tag.
        ''' </summary>
        ReadOnly Property OuterXml() As String
            Get
                Return _Node.OuterXml
            End Get
        End Property

    End Class

End Namespace
