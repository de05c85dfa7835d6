''' <summary>
''' Upgrades a loaded document one format version at a time until it reaches 2.0. TransformHandlers
''' loads each embedded resource named "Rest.FileUpgrade…xslt" as a TransformHandler, whose
''' stylesheet must hold an applies-to-version element or construction throws
''' InvalidTransformException. Parse repeatedly applies the first handler whose version equals the
''' document's current version, reloading the UTF-8 XSLT output as a new document. It stops when no
''' handler matches, and anything then not at 2.0 throws InvalidRestFileException. Version returns
''' 1.0 if the node has a Genes child, else the Rest FileVersion, and throws when that is absent,
''' which CanTransform treats as no match.
''' </summary>
Public Class CompatibilityEngine

  Private _handlers As New TransformHandlers

  Public Function Parse(ByVal versionedxml As VersionedXmlDocument) As VersionedXmlDocument
    Dim xmldoc As VersionedXmlDocument = versionedxml
    Dim handler As TransformHandler = _handlers.GetHandler(xmldoc)
    Do Until handler Is Nothing
      xmldoc = handler.Transform(xmldoc)
      handler = _handlers.GetHandler(xmldoc)
    Loop
    If xmldoc.Version() <> 2.0 Then
      Throw New InvalidRestFileException
    End If
    Return xmldoc
  End Function

End Class

Public Class TransformHandler

  Public Sub New(ByVal stylesheet As System.Xml.XmlDocument)
    _stylesheet = stylesheet
    Me.AppliesToVersion()
  End Sub

  Private _stylesheet As System.Xml.XmlDocument

  Public Function AppliesToVersion() As Double
    Dim stylesheetnav As Xml.XPath.XPathNavigator
    Dim nsmgr As Xml.XmlNamespaceManager
    Dim iterator As Xml.XPath.XPathNodeIterator

    stylesheetnav = _stylesheet.CreateNavigator
    nsmgr = New Xml.XmlNamespaceManager(stylesheetnav.NameTable)
    nsmgr.AddNamespace("xsl", "http://www.w3.org/1999/XSL/Transform")
    nsmgr.AddNamespace("meta", "http://www.zenvetixresearch.com/html")
    iterator = stylesheetnav.Select("/xsl:stylesheet/meta:applies-to-version", nsmgr)
    Do While iterator.MoveNext
      Return iterator.Current.ValueAsDouble()
    Loop
    Throw New InvalidTransformException
  End Function

  Public Function CanTransform(ByVal versionedxml As VersionedXmlDocument) As Boolean
    Try
      Return versionedxml.Version() = Me.AppliesToVersion()
    Catch ex As InvalidRestFileException
      Return False
    End Try
  End Function

  Public Function Transform(ByVal versionedxml As VersionedXmlDocument) As VersionedXmlDocument

    Dim inputbytes As Byte() = System.Text.Encoding.UTF8.GetBytes(versionedxml.OuterXml)
    Dim memorystream As New System.IO.MemoryStream(inputbytes)
    Dim upgradedxmlreader As System.Xml.XmlReader = System.Xml.XmlReader.Create(memorystream)

    Dim xmltransform As New System.Xml.Xsl.XslCompiledTransform
    xmltransform.Load(_stylesheet)
    Dim outputstream As New System.IO.MemoryStream
    Dim upgradexmlwriter As System.IO.TextWriter = New System.IO.StreamWriter(outputstream)
    xmltransform.Transform(upgradedxmlreader, Nothing, upgradexmlwriter)

    Dim outputbytes As Byte() = outputstream.ToArray
    Dim upgradedxmlstring As String = System.Text.Encoding.UTF8.GetString(outputbytes)

    Dim xmldoc As New VersionedXmlDocument
    xmldoc.LoadXml(upgradedxmlstring)
    Return xmldoc

  End Function

End Class

Public Class InvalidTransformException
  Inherits Exception
End Class

Public Class TransformHandlers
  Inherits ArrayList

  Public Sub New()
    Dim resourcepaths() As String = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceNames()
    Dim resourcepath As String
    For Each resourcepath In resourcepaths
      If resourcepath.StartsWith("Rest.FileUpgrade") And resourcepath.EndsWith(".xslt") Then
        Dim stylesheet As New Xml.XmlDocument
        stylesheet.Load(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(resourcepath))
        Me.Add(New TransformHandler(stylesheet))
      End If
    Next
  End Sub

  Public Function GetHandler(ByVal versionedxml As VersionedXmlDocument) As TransformHandler
    Dim handler As TransformHandler
    For Each handler In Me
      If handler.CanTransform(versionedxml) Then Return handler
    Next
    Return Nothing
  End Function

End Class

Public Class VersionedXmlDocument
  Inherits Xml.XmlDocument

  Public Function Version() As Double
    Dim xmlnode As New Pivot.Xml.Node(Me.OuterXml)
    If Not xmlnode.Child("Genes") Is Nothing Then Return 1.0
    Dim restnode As Pivot.Xml.Node = xmlnode.Child("Rest")
    ' No Rest element, or an empty or missing FileVersion, makes the file invalid.
    If restnode IsNot Nothing AndAlso restnode.ChildValue("FileVersion") IsNot Nothing AndAlso Not Double.IsNaN(restnode.ChildValue("FileVersion").AsDouble()) Then
      Return restnode.ChildValue("FileVersion").AsDouble()
    End If
    Throw New InvalidRestFileException
  End Function

End Class

Public Class InvalidRestFileException
  Inherits Exception
End Class
